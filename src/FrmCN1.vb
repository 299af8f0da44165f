' Edits the per-user Constants rows: it lists users, loads the selected user's row into the form's
' controls, and writes the controls back with one UPDATE keyed on that row's Number. DatabaseType
' picks the path: True uses the shared SqlClient command, reader and connection, and False uses
' the OleDb ones, with the same SQL text in both. Changing a Code box looks the code up in ACC_A
' and stores the matched account Number in ListNum for the save. Each Money selection moves hidden
' parallel lists filled by Read_Money to the same index. Loading needs the money lists filled
' first and the user list next.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class FrmCN1
    ''' <summary>
    ''' Scratch DataSet reused by the four code lookups; each lookup fills its ACC_A table and then
    ''' clears it.
    ''' </summary>
    Private DS As New DataSet
    ''' <summary>
    ''' Number of the Constants row now on screen. The loader sets it, and S_Save uses it as the
    ''' WHERE key. It stays 0 until a row loads.
    ''' </summary>
    Private NumRec As Long = 0
    ''' <summary>
    ''' Slots 1 to 4 hold the ACC_A Number matched by Code1 to Code4, or 0 when nothing matches;
    ''' slot 0 is not used. S_Save writes these as NumCode1 to NumCode4.
    ''' </summary>
    Private ListNum(4) As Long
    ''' <summary>
    ''' Hidden list parallel to Users_List: the item at index i is the Number of the user shown at
    ''' index i.
    ''' </summary>
    Private List_Id As New ListBox
    Private Adapt As New SqlDataAdapter
    Private AAdapt As New OleDbDataAdapter
    ''' <summary>
    ''' These hidden lists are filled by Read_Money next to each Money box and are kept at the same
    ''' index as that box, so the selected index picks the matching values.
    ''' </summary>
    Private SolM As New ListBox
    Private LSolM1 As New ListBox
    Private LSolM2 As New ListBox
    Private LSolM3 As New ListBox
    Private RMoney As New ListBox
    Private RMoney1 As New ListBox
    Private RMoney2 As New ListBox
    Private RMoney3 As New ListBox
    ''' <summary>
    ''' Doubles each single quote so text can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function
    ''' <summary>
    ''' Both branches add items in reader order to both lists, which keeps the index-for-index
    ''' pairing between names and Numbers.
    ''' </summary>
    Private Sub Read_Users()
        Users_List.Items.Clear()
        List_Id.Items.Clear()
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM Users"
            GDR = GSQLCmd.ExecuteReader()
            Do While GDR.Read
                List_Id.Items.Add(GDR.Item("Number"))
                Users_List.Items.Add(GDR.Item("UserName"))
            Loop
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM Users"
            AccessDR = AccessCmd.ExecuteReader()
            Do While AccessDR.Read
                List_Id.Items.Add(AccessDR.Item("Number"))
                Users_List.Items.Add(AccessDR.Item("UserName"))
            Loop
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' The SET list has three kinds of value. Check boxes go through Change_To_String. Text is
    ''' quoted after SqlText. Numeric boxes go through Val, so "12.5x" gives 12.5 and an empty box
    ''' gives 0. Code fields are saved as typed, but NumCode comes from ListNum.
    ''' </summary>
    Private Sub S_Save()
        Open_Net()
        Data_UpDate("Constants", "[Check0] = " & Change_To_String(Check0.Checked) & ", [Check1] = " & Change_To_String(Check1.Checked) & ", [Check2] = " & Change_To_String(Check2.Checked) & ", [Check3] = " & Change_To_String(Check3.Checked) & ", [Check4] = " & Change_To_String(Check4.Checked) & ", [Check5] = " & Change_To_String(Check5.Checked) & ", [Check6] = " & Change_To_String(Check6.Checked) & ", [Check7] = " & Change_To_String(Check7.Checked) & ", [Check8] = " & Change_To_String(Check8.Checked) & ", [Check9] = " & Change_To_String(Check9.Checked) _
                 & ", [Check10] = " & Change_To_String(Check10.Checked) & ", [Check11] = " & Change_To_String(Check11.Checked) & ", [Check12] = " & Change_To_String(Check12.Checked) & ", [Check13] = " & Change_To_String(Check13.Checked) & ", [Check19] = " & Change_To_String(Check19.Checked) & ", [Check20] = " & Change_To_String(Check20.Checked) & ", [Check24] = " & Change_To_String(Check24.Checked) & ", [Check28] = " & Change_To_String(Check28.Checked) & ", [Check29] = " & Change_To_String(Check29.Checked) & ", [Check31] = " & Change_To_String(Check31.Checked) & ", [Money] = '" & SqlText(Money.Text) & "', [Money1] = '" & SqlText(Money1.Text) & "', [RMoney1] = '" & SqlText(RMoney1.Text) & "', [SolM1] = " & Val(SolM1.Text) & ", [Money2] = '" & SqlText(Money2.Text) & "', [RMoney2] = '" & SqlText(RMoney2.Text) & "', [SolM2] = " & Val(SolM2.Text) & ", [Money3] = '" & SqlText(Money3.Text) & "', [RMoney3] = '" & SqlText(RMoney3.Text) & "', [SolM3] = " & Val(SolM3.Text) & ", [City] = '" & SqlText(City.Text) & "', [Code1] = '" & SqlText(Code1.Text) & "', [Name1] = '" & SqlText(Name1.Text) & "', [Code2] = '" & SqlText(Code2.Text) & "', [Name2] = '" & SqlText(Name2.Text) & "', [Code3] = '" & SqlText(Code3.Text) & "', [Name3] = '" & SqlText(Name3.Text) & "', [Code4] = '" & SqlText(Code4.Text) & "', [Name4] = '" & SqlText(Name4.Text) & "', [NumCode1] = " & ListNum(1) & ", [NumCode2] = " & ListNum(2) & ", [NumCode3] = " & ListNum(3) & ", [NumCode4] = " & ListNum(4) & ", [Digits] = " & Val(Digits.Text) & ", [Title1] = '" & SqlText(Title1.Text) & "', [Title2] = '" & SqlText(Title2.Text) & "', [Title3] = '" & SqlText(Title3.Text) & "', [DataBase] = '" & SqlText(SDataBase.Text) & "'", " Where [Number] = " & NumRec)
        Close_Net()
        ' Read_Constants is rerun only when the saved row's Number equals Users_Number.
        If NumRec = Users_Number Then Read_Constants()
    End Sub
    Private Sub Users_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Users_List.SelectedIndexChanged

        ' Moves the hidden Number list to the same index so the next line reads the Number of the
        ' clicked user.
        List_Id.SelectedIndex = CType(Users_List.SelectedIndex, Integer)
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM [Constants] Where [Number] = " & List_Id.Items(CType(List_Id.SelectedIndex, Integer))
            GDR = GSQLCmd.ExecuteReader
            ' Finally closes the shared reader even when Read finds no row or a field cast throws,
            ' so it is not left open for the next query.
            Try
            GDR.Read()
            NumRec = CType(GDR.Item("Number"), Long)
            Money.Text = CType(GDR.Item("Money"), String)
            Money1.Text = CType(GDR.Item("Money1"), String)
            RMoney1.Text = CType(GDR.Item("RMoney1"), String)
            ' SolM1 is set after Money1 because setting Money1.Text can select an item and fire
            ' Money1_SelectedIndexChanged, which overwrites SolM1 from LSolM1; assigning it
            ' afterwards keeps the stored value. The same holds for SolM2 and SolM3.
            SolM1.Text = CType(GDR.Item("SolM1"), String)
            Money2.Text = CType(GDR.Item("Money2"), String)
            RMoney2.Text = CType(GDR.Item("RMoney2"), String)
            SolM2.Text = CType(GDR.Item("SolM2"), String)
            Money3.Text = CType(GDR.Item("Money3"), String)
            RMoney3.Text = CType(GDR.Item("RMoney3"), String)
            SolM3.Text = CType(GDR.Item("SolM3"), String)
            City.Text = CType(GDR.Item("City"), String)
            Code1.Text = CType(GDR.Item("Code1"), String)
            Code2.Text = CType(GDR.Item("Code2"), String)
            Code3.Text = CType(GDR.Item("Code3"), String)
            Code4.Text = CType(GDR.Item("Code4"), String)
            Name1.Text = CType(GDR.Item("Name1"), String)
            Name2.Text = CType(GDR.Item("Name2"), String)
            Name3.Text = CType(GDR.Item("Name3"), String)
            Name4.Text = CType(GDR.Item("Name4"), String)
            Digits.Text = CType(GDR.Item("Digits"), String)
            Title1.Text = CType(GDR.Item("Title1"), String)
            Title2.Text = CType(GDR.Item("Title2"), String)
            Title3.Text = CType(GDR.Item("Title3"), String)
            SDataBase.Text = CType(GDR.Item("DataBase"), String)
            Check0.Checked = CType(GDR.Item("Check0"), Boolean)
            Check1.Checked = CType(GDR.Item("Check1"), Boolean)
            Check2.Checked = CType(GDR.Item("Check2"), Boolean)
            Check3.Checked = CType(GDR.Item("Check3"), Boolean)
            Check4.Checked = CType(GDR.Item("Check4"), Boolean)
            Check5.Checked = CType(GDR.Item("Check5"), Boolean)
            Check6.Checked = CType(GDR.Item("Check6"), Boolean)
            Check7.Checked = CType(GDR.Item("Check7"), Boolean)
            Check8.Checked = CType(GDR.Item("Check8"), Boolean)
            Check9.Checked = CType(GDR.Item("Check9"), Boolean)
            Check10.Checked = CType(GDR.Item("Check10"), Boolean)
            Check11.Checked = CType(GDR.Item("Check11"), Boolean)
            Check12.Checked = CType(GDR.Item("Check12"), Boolean)
            Check13.Checked = CType(GDR.Item("Check13"), Boolean)
            Check19.Checked = CType(GDR.Item("Check19"), Boolean)
            Check20.Checked = CType(GDR.Item("Check20"), Boolean)
            Check24.Checked = CType(GDR.Item("Check24"), Boolean)
            Check28.Checked = CType(GDR.Item("Check28"), Boolean)
            Check29.Checked = CType(GDR.Item("Check29"), Boolean)
            Check31.Checked = CType(GDR.Item("Check31"), Boolean)
            Finally
                GDR.Close()
            End Try
        Else
            ' Same load as the SQL branch, through the OleDb command and reader, so both branches
            ' must be changed together when a column is added.
            AccessCmd.CommandText = "SELECT * FROM [Constants] Where [Number] = " & List_Id.Items(CType(List_Id.SelectedIndex, Integer))
            AccessDR = AccessCmd.ExecuteReader
            Try
            AccessDR.Read()
            NumRec = CType(AccessDR.Item("Number"), Long)
            Money.Text = CType(AccessDR.Item("Money"), String)
            Money1.Text = CType(AccessDR.Item("Money1"), String)
            RMoney1.Text = CType(AccessDR.Item("RMoney1"), String)
            SolM1.Text = CType(AccessDR.Item("SolM1"), String)
            Money2.Text = CType(AccessDR.Item("Money2"), String)
            RMoney2.Text = CType(AccessDR.Item("RMoney2"), String)
            SolM2.Text = CType(AccessDR.Item("SolM2"), String)
            Money3.Text = CType(AccessDR.Item("Money3"), String)
            RMoney3.Text = CType(AccessDR.Item("RMoney3"), String)
            SolM3.Text = CType(AccessDR.Item("SolM3"), String)
            City.Text = CType(AccessDR.Item("City"), String)
            Code1.Text = CType(AccessDR.Item("Code1"), String)
            Code2.Text = CType(AccessDR.Item("Code2"), String)
            Code3.Text = CType(AccessDR.Item("Code3"), String)
            Code4.Text = CType(AccessDR.Item("Code4"), String)
            Name1.Text = CType(AccessDR.Item("Name1"), String)
            Name2.Text = CType(AccessDR.Item("Name2"), String)
            Name3.Text = CType(AccessDR.Item("Name3"), String)
            Name4.Text = CType(AccessDR.Item("Name4"), String)
            Digits.Text = CType(AccessDR.Item("Digits"), String)
            Title1.Text = CType(AccessDR.Item("Title1"), String)
            Title2.Text = CType(AccessDR.Item("Title2"), String)
            Title3.Text = CType(AccessDR.Item("Title3"), String)
            SDataBase.Text = CType(AccessDR.Item("DataBase"), String)
            Check0.Checked = CType(AccessDR.Item("Check0"), Boolean)
            Check1.Checked = CType(AccessDR.Item("Check1"), Boolean)
            Check2.Checked = CType(AccessDR.Item("Check2"), Boolean)
            Check3.Checked = CType(AccessDR.Item("Check3"), Boolean)
            Check4.Checked = CType(AccessDR.Item("Check4"), Boolean)
            Check5.Checked = CType(AccessDR.Item("Check5"), Boolean)
            Check6.Checked = CType(AccessDR.Item("Check6"), Boolean)
            Check7.Checked = CType(AccessDR.Item("Check7"), Boolean)
            Check8.Checked = CType(AccessDR.Item("Check8"), Boolean)
            Check9.Checked = CType(AccessDR.Item("Check9"), Boolean)
            Check10.Checked = CType(AccessDR.Item("Check10"), Boolean)
            Check11.Checked = CType(AccessDR.Item("Check11"), Boolean)
            Check12.Checked = CType(AccessDR.Item("Check12"), Boolean)
            Check13.Checked = CType(AccessDR.Item("Check13"), Boolean)
            Check19.Checked = CType(AccessDR.Item("Check19"), Boolean)
            Check20.Checked = CType(AccessDR.Item("Check20"), Boolean)
            Check24.Checked = CType(AccessDR.Item("Check24"), Boolean)
            Check28.Checked = CType(AccessDR.Item("Check28"), Boolean)
            Check29.Checked = CType(AccessDR.Item("Check29"), Boolean)
            Check31.Checked = CType(AccessDR.Item("Check31"), Boolean)
            Finally
                AccessDR.Close()
            End Try
        End If
    End Sub
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        ' Any error in the dialogs below is skipped and SDataBase keeps its old text.
        On Error Resume Next
        If DatabaseType = True Then
            If FrmLServer.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' For SQL Server the value is the name chosen in FrmLServer, in upper case.
                SDataBase.Text = UCase(FrmLServer.List1.Text)
            End If
        Else
            FrmMain.OpenFileDialog1.Filter = "Database Access Files (*.DAT) | *.DAT"
            ' Clearing FileName first means a cancelled dialog leaves SafeFileName empty, so the
            ' earlier pick is not reused.
            FrmMain.OpenFileDialog1.FileName = ""
            FrmMain.OpenFileDialog1.Title = "استعراض ..."
            FrmMain.OpenFileDialog1.InitialDirectory = (Application.StartupPath & "\Data")
            FrmMain.OpenFileDialog1.ValidateNames = False
            FrmMain.OpenFileDialog1.ShowDialog()
            ' Only a chosen file changes SDataBase; the full path is stored in upper case.
            If FrmMain.OpenFileDialog1.SafeFileName <> "" Then
                SDataBase.Text = UCase(FrmMain.OpenFileDialog1.FileName)
            End If
        End If
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Dim Q As Integer
        ' The prompt appears only when Users_Check(3) is True; otherwise the form closes at once.
        ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, which is the YesNoCancel button set.
        If Users_Check(3) = True Then
            Q = MsgBox("هل تريد الحفظ قبل الإغلاق ؟", MsgBoxStyle.OkCancel Or _
            MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, STitle)
            ' With Yes/No/Cancel buttons, 2 is Cancel and keeps the form open, 6 is Yes and saves
            ' first, and the remaining answer, No (7), closes without saving.
            If Q = 2 Then
                Exit Sub
            ElseIf Q = 6 Then
                S_Save()
                Me.Close()
            Else
                Me.Close()
            End If
        Else : Me.Close()
        End If
    End Sub
    Private Sub FrmCN1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles MyBase.KeyDown
        ' Escape focuses Exit and sends Enter to press it, so it goes through the same save
        ' prompt. F10 presses Save only while Save is enabled.
        If e.KeyCode = Keys.Escape Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub
    ''' <summary>
    ''' The money lists must be filled before Read_Users. The loader sets Money texts, and those can
    ''' only select items that already exist.
    ''' </summary>
    Private Sub FrmCN1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Money(Money, RMoney, SolM)
        Read_Text(City, "ACC_W", "City")
        Read_Money(Money1, RMoney1, LSolM1)
        Read_Money(Money2, RMoney2, LSolM2)
        Read_Money(Money3, RMoney3, LSolM3)
        Read_Users()
        ' Selecting index 0 fires Users_List_SelectedIndexChanged and loads the first user's row.
        ' This needs at least one user in the list.
        Users_List.SelectedIndex = 0
    End Sub
    Private Sub Money_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Money.SelectedIndexChanged
        ' The main Money box has no visible rate box, so only the hidden lists are moved.
        RMoney.SelectedIndex = Money.SelectedIndex
        SolM.SelectedIndex = Money.SelectedIndex
    End Sub
    Private Sub Money1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Money1.SelectedIndexChanged
        RMoney1.SelectedIndex = Money1.SelectedIndex
        LSolM1.SelectedIndex = Money1.SelectedIndex
        ' Copies the hidden value at the new index into the editable SolM1 box. Later typing in
        ' SolM1 is kept until the next selection change.
        SolM1.Text = LSolM1.Text
    End Sub
    Private Sub Money2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Money2.SelectedIndexChanged
        RMoney2.SelectedIndex = Money2.SelectedIndex
        LSolM2.SelectedIndex = Money2.SelectedIndex
        SolM2.Text = LSolM2.Text
    End Sub
    Private Sub Money3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Money3.SelectedIndexChanged
        RMoney3.SelectedIndex = Money3.SelectedIndex
        LSolM3.SelectedIndex = Money3.SelectedIndex
        SolM3.Text = LSolM3.Text
    End Sub
    ''' <summary>
    ''' Every edit of Code1 runs a lookup. A match sets Name1 and ListNum(1) from the first ACC_A
    ''' row. No match or an empty code sets the name to blank and the slot to 0. On Error Resume
    ''' Next skips failures inside.
    ''' </summary>
    Private Sub Code1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Code1.TextChanged
        On Error Resume Next
        If Code1.Text <> "" Then
            If DatabaseType = True Then
                ' Matches the exact code text and appends the clause text from SSP(0) after it.
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code1.Text) & "'" & SSP(0), _
                    GSQLConnection)
                Adapt.Fill(DS, "ACC_A")
                Adapt.Dispose()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code1.Text) & "'" & _
                    SSP(0), AccessConnection)
                AAdapt.Fill(DS, "ACC_A")
                AAdapt.Dispose()
            End If

            If DS.Tables("ACC_A").Rows.Count > 0 Then
                ' Only the first returned row is used; Val turns a non-numeric Number into 0.
                ListNum(1) = CType(Val(DS.Tables("ACC_A").Rows(0).Item("Number").ToString), Long)
                Name1.Text = DS.Tables("ACC_A").Rows(0).Item("Name").ToString
            Else
                Name1.Text = "" : ListNum(1) = 0
            End If
            ' Clearing removes the fetched rows. Without this, the next Fill would add rows after
            ' them, and Rows(0) would still be the old match.
            DS.Clear()
        Else
            ' An empty code skips the query and resets the name and slot.
            Name1.Text = "" : ListNum(1) = 0
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as Code1_TextChanged, feeding Name2 and ListNum(2).
    ''' </summary>
    Private Sub Code2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Code2.TextChanged
        On Error Resume Next
        If Code2.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code2.Text) & "'" & SSP(0), _
                    GSQLConnection)
                Adapt.Fill(DS, "ACC_A")
                Adapt.Dispose()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code2.Text) & "'" & _
                   SSP(0), AccessConnection)
                AAdapt.Fill(DS, "ACC_A")
                AAdapt.Dispose()
            End If

            If DS.Tables("ACC_A").Rows.Count > 0 Then
                ListNum(2) = CType(Val(DS.Tables("ACC_A").Rows(0).Item("Number").ToString), Long)
                Name2.Text = DS.Tables("ACC_A").Rows(0).Item("Name").ToString
            Else
                Name2.Text = "" : ListNum(2) = 0
            End If
            DS.Clear()
        Else
            Name2.Text = "" : ListNum(2) = 0
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as Code1_TextChanged, feeding Name3 and ListNum(3).
    ''' </summary>
    Private Sub Code3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Code3.TextChanged
        On Error Resume Next
        If Code3.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code3.Text) & "'" & SSP(0), _
                    GSQLConnection)
                Adapt.Fill(DS, "ACC_A")
                Adapt.Dispose()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code3.Text) & "'" & _
                   SSP(0), AccessConnection)
                AAdapt.Fill(DS, "ACC_A")
                AAdapt.Dispose()
            End If

            If DS.Tables("ACC_A").Rows.Count > 0 Then
                ListNum(3) = CType(Val(DS.Tables("ACC_A").Rows(0).Item("Number").ToString), Long)
                Name3.Text = DS.Tables("ACC_A").Rows(0).Item("Name").ToString
            Else
                Name3.Text = "" : ListNum(3) = 0
            End If
            DS.Clear()
        Else
            Name3.Text = "" : ListNum(3) = 0
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as Code1_TextChanged, feeding Name4 and ListNum(4).
    ''' </summary>
    Private Sub Code4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Code4.TextChanged
        On Error Resume Next
        If Code4.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code4.Text) & "'" & SSP(0), _
                    GSQLConnection)
                Adapt.Fill(DS, "ACC_A")
                Adapt.Dispose()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & SqlText(Code4.Text) & "'" & _
                   SSP(0), AccessConnection)
                AAdapt.Fill(DS, "ACC_A")
                AAdapt.Dispose()
            End If

            If DS.Tables("ACC_A").Rows.Count > 0 Then
                ListNum(4) = CType(Val(DS.Tables("ACC_A").Rows(0).Item("Number").ToString), Long)
                Name4.Text = DS.Tables("ACC_A").Rows(0).Item("Name").ToString
            Else
                Name4.Text = "" : ListNum(4) = 0
            End If
            DS.Clear()
        Else
            Name4.Text = "" : ListNum(4) = 0
        End If
    End Sub
    Private Sub Title1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
    Handles Title1.KeyPress, Title2.KeyPress, Title3.KeyPress
        ' Typed apostrophes are dropped from the three title boxes.
        If CStr(e.KeyChar) = "'" Then e.Handled = True
    End Sub
    Private Sub Code1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
    Handles Code3.KeyPress, Code2.KeyPress, Code1.KeyPress, Code4.KeyPress
        ' Accepts only backspace (8), hyphen (45) and digits 48 to 57, so typed codes hold digits
        ' and dashes.
        If Asc(e.KeyChar) = 8 _
        Or Asc(e.KeyChar) = 45 _
        Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then e.Handled = False _
        Else : e.Handled = True
    End Sub
    Private Sub SolM1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
   Handles SolM1.KeyPress, SolM2.KeyPress, SolM3.KeyPress
        ' Same filter as the code boxes plus the period (46), so a decimal value such as 1.5 can
        ' be typed.
        If Asc(e.KeyChar) = 8 _
        Or Asc(e.KeyChar) = 45 _
        Or Asc(e.KeyChar) = 46 _
        Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then e.Handled = False _
        Else : e.Handled = True
    End Sub
End Class
