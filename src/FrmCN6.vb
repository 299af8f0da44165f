''' <summary>
''' Edits one row of the ACC_W table, found by its Number column, which holds a destination city,
''' its currency, a second currency text, a numeric SolM value and five stage texts. On load,
''' Read_Money fills the currency combo and two hidden parallel lists. Fill_Card then reads the row
''' for NumRec through either the GSQLCmd or the AccessCmd reader, chosen by DatabaseType. S_Save
''' validates the input, checks that no other row already uses the city name, creates a row when
''' NumRec is 0 and writes every field back. The Ok field carries the save result back to the New
''' and Exit handlers, which only clear the card or close the form when it is True.
''' </summary>
Public Class FrmCN6

    ''' <summary>
    ''' Number of the row being edited; 0 means the card is new, so S_Save must add a row before it
    ''' can update one.
    ''' </summary>
    Private NumRec As Long = 0
    Private LCity As String = ""
    ''' <summary>
    ''' Result flag set by Is_Older and S_Save and read by the New and Exit handlers; those handlers
    ''' set it True first, so answering No to saving still lets them go on.
    ''' </summary>
    Private Ok As Boolean = False
    ''' <summary>
    ''' Hidden lists filled by Read_Money in the same order as SMoney, so one index picks matching
    ''' entries in all three.
    ''' </summary>
    Private LRMoney As New ListBox
    Private LSolM As New ListBox
    ''' <summary>
    ''' Fields are first reset to the current user's defaults, so a card with no matching row shows
    ''' them; when a row exists, its values overwrite them and the caption gains the last editor and
    ''' date.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next
        City.Text = ""
        RCity.Text = ""
        SolM.Text = Users_SolM
        SMoney.Text = Users_Money
        RMoney.Text = Users_RmzMoney
        LCity = ""
        Me.Text = "بطاقة المدينة الوجهة / جديد"

        ' Both branches run the same query and differ only in the command and reader used; with On
        ' Error Resume Next, a failing read leaves the defaults in place.
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM ACC_W Where [Number] = " & NumRec
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows = True Then
                LCity = GDR.Item("City")
                City.Text = GDR.Item("City")
                RCity.Text = GDR.Item("RCity")
                SMoney.Text = GDR.Item("Money")
                RMoney.Text = GDR.Item("RMoney")
                SolM.Text = GDR.Item("SolM")
                Stage1.Text = GDR.Item("Stage1")
                Stage2.Text = GDR.Item("Stage2")
                Stage3.Text = GDR.Item("Stage3")
                Stage4.Text = GDR.Item("Stage4")
                Stage5.Text = GDR.Item("Stage5")
                Me.Text = "بطاقة المدينة الوجهة / " & GDR.Item("UserName") & " - " & GDR.Item("LastDate")
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM ACC_W Where [Number] = " & NumRec
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows = True Then
                LCity = AccessDR.Item("City")
                City.Text = AccessDR.Item("City")
                RCity.Text = AccessDR.Item("RCity")
                SMoney.Text = AccessDR.Item("Money")
                RMoney.Text = AccessDR.Item("RMoney")
                SolM.Text = AccessDR.Item("SolM")
                Stage1.Text = AccessDR.Item("Stage1")
                Stage2.Text = AccessDR.Item("Stage2")
                Stage3.Text = AccessDR.Item("Stage3")
                Stage4.Text = AccessDR.Item("Stage4")
                Stage5.Text = AccessDR.Item("Stage5")
                Me.Text = "بطاقة المدينة الوجهة / " & AccessDR.Item("UserName") & " - " & AccessDR.Item("LastDate")
            End If
            AccessDR.Close()
        End If
        ' Button states are refreshed from the permission flags after every load, including after
        ' CmdNew resets the card.
        Majed()
    End Sub
    Private Sub Majed()
        CmdSave.Enabled = New_Edit(3)
        CmdNew.Enabled = Users_CheckL(137)
    End Sub
    ''' <summary>
    ''' Sets Ok True when no row has this city, or when the first matching row is the one being
    ''' edited, so saving a card under its own name passes; a match on any other row sets Ok False.
    ''' Quotes are doubled so that a name with an apostrophe stays inside the SQL literal.
    ''' </summary>
    Private Sub Is_Older()
        On Error Resume Next
        If DatabaseType = True Then
            GSQLCmd.CommandText = "Select [Number] From [ACC_W] Where [City] = '" & City.Text.Replace("'", "''") & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows = False Then
                Ok = True
            Else
                If GDR.Item("Number") = NumRec Then
                    Ok = True
                ElseIf GDR.Item("Number") <> NumRec Then
                    Ok = False
                End If
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "Select [Number] From [ACC_W] Where [City] = '" & City.Text.Replace("'", "''") & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows = False Then
                Ok = True
            Else
                If AccessDR.Item("Number") = NumRec Then
                    Ok = True
                ElseIf AccessDR.Item("Number") <> NumRec Then
                    Ok = False
                End If
            End If
            AccessDR.Close()
        End If
    End Sub
    Private Sub S_Save()
        On Error Resume Next
        ' An empty city or currency stops the save with Ok False before the database is touched.
        If City.Text.Trim = "" Then
            MsgBox("! أدخل إسم المدينة الوجهة أولاً", MsgBoxStyle.Exclamation, STitle)
            City.Focus()
            Ok = False
        ElseIf SMoney.Text.Trim = "" Then
            MsgBox("! أدخل العملة المعتمدة أولاً", MsgBoxStyle.Exclamation, STitle)
            SMoney.Focus()
            Ok = False
        Else
            Is_Older()
            If Ok = True Then
                Open_Net()
                ' For a new card an empty row is added first and its returned number is kept, so
                ' the update below and any later saves all hit that row.
                If NumRec = 0 Then
                    NumRec = Add_Rec_Empty(17, "ACC_W")
                End If
                ' SolM passes through Val and is written unquoted as a number: "2.5" stays 2.5,
                ' and empty text becomes 0. LastDate is written in the S_Date format.
                Data_UpDate("ACC_W", "[City] = '" & City.Text.Replace("'", "''") & _
                                     "', [RCity] = '" & RCity.Text.Replace("'", "''") & _
                                     "', [Money] = '" & SMoney.Text & _
                                     "', [RMoney] = '" & RMoney.Text.Replace("'", "''") & _
                                     "', [SolM] = " & Val(SolM.Text) & _
                                     ", [Stage1] = '" & Stage1.Text.Replace("'", "''") & _
                                     "', [Stage2] = '" & Stage2.Text.Replace("'", "''") & _
                                     "', [Stage3] = '" & Stage3.Text.Replace("'", "''") & _
                                     "', [Stage4] = '" & Stage4.Text.Replace("'", "''") & _
                                     "', [Stage5] = '" & Stage5.Text.Replace("'", "''") & _
                                     "', [UserName] = '" & Users_UserName & _
                                     "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & NumRec)
                Is_Save(3) = True
                Close_Net()
                City.Focus()
            Else
                MsgBox("المدينة الوجهة موجودة مسبقاً", MsgBoxStyle.Exclamation, STitle)
                City.Focus()
                Ok = False
            End If
        End If
    End Sub
    Private Sub CmdNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Ok = True
        If CmdSave.Enabled = True And Users_Check(0) = True Then
            ' AbortRetryIgnore plus OkCancel adds up to style 3, the Yes/No/Cancel buttons. A
            ' result of 2 is Cancel and 6 is Yes, so answering No skips the save and goes straight
            ' on.
            Dim Mrsg As Integer = MsgBox("هل تريد الحفظ فبل إنشاء بطاقة جديدة ؟", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, STitle)
            If Mrsg = 2 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If Mrsg = 6 Then Call S_Save()
        End If
        ' The card is reset to a new, empty record only after a successful save or a No answer.
        If Ok = True Then
            New_Edit(3) = True
            NumRec = 0
            Fill_Card()
            City.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Me.Cursor = Cursors.WaitCursor
        S_Save()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' As in CmdNew, Cancel keeps the form open and a failed save leaves Ok False so the form
        ' stays. When Save is disabled or the user check fails, the form closes without asking.
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            Dim Mrsg As Integer = MsgBox("هل تريد الحفظ فبل إغلاق البطاقة ؟", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, STitle)
            If Mrsg = 2 Then Exit Sub
            Ok = True
            Me.Cursor = Cursors.WaitCursor
            If Mrsg = 6 Then Call S_Save()
            Me.Cursor = Cursors.Default
            If Ok = True Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub FrmCN6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut focuses a button and sends Enter to press it: Esc exits, F9 starts a new
        ' card and F10 saves, the last two only when their button is enabled.
        If e.KeyCode = Keys.Escape Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F9 And CmdNew.Enabled = True Then
            CmdNew.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmCN6_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Read_Money(SMoney, LRMoney, LSolM)
        NumRec = T_NumRec
        Fill_Card()
    End Sub

    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        ' Copies the chosen index to the hidden lists. For example, picking the third currency
        ' selects index 2 in each list and loads its RMoney text and SolM value.
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        SolM.Text = LSolM.Text
        RMoney.Text = LRMoney.Text
    End Sub
    Private Sub SolM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SolM.TextChanged, SolM.LostFocus
        ' An empty or zero SolM becomes 1 once the box loses focus, while the user can still clear
        ' it freely as long as it has focus.
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1
    End Sub
    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RCity.KeyDown, City.KeyDown, Stage4.KeyDown, Stage3.KeyDown, Stage2.KeyDown, Stage1.KeyDown, SolM.KeyDown, RMoney.KeyDown, SMoney.KeyDown
        ' Enter moves on to the next control, as Tab would.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub City_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RCity.KeyPress, Stage5.KeyPress, Stage4.KeyPress, Stage3.KeyPress, Stage2.KeyPress, Stage1.KeyPress, RMoney.KeyPress, City.KeyPress
        ' Apostrophes are refused as they are typed, in addition to the quote doubling done before
        ' the SQL is built.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
    Private Sub SolM_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles SolM.KeyPress
        ' Allows only Backspace (8), minus (45), dot (46) and the digits 0 to 9 (48 to 57); every
        ' other key is swallowed.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

End Class
