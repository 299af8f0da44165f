' Fills and recalculates the boxes of a record form: it loads party details and currency data from
' the database when a code, name, city or radio choice changes. It keeps hidden lists in step with
' their visible combo boxes and recomputes totals from weight and rate fields. The three party
' groups (F, T and O prefixes) share one pattern. Each queries ACC_B by code, or by Arabic name
' while the code is empty, copies the first row into its boxes, then clears that table in the
' shared DS so the next Fill starts from no rows. Every query picks SQL Server or Access through
' DatabaseType and reuses the shared Adapt/AAdapt adapters. Record number, city and search text
' pass between forms through shared variables such as T_NumRec, tCity, tCode and tName.
Partial Public Class FrmBN3
    Inherits System.Windows.Forms.Form

    Private Sub CmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMaster.Click
        ' Any error in the steps below is skipped and execution goes on, so Fill_Card at the end
        ' still runs.
        On Error Resume Next
        Dim FrmBN3_1 As New FrmBN1
        ' The current record number and city are stored in shared variables before FrmBN1 opens,
        ' so that form can read them; FrmBN3_Load later copies T_NumRec back into NumRec.
        T_NumRec = NumRec
        Is_Eng = False
        tCity = City.Text
        tNumErs = NumErs.Text
        ' Flag 7 of New_Edit takes the user permission at index 42 of Users_CheckL; what FrmBN1
        ' does with it is decided there.
        New_Edit(7) = Users_CheckL(42)
        ' Users_Check(10) chooses modeless or modal display. With Show, Fill_Card below runs at
        ' once while FrmBN1 is still open. With ShowDialog, it runs only after FrmBN1 closes.
        If Users_Check(10) = True Then
            FrmBN3_1.Show(Me)
        Else
            FrmBN3_1.ShowDialog(Me)
        End If
        Fill_Card()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Dim X As Integer
        ' The save prompt appears only when saving is possible (CmdSave enabled) and the user has
        ' permission Users_Check(3). Otherwise control jumps straight to label 1 and the form
        ' closes. Style 3 + 32 is Yes/No/Cancel with a question icon, returning 6, 7 or 2.
        If CmdSave.Enabled = True And Users_Check(3) = True Then X = MsgBox("هل تريد حفظ الإشعار قبل الإغلاق ؟", 3 + 32, STitle) Else GoTo 1
        ' Cancel (2) leaves the form open with nothing saved.
        If X = 2 Then Exit Sub
        ' Ok is set to True before the optional save, so the close below depends on whatever Ok
        ' holds after S_Save returns. On No (7), Ok stays True and the form closes unsaved.
        Ok = True
        Me.Cursor = Cursors.WaitCursor
        If X = 6 Then S_Save()
        Me.Cursor = Cursors.Default
        If Ok = True Then
1:          Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' F9, F10 and Escape act like clicks on New, Save and Exit. Each focuses the button and sends
    ''' Enter to it, so a disabled New or Save button ignores its key. Escape always reaches Exit,
    ''' which runs the save prompt above.
    ''' </summary>
    Private Sub FrmBN3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 And CmdNew.Enabled = True Then
            CmdNew.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.Escape Then
            CmdExit.Focus() : SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmBN3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each text box is paired with a table name and a column name for Read_Text. Money1 and
        ' Money2 are loaded together with their hidden rate (LRMoney) and factor (LSolM) lists,
        ' which later stay index-aligned with them.
        Read_Text(Note, "ACC_X", "Note")
        Read_Text(City, "ACC_W", "City")
        Read_Text(Text04, "Ship_E", "Text04")
        Read_Money(Money1, LRMoney1, LSolM1)
        Read_Money(Money2, LRMoney2, LSolM2)
        ' NumRec is restored from the shared T_NumRec before Fill_Card, so the record shown is the
        ' one a calling form left there.
        NumRec = T_NumRec
        Fill_Card()
    End Sub

    Private Sub City_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles City.TextChanged
        On Error Resume Next
        ' With Code2 checked, the city's own currency is read from ACC_W. Otherwise the user's
        ' default second currency is used. The same branch is repeated in Code1_CheckedChanged,
        ' and both must stay in step.
        If Code2.Checked = True Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                ' Fill appends rows to the DS table if it already holds some. That is why the
                ' table is cleared after each use, so Rows(0) is always a row from this query.
                Adapt.Fill(DS, "ACC_W")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                AAdapt.Fill(DS, "ACC_W")
            End If
            ' When no row matches the city, the Money2 boxes keep their previous values rather
            ' than falling back to the user defaults.
            If DS.Tables("ACC_W").Rows.Count > 0 Then
                Money2.Text = DS.Tables("ACC_W").Rows(0).Item("Money").ToString
                RMoney2.Text = DS.Tables("ACC_W").Rows(0).Item("RMoney").ToString
                SolM2.Text = DS.Tables("ACC_W").Rows(0).Item("SolM").ToString
            End If
            DS.Tables("ACC_W").Clear()
        Else
            Money2.Text = Users_Money2
            RMoney2.Text = Users_RmzMoney2
            SolM2.Text = Users_SolM2
        End If
        ' The NumErs list and its hidden companions LNumInv and Text10_List are reloaded for the
        ' current city. Text10 then mirrors the companion's current text.
        Read_NumErs(NumErs, LNumInv, Text10_List, City.Text)
        Text10.Text = Text10_List.Text
    End Sub

    Private Sub NumErs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged
        ' NumErs, LNumInv and Text10_List are parallel lists: one index selects matching entries
        ' in all three. Typed text that matches no item gives index -1, which clears the other two
        ' selections.
        LNumInv.SelectedIndex = NumErs.SelectedIndex
        Text10_List.SelectedIndex = NumErs.SelectedIndex
        Text10.Text = Text10_List.Text
        ' Val reads the leading number, so an empty or non-numeric LNumInv text makes NumInv 0.
        NumInv = Val(LNumInv.Text)
    End Sub

    Private Sub NumErs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumErs.SelectedIndexChanged
        ' Same alignment as NumErs_TextChanged; it is handled again here because choosing from the
        ' list may not raise TextChanged when the item text equals the current text.
        LNumInv.SelectedIndex = NumErs.SelectedIndex
        Text10_List.SelectedIndex = NumErs.SelectedIndex
        Text10.Text = Text10_List.Text
        NumInv = Val(LNumInv.Text)
    End Sub

    ''' <summary>
    ''' This handler is wired to four radio buttons, so one click can run it twice: once for the
    ''' button being cleared and once for the one being checked. Only Code2's state matters, and
    ''' either run leaves the same result.
    ''' </summary>
    Private Sub Code1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Code2.CheckedChanged, Code1.CheckedChanged, Code3.CheckedChanged, Code4.CheckedChanged
        On Error Resume Next
        If Code2.Checked = True Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                Adapt.Fill(DS, "ACC_W")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                AAdapt.Fill(DS, "ACC_W")
            End If
            If DS.Tables("ACC_W").Rows.Count > 0 Then
                Money2.Text = DS.Tables("ACC_W").Rows(0).Item("Money").ToString
                RMoney2.Text = DS.Tables("ACC_W").Rows(0).Item("RMoney").ToString
                SolM2.Text = DS.Tables("ACC_W").Rows(0).Item("SolM").ToString
            End If
            DS.Tables("ACC_W").Clear()
        Else
            Money2.Text = Users_Money2
            RMoney2.Text = Users_RmzMoney2
            SolM2.Text = Users_SolM2
        End If
    End Sub

    Private Sub F_Code_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Code.TextChanged
        On Error Resume Next
        ' An empty code skips the lookup, so clearing F_Code leaves the F name, address and phone
        ' boxes as they were.
        If F_Code.Text <> "" Then
            If DatabaseType = True Then
                ' NoName is compared with the string 'False' for SQL Server and with the Boolean
                ' False for Access. Only named accounts are matched.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", F_Code.Text)
                Adapt.Fill(DS, "ACC_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", F_Code.Text)
                AAdapt.Fill(DS, "ACC_B")
            End If
            If DS.Tables("ACC_B").Rows.Count > 0 Then
                ' Copies the first matching account into the F boxes. Which row comes first among
                ' several matches is not fixed, since the query has no ORDER BY.
                FNameA.Text = DS.Tables("ACC_B").Rows(0).Item("NameA").ToString
                FNameE.Text = DS.Tables("ACC_B").Rows(0).Item("NameE").ToString
                FAddrA.Text = DS.Tables("ACC_B").Rows(0).Item("AddrA").ToString
                FAddrE.Text = DS.Tables("ACC_B").Rows(0).Item("AddrE").ToString
                FPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone1").ToString
                ' The up to three phone numbers are joined with " - ", skipping empty ones.
                ' Example: Phone1 "", Phone2 "111", Phone3 "222" gives "111", then "111 - 222".
                If DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And FPhone.Text = "" Then
                    FPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And FPhone.Text <> "" Then
                    FPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                End If
                If DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And FPhone.Text = "" Then
                    FPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And FPhone.Text <> "" Then
                    FPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                End If
            End If
            DS.Tables("ACC_B").Clear()
        End If
    End Sub

    Private Sub FNameA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FNameA.TextChanged
        On Error Resume Next
        ' A name search runs only while F_Code is empty. Once a code is filled in, later edits to
        ' the name no longer query.
        If FNameA.Text <> "" And F_Code.Text = "" Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [NameA] = @NameA And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@NameA", FNameA.Text)
                Adapt.Fill(DS, "ACC_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [NameA] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@NameA", FNameA.Text)
                AAdapt.Fill(DS, "ACC_B")
            End If
            If DS.Tables("ACC_B").Rows.Count > 0 Then
                ' Writing FNameA.Text from inside its own TextChanged handler can raise the
                ' handler again. By then the code is still empty, so the same query simply
                ' repeats.
                FNameA.Text = DS.Tables("ACC_B").Rows(0).Item("NameA").ToString
                FNameE.Text = DS.Tables("ACC_B").Rows(0).Item("NameE").ToString
                FAddrA.Text = DS.Tables("ACC_B").Rows(0).Item("AddrA").ToString
                FAddrE.Text = DS.Tables("ACC_B").Rows(0).Item("AddrE").ToString
                FPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone1").ToString
                If DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And FPhone.Text = "" Then
                    FPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And FPhone.Text <> "" Then
                    FPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                End If
                If DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And FPhone.Text = "" Then
                    FPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And FPhone.Text <> "" Then
                    FPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                End If
                ' Setting F_Code last raises F_Code_TextChanged, which queries again by code and
                ' rewrites the same F boxes from the account found.
                F_Code.Text = DS.Tables("ACC_B").Rows(0).Item("Code").ToString
            End If
            DS.Tables("ACC_B").Clear()
        End If
    End Sub

    Private Sub T_Code_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_Code.TextChanged
        On Error Resume Next
        ' Same lookup as F_Code_TextChanged, filling the T group of boxes. An empty T_Code leaves
        ' them untouched.
        If T_Code.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", T_Code.Text)
                Adapt.Fill(DS, "ACC_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", T_Code.Text)
                AAdapt.Fill(DS, "ACC_B")
            End If
            If DS.Tables("ACC_B").Rows.Count > 0 Then
                TNameA.Text = DS.Tables("ACC_B").Rows(0).Item("NameA").ToString
                TNameE.Text = DS.Tables("ACC_B").Rows(0).Item("NameE").ToString
                TAddrA.Text = DS.Tables("ACC_B").Rows(0).Item("AddrA").ToString
                TAddrE.Text = DS.Tables("ACC_B").Rows(0).Item("AddrE").ToString
                TPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone1").ToString
                If DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And TPhone.Text = "" Then
                    TPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And TPhone.Text <> "" Then
                    TPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                End If
                If DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And TPhone.Text = "" Then
                    TPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And TPhone.Text <> "" Then
                    TPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                End If
            End If
            DS.Tables("ACC_B").Clear()
        End If
    End Sub

    Private Sub TNameA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TNameA.TextChanged
        On Error Resume Next
        ' Name search for the T group, run only while T_Code is empty. Keep it matched with
        ' FNameA_TextChanged.
        If TNameA.Text <> "" And T_Code.Text = "" Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [NameA] = @NameA And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@NameA", TNameA.Text)
                Adapt.Fill(DS, "ACC_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [NameA] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@NameA", TNameA.Text)
                AAdapt.Fill(DS, "ACC_B")
            End If
            If DS.Tables("ACC_B").Rows.Count > 0 Then
                TNameA.Text = DS.Tables("ACC_B").Rows(0).Item("NameA").ToString
                TNameE.Text = DS.Tables("ACC_B").Rows(0).Item("NameE").ToString
                TAddrA.Text = DS.Tables("ACC_B").Rows(0).Item("AddrA").ToString
                TAddrE.Text = DS.Tables("ACC_B").Rows(0).Item("AddrE").ToString
                TPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone1").ToString
                If DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And TPhone.Text = "" Then
                    TPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And TPhone.Text <> "" Then
                    TPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                End If
                If DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And TPhone.Text = "" Then
                    TPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And TPhone.Text <> "" Then
                    TPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                End If
                ' Filling T_Code raises T_Code_TextChanged, which reloads the T boxes by code.
                T_Code.Text = DS.Tables("ACC_B").Rows(0).Item("Code").ToString
            End If
            DS.Tables("ACC_B").Clear()
        End If
    End Sub

    Private Sub O_Code_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles O_Code.TextChanged
        On Error Resume Next
        ' Same lookup as F_Code_TextChanged, filling the O group of boxes.
        If O_Code.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", O_Code.Text)
                Adapt.Fill(DS, "ACC_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", O_Code.Text)
                AAdapt.Fill(DS, "ACC_B")
            End If
            If DS.Tables("ACC_B").Rows.Count > 0 Then
                ONameA.Text = DS.Tables("ACC_B").Rows(0).Item("NameA").ToString
                ONameE.Text = DS.Tables("ACC_B").Rows(0).Item("NameE").ToString
                OAddrA.Text = DS.Tables("ACC_B").Rows(0).Item("AddrA").ToString
                OAddrE.Text = DS.Tables("ACC_B").Rows(0).Item("AddrE").ToString
                OPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone1").ToString
                If DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And OPhone.Text = "" Then
                    OPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And OPhone.Text <> "" Then
                    OPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                End If
                If DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And OPhone.Text = "" Then
                    OPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And OPhone.Text <> "" Then
                    OPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                End If
            End If
            DS.Tables("ACC_B").Clear()
        End If
    End Sub

    Private Sub ONameA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ONameA.TextChanged
        On Error Resume Next
        ' Name search for the O group, limited to the case where O_Code is still empty.
        If ONameA.Text <> "" And O_Code.Text = "" Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [NameA] = @NameA And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@NameA", ONameA.Text)
                Adapt.Fill(DS, "ACC_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [NameA] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@NameA", ONameA.Text)
                AAdapt.Fill(DS, "ACC_B")
            End If
            If DS.Tables("ACC_B").Rows.Count > 0 Then
                ONameA.Text = DS.Tables("ACC_B").Rows(0).Item("NameA").ToString
                ONameE.Text = DS.Tables("ACC_B").Rows(0).Item("NameE").ToString
                OAddrA.Text = DS.Tables("ACC_B").Rows(0).Item("AddrA").ToString
                OAddrE.Text = DS.Tables("ACC_B").Rows(0).Item("AddrE").ToString
                OPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone1").ToString
                If DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And OPhone.Text = "" Then
                    OPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString <> "" And OPhone.Text <> "" Then
                    OPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
                End If
                If DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And OPhone.Text = "" Then
                    OPhone.Text = DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                ElseIf DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString <> "" And OPhone.Text <> "" Then
                    OPhone.Text += " - " & DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
                End If
                ' Filling O_Code raises O_Code_TextChanged, which reloads the O boxes by code.
                O_Code.Text = DS.Tables("ACC_B").Rows(0).Item("Code").ToString
            End If
            DS.Tables("ACC_B").Clear()
        End If
    End Sub

    Private Sub Money1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Money1.SelectedIndexChanged
        ' LRMoney1 and LSolM1 hold, at the same index as Money1, the currency's symbol and factor.
        ' Copying their text shows the values for the chosen currency.
        LRMoney1.SelectedIndex = Money1.SelectedIndex
        LSolM1.SelectedIndex = Money1.SelectedIndex
        SolM1.Text = LSolM1.Text
        RMoney1.Text = LRMoney1.Text
    End Sub

    Private Sub Money2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Money2.SelectedIndexChanged
        ' Same alignment for the second currency. The new SolM2 text also triggers the total
        ' recalculation in Sum01_TextChanged.
        LRMoney2.SelectedIndex = Money2.SelectedIndex
        LSolM2.SelectedIndex = Money2.SelectedIndex
        SolM2.Text = LSolM2.Text
        RMoney2.Text = LRMoney2.Text
    End Sub

    Private Sub SolM1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolM1.TextChanged, SolM1.LostFocus
        ' A zero, empty or non-numeric factor is replaced by 1 once the box is not focused. This
        ' happens on leaving it or when code sets it while focus is elsewhere. Example: "abc"
        ' gives Val 0, so the text becomes "1"; "0.5" is kept. While typing, a transient "0" is
        ' allowed.
        If Val(SolM1.Text) = 0 And Not SolM1.Focused Then SolM1.Text = 1
    End Sub

    Private Sub SolM2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolM2.TextChanged, SolM2.LostFocus
        If Val(SolM2.Text) = 0 And Not SolM2.Focused Then SolM2.Text = 1
    End Sub

    ''' <summary>
    ''' Sum01 is the weight amount: factor times total weight, rounded to Users_Digits places.
    ''' Example: SolKg 2.5 and KgAll 40 give 100.
    ''' </summary>
    Private Sub SolKg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolKg.TextChanged, KgAll.TextChanged
        Sum01.Text = Math.Round(Val(SolKg.Text) * Val(KgAll.Text), Users_Digits)
    End Sub

    ''' <summary>
    ''' Recalculates the totals whenever either amount or the second currency's factor changes.
    ''' </summary>
    Private Sub Sum01_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sum01.TextChanged, Sum02.TextChanged, SolM2.TextChanged
        ' Math.Round without a midpoint mode rounds halves to even, so 2.5 at zero digits becomes
        ' 2.
        Sum04.Text = Math.Round(Val(Sum01.Text) + Val(Sum02.Text), Users_Digits)
        ' Sum07 and Sum08 convert each amount by dividing by the SolM2 factor. Example: Sum01 100,
        ' Sum02 50, SolM2 4 give Sum07 25, Sum08 12.5, Sum04 150 and Sum09 37.5.
        Sum07.Text = Math.Round(Val(Sum01.Text) / Val(SolM2.Text), Users_Digits)
        Sum08.Text = Math.Round(Val(Sum02.Text) / Val(SolM2.Text), Users_Digits)
        ' Sum09 adds the already rounded Sum07 and Sum08 texts, so it can differ in the last digit
        ' from rounding Sum04 / SolM2 directly.
        Sum09.Text = Math.Round(Val(Sum07.Text) + Val(Sum08.Text), Users_Digits)
    End Sub

    Private Sub F_Code_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles F_Code.KeyDown
        On Error Resume Next
        ' Enter moves on to the name box. F4 opens the FrmBL4 search only when user permission
        ' Users_CheckL(11) is set.
        If e.KeyCode = Keys.Enter Then
            FNameA.Focus()
        ElseIf e.KeyCode = Keys.F4 And Users_CheckL(11) = True Then
            Dim FrmBL4_1 As New FrmBL4
            ' The search dialog reads the current code and name from the shared tCode and tName.
            tCode = F_Code.Text
            tName = FNameA.Text
            i = FrmBL4_1.ShowDialog(Me)
            ' Result 1 (OK) or 6 (Yes) accepts the grid's current row. Column 1 of that row is
            ' written to F_Code, which starts the lookup by code.
            If i = 1 Or i = 6 Then
                F_Code.Text = FrmBL4_1.DG.Item(1, FrmBL4_1.DG.CurrentRow.Index).Value
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' after its grid has been read.
            FrmBL4_1.Dispose()
        End If
    End Sub

    Private Sub FNameA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FNameA.KeyDown
        On Error Resume Next
        ' Same F4 search as F_Code_KeyDown; only the Enter target differs. The chosen code goes to
        ' F_Code, which in turn fills FNameA.
        If e.KeyCode = Keys.Enter Then
            FAddrA.Focus()
        ElseIf e.KeyCode = Keys.F4 And Users_CheckL(11) = True Then
            Dim FrmBL4_1 As New FrmBL4
            tCode = F_Code.Text
            tName = FNameA.Text
            i = FrmBL4_1.ShowDialog(Me)
            If i = 1 Or i = 6 Then
                F_Code.Text = FrmBL4_1.DG.Item(1, FrmBL4_1.DG.CurrentRow.Index).Value
            End If
            FrmBL4_1.Dispose()
        End If
    End Sub

    Private Sub SNumRec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SDate.KeyDown, SNumRec.KeyDown, NumErs.KeyDown, City.KeyDown, FAddrE.KeyDown, FAddrA.KeyDown, TAddrA.KeyDown, TNameE.KeyDown, NumTard.KeyDown, Code2.KeyDown, Code1.KeyDown, Sum03.KeyDown, Money1.KeyDown, SolM1.KeyDown, RMoney1.KeyDown, Text03.KeyDown, Text02.KeyDown, Sum01.KeyDown, SolKg.KeyDown, Sum04.KeyDown, Sum02.KeyDown, SolM2.KeyDown, RMoney2.KeyDown, Money2.KeyDown, FNameE.KeyDown, TAddrE.KeyDown, OAddrE.KeyDown, ONameE.KeyDown, OAddrA.KeyDown, Code3.KeyDown, Code4.KeyDown, Sum09.KeyDown, Sum08.KeyDown, Sum07.KeyDown, Goods.KeyDown, Text04.KeyDown, KgAll.KeyDown
        ' For each control listed in Handles, Enter moves focus to the next control in tab order.
        ' Controls with their own KeyDown handler, such as F_Code and FNameA, set their own Enter
        ' target instead.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

End Class
