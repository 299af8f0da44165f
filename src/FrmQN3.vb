' Runs a form for a single cash voucher of kind "إيصال قبض" or "إيصال دفع", held as one ACC_D
' header row and one ACC_E line, on either SQL Server or Access depending on DatabaseType.
' FrmQN3_Load reads NumRec from T_NumRec and calls Fill_Card, which loads the record from ACC_D_E
' or prepares a blank one. Save goes S_Save → Is_Older → SS_Save, and the shared Ok flag carries
' each step's result back to the caller. SS_Save reverses and deletes the old line before
' rewriting the header and the line. Typing in either account code box looks the account up in
' ACC_A and sets NumCodeD or NumCode.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand
Imports System.Data.SqlClient.SqlDataReader
Imports System.Data.SqlClient.SqlDataAdapter
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Public Class FrmQN3
    ''' <summary>
    ''' One DataSet shared by every query in the form. Each user clears its table or calls DS.Clear
    ''' afterwards, so the next Fill leaves the new match in Rows(0) rather than appending after an
    ''' old one.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Result flag shared between S_Save, Is_Older, SS_Save, CmdNew_Click and CmdExit_Click. False
    ''' tells a caller to stop and keep the current voucher on screen.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' Whether the current voucher is posted. Fill_Card reads it from the stored row, and S_Save
    ''' may set it before SS_Save writes it back.
    ''' </summary>
    Dim Send As Boolean
    ''' <summary>
    ''' NumRec is the ACC_D key of the open voucher, and 0 means not yet saved. NumCodeD and NumCode
    ''' are the ACC_A numbers of the two accounts, and 0 means no valid account was found.
    ''' </summary>
    Dim NumRec, NumCodeD, NumCode As Integer
    Dim Adapt As New SqlDataAdapter
    ''' <summary>
    ''' Two list boxes that are never shown, filled by Read_Money in step with SMoney. Position n in
    ''' each list belongs to the nth currency in SMoney.
    ''' </summary>
    Dim LRMoney, LSolM As New ListBox
    Dim AAdapt As New OleDbDataAdapter
    ''' <summary>
    ''' Shared scratch value that holds MsgBox or dialog results in some places and the number shown
    ''' in NumB in others.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Doubles every apostrophe so the text can sit inside a single-quoted SQL literal, for example
    ''' a'b becomes a''b. Nothing gives an empty string.
    ''' </summary>
    Private Function Sql_Text(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return Value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Shows the voucher whose key is NumRec, or a new one when no row matches. MR True first
    ''' resets kind, currency, rate and the cash account to the user's defaults and clears the
    ''' counter account. MR False keeps whatever those boxes hold.
    ''' </summary>
    Private Sub Fill_Card(ByVal MR As Boolean)
        On Error Resume Next
        If MR Then
            SolM.Text = Users_SolM
            NoInv.Text = tNoInv
            NumCode = 0
            SCode.Text = ""
            SName.Text = ""
            CodeD.Text = Users_Code1
            NameD.Text = Users_Name1
            SMoney.Text = Users_Money
            RMoney.Text = Users_RmzMoney
        End If
        SNumRec.Text = ""
        Amount.Text = 0
        Audit.Checked = False
        Note.Text = ""
        Send = False
        SDate.Value = Now.Date
        NumB.Text = ""
        SP.Checked = False
        If DatabaseType = True Then
            ' NumRec is an Integer, so the value joined into the query is always a plain number.
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D_E] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_D_E")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D_E] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_D_E")
        End If
        ' Existing voucher: every box is loaded from the stored row, and this overrides the
        ' defaults set above.
        If DS.Tables("ACC_D_E").Rows.Count > 0 Then
            NumB.Text = DS.Tables("ACC_D_E").Rows(0)("NumB").ToString
            SNumRec.Text = DS.Tables("ACC_D_E").Rows(0)("NumRec").ToString
            SDate.Value = DS.Tables("ACC_D_E").Rows(0)("Date").ToString
            SMoney.Text = DS.Tables("ACC_D_E").Rows(0)("Money").ToString
            RMoney.Text = DS.Tables("ACC_D_E").Rows(0)("RMoney").ToString
            SolM.Text = DS.Tables("ACC_D_E").Rows(0)("SolM").ToString
            ' The hidden lists get the stored rate and name too, so they agree with the loaded
            ' SolM and RMoney.
            LRMoney.Text = DS.Tables("ACC_D_E").Rows(0)("RMoney").ToString
            LSolM.Text = DS.Tables("ACC_D_E").Rows(0)("SolM").ToString
            NoInv.Text = DS.Tables("ACC_D_E").Rows(0)("NoInv").ToString
            Note.Text = DS.Tables("ACC_D_E").Rows(0)("Note").ToString
            ' A saved voucher keeps the amount in only one of Maden and Daen and 0 in the other,
            ' so adding them gives the amount either way. A receipt of 150 is stored as Maden 150
            ' and Daen 0, which shows as 150.
            Amount.Text = Val(DS.Tables("ACC_D_E").Rows(0)("Maden").ToString) + Val(DS.Tables("ACC_D_E").Rows(0)("Daen").ToString)
            SP.Checked = DS.Tables("ACC_D_E").Rows(0)("SP").ToString
            Audit.Checked = DS.Tables("ACC_D_E").Rows(0)("Audit").ToString
            Send = DS.Tables("ACC_D_E").Rows(0)("Send").ToString
            CodeD.Text = DS.Tables("ACC_D_E").Rows(0)("CodeD").ToString
            NameD.Text = DS.Tables("ACC_D_E").Rows(0)("NameD").ToString
            NumCodeD = DS.Tables("ACC_D_E").Rows(0)("NumCodeD").ToString
            SCode.Text = DS.Tables("ACC_D_E").Rows(0)("E_Code").ToString
            SName.Text = DS.Tables("ACC_D_E").Rows(0)("Name").ToString
            NumCode = DS.Tables("ACC_D_E").Rows(0)("NumCode").ToString
            ' The title shows the kind and the user who last saved the voucher.
            Me.Text = NoInv.Text & " / " & DS.Tables("ACC_D_E").Rows(0)("UserName").ToString
        Else
            ' No stored row: Read_NumB_ACC_D is called for this kind, and the value it leaves in i
            ' is shown as NumB. The title is marked with جديد.
            Read_NumB_ACC_D(NoInv.Text, i, SNumRec.Text)
            NumB.Text = i
            Me.Text = NoInv.Text & " / " & Users_UserName & " - جديد"
        End If
        ' Clears ACC_D_E from DS so the next call loads fresh data.
        DS.Clear()
        Majed()
    End Sub
    ''' <summary>
    ''' Sets Ok to whether SNumRec can be used for this voucher. The number is allowed when no ACC_D
    ''' row with Code 2 has the same NoInv and NumRec, or when the only match is this same record.
    ''' </summary>
    Private Sub Is_Older()
        On Error Resume Next
        If DatabaseType = True Then
            GSQLCmd.CommandText = "Select [Number] From [ACC_D] Where [Code] = 2 And [NoInv] = @NoInv And [NumRec] = @NumRec"
            GSQLCmd.Parameters.Clear()
            GSQLCmd.Parameters.AddWithValue("@NoInv", NoInv.Text)
            GSQLCmd.Parameters.AddWithValue("@NumRec", SNumRec.Text)
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows = False Then
                Ok = True
            Else
                ' The reader has read just the first matching row. Ok becomes False only when that
                ' row has a different key from the one open now.
                If GDR("Number") = NumRec Then
                    Ok = True
                Else
                    If GDR("Number") <> NumRec Then
                        Ok = False
                    End If
                End If
            End If
            GDR.Close()
            GSQLCmd.Parameters.Clear()
        Else
            AccessCmd.CommandText = "Select [Number] From [ACC_D] Where [Code] = 2 And [NoInv] = ? And [NumRec] = ?"
            AccessCmd.Parameters.Clear()
            AccessCmd.Parameters.AddWithValue("?", NoInv.Text)
            AccessCmd.Parameters.AddWithValue("?", SNumRec.Text)
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows = False Then
                Ok = True
            Else
                If AccessDR("Number") = NumRec Then
                    Ok = True
                Else
                    If AccessDR("Number") <> NumRec Then
                        Ok = False
                    End If
                End If
            End If
            AccessDR.Close()
            AccessCmd.Parameters.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Writes the voucher to the database, and posts it when Send is set. On any error it jumps to
    ''' SaveError, which sets Ok to False so S_Save stops.
    ''' </summary>
    Private Sub SS_Save()
        On Error GoTo SaveError
        Me.Cursor = Cursors.WaitCursor
        Open_Net()
        ' Existing record: its old ACC_E lines must be dealt with before the new line is inserted.
        If NumRec > 0 Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, GSQLConnection)
                Adapt.Fill(DS, "ACC_D")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, AccessConnection)
                AAdapt.Fill(DS, "ACC_D")
            End If
            ' The stored Send flag decides whether the old lines were posted. Only then are they
            ' passed to Make_HR with negated amounts.
            If DS.Tables("ACC_D").Rows(0)("Send").ToString Then
                If DatabaseType = True Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", GSQLConnection)
                    Adapt.Fill(DS, "ACC_E")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", AccessConnection)
                    AAdapt.Fill(DS, "ACC_E")
                End If
                Dim ix As Integer
                ' Each call mirrors the flags used when posting below, with the sign flipped. A
                ' line with Maden (a payment) uses True for its own code and False for CodeD. A
                ' line with Daen (a receipt) uses False for its own code and True for CodeD.
                For ix = 0 To DS.Tables("ACC_E").Rows.Count - 1
                    If Val(DS.Tables("ACC_E").Rows(ix)("Maden").ToString) <> 0 Then
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(ix)("Maden").ToString), Val(DS.Tables("ACC_E").Rows(ix)("SolM").ToString), DS.Tables("ACC_E").Rows(ix)("Money").ToString, True, DS.Tables("ACC_E").Rows(ix)("Code").ToString)
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(ix)("Maden").ToString), Val(DS.Tables("ACC_E").Rows(ix)("SolM").ToString), DS.Tables("ACC_E").Rows(ix)("Money").ToString, False, DS.Tables("ACC_D").Rows(0)("CodeD").ToString)
                    Else
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(ix)("Daen").ToString), Val(DS.Tables("ACC_E").Rows(ix)("SolM").ToString), DS.Tables("ACC_E").Rows(ix)("Money").ToString, False, DS.Tables("ACC_E").Rows(ix)("Code").ToString)
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(ix)("Daen").ToString), Val(DS.Tables("ACC_E").Rows(ix)("SolM").ToString), DS.Tables("ACC_E").Rows(ix)("Money").ToString, True, DS.Tables("ACC_D").Rows(0)("CodeD").ToString)
                    End If
                Next ix
                DS.Tables("ACC_E").Clear()
            End If
            DS.Clear()
            ' The old lines are deleted in every case, so the single line inserted below is the
            ' only one left for this Number.
            Data_Delete("ACC_E", " Where [Number] = " & NumRec)
        End If
        ' New voucher: it gets a NumB, and Add_Rec_Empty supplies the ACC_D key that the update
        ' below fills in.
        If NumRec = 0 Then
            Read_NumB_ACC_D(NoInv.Text, i, "")
            NumB.Text = i
            NumRec = Add_Rec_Empty(12, "ACC_D")
        End If
        ' Text stored in SSend next to the boolean Send column.
        Dim MSend As String
        If Send Then
            MSend = "مرحل"
        Else
            MSend = "غير مرحل"
        End If
        ' Receipt: the header holds the amount in Maden and Betwen and 0 in Daen.
        If NoInv.Text = "إيصال قبض" Then
            Data_UpDate("ACC_D", "[NoInv] = 'إيصال قبض', [NumB] = " & Val(NumB.Text) & ", [Code] = 2, [Date] = '" & Format(SDate.Value, S_Date) & "', [NumRec] = '" & Sql_Text(SNumRec.Text) & "', [Maden] = " & Val(Amount.Text) & ", [Daen] = 0, [Betwen] = " & Val(Amount.Text) & ", [Money] = '" & Sql_Text(SMoney.Text) & "', [RMoney] = '" & Sql_Text(RMoney.Text) & "', [SolM] = " & Val(SolM.Text) & ", [CodeD] = '" & Sql_Text(CodeD.Text) & "', [NameD] = '" & Sql_Text(NameD.Text) & "', [NumCodeD] = " & NumCodeD & ", [Note] = '" & Sql_Text(Note.Text) & "', [SP] = " & Change_To_String(SP.Checked) & ", [Audit] = " & Change_To_String(Audit.Checked) & ", [Send] = " & Change_To_String(Send) & ", [SSend] = '" & MSend & "', [UserName] = '" & Sql_Text(Users_UserName) & "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & NumRec)
            ' The line puts the amount on the other side. For a receipt of 150 the line is Maden 0
            ' and Daen 150, under Num 1 and the counter account SCode.
            Data_Insert("ACC_E", "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Maden], [Daen], [Note], [Abeer], [Date]", NumRec & ", 1, '" & Sql_Text(SMoney.Text) & "', '" & Sql_Text(RMoney.Text) & "', " & Val(SolM.Text) & ", " & NumCode & ", '" & Sql_Text(SCode.Text) & "', '" & Sql_Text(SName.Text) & "', 0, " & Val(Amount.Text) & ", '" & Sql_Text(Note.Text) & "', " & Change_To_String(False) & ", '" & Format(SDate.Value, S_Date) & "'")
        ElseIf NoInv.Text = "إيصال دفع" Then
            ' Payment: the column order of the ACC_E insert below is swapped. A payment of 200
            ' gives a header with Daen 200, Maden 0 and Betwen -200, and a line with Daen 0 and
            ' Maden 200.
            Data_UpDate("ACC_D", "[NoInv] = 'إيصال دفع', [NumB] = " & Val(NumB.Text) & ", [Code] = 2, [Date] = '" & Format(SDate.Value, S_Date) & "', [NumRec] = '" & Sql_Text(SNumRec.Text) & "', [Daen] = " & Val(Amount.Text) & ", [Maden] = 0, [Betwen] = " & -Val(Amount.Text) & ", [Money] = '" & Sql_Text(SMoney.Text) & "', [RMoney] = '" & Sql_Text(RMoney.Text) & "', [SolM] = " & Val(SolM.Text) & ", [CodeD] = '" & Sql_Text(CodeD.Text) & "', [NameD] = '" & Sql_Text(NameD.Text) & "', [NumCodeD] = " & NumCodeD & ", [Note] = '" & Sql_Text(Note.Text) & "', [SP] = " & Change_To_String(SP.Checked) & ", [Audit] = " & Change_To_String(Audit.Checked) & ", [Send] = " & Change_To_String(Send) & ", [SSend] = '" & MSend & "', [UserName] = '" & Sql_Text(Users_UserName) & "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & NumRec)
            Data_Insert("ACC_E", "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Daen], [Maden], [Note], [Abeer], [Date]", NumRec & ", 1, '" & Sql_Text(SMoney.Text) & "', '" & Sql_Text(RMoney.Text) & "', " & Val(SolM.Text) & ", " & NumCode & ", '" & Sql_Text(SCode.Text) & "', '" & Sql_Text(SName.Text) & "', 0, " & Val(Amount.Text) & ", '" & Sql_Text(Note.Text) & "', " & Change_To_String(False) & ", '" & Format(SDate.Value, S_Date) & "'")
        End If

        ' Posting calls Make_HR once for the cash account CodeD and once for SCode, with opposite
        ' boolean flags. Receipts and payments swap which account gets True.
        If Send Then
            MSend = Format(SDate.Value, S_Date)
            If NoInv.Text = "إيصال قبض" Then
                Make_HR(Val(Amount.Text), Val(SolM.Text), SMoney.Text, True, CodeD.Text)
                ' Only a negative result from the counter account call brings up the warning. The
                ' save is not undone.
                If Make_HR(Val(Amount.Text), Val(SolM.Text), SMoney.Text, False, SCode.Text) < 0 Then
                    MsgBox("تجاوز الحساب " & SCode.Text & " - " & SName.Text & " اعتماده المخصص", MsgBoxStyle.Exclamation, STitle)
                End If
            ElseIf NoInv.Text = "إيصال دفع" Then
                Make_HR(Val(Amount.Text), Val(SolM.Text), SMoney.Text, False, CodeD.Text)
                If Make_HR(Val(Amount.Text), Val(SolM.Text), SMoney.Text, True, SCode.Text) < 0 Then
                    MsgBox("تجاوز الحساب " & SCode.Text & " - " & SName.Text & " اعتماده المخصص", MsgBoxStyle.Exclamation, STitle)
                End If
            End If
        End If
        Me.Text = NoInv.Text & " / " & Users_UserName
        Close_Net()
        Me.Cursor = Cursors.Default
        Exit Sub
' Ok = False is what makes S_Save stop after calling SS_Save.
SaveError:
        Ok = False
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        Close_Net()
    End Sub
    ''' <summary>
    ''' Checks and saves the voucher, and leaves the outcome in Ok. Both accounts must be valid, and
    ''' a non-blank voucher number must pass Is_Older before SS_Save runs.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        ' A zero account number means the code typed was not found in ACC_A, because
        ' CodeD_TextChanged and SCode_TextChanged reset it to 0.
        If NumCodeD = 0 Then
            MsgBox("لا تستطيع الحفظ والترحيل دون إدخال الحساب النقدي", MsgBoxStyle.Exclamation, STitle)
            CodeD.Focus()
            Ok = False
        ElseIf NumCode = 0 Then
            MsgBox("لا تستطيع الحفظ والترحيل دون إدخال الحساب المقابل", MsgBoxStyle.Exclamation, STitle)
            SCode.Focus()
            Ok = False
        Else
            ' A blank voucher number skips the duplicate check.
            If Trim(SNumRec.Text) = "" Then
                Ok = True
            Else
                Is_Older()
            End If
            If Ok Then
                ' The user is asked only when not already posted and Users_Check(12) is False.
                ' Otherwise the voucher is posted without asking.
                If Users_Check(12) = False And Send = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) makes style 3, Yes/No/Cancel. A
                    ' result of 2 is Cancel, 6 is Yes and 7 is No.
                    i = MsgBox("هل تريد ترحيل الإيصال ؟", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, STitle)
                    If i = 2 Then
                        Ok = False
                        Exit Sub
                    ElseIf i = 6 Then
                        Send = True
                    Else
                        Send = False
                    End If
                Else
                    Send = True
                End If
                If Ok Then
                    SS_Save()
                    ' SS_Save's error path sets Ok to False, so the buttons and Is_Save are left
                    ' as they were.
                    If Not Ok Then Exit Sub
                    Majed()
                    Is_Save(12) = True
                    SNumRec.Focus()
                End If
            Else
                ' Duplicate number: Read_NumB_ACC_D is called again with the entered number, NumB
                ' is refreshed from i and Ok stays False.
                MsgBox("رقم الإيصال المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", MsgBoxStyle.Exclamation, STitle)
                Read_NumB_ACC_D(NoInv.Text, i, SNumRec.Text)
                NumB.Text = i
                SNumRec.Focus()
                Ok = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enables each button from the user's rights.
    ''' </summary>
    Private Sub Majed()
        On Error Resume Next
        CmdNew.Enabled = Users_CheckL(33)
        CmdPrint.Enabled = Users_CheckL(35)
        CmdMaster.Enabled = Users_CheckL(0)
        CmdSave.Enabled = New_Edit(12)
        EditAC.Enabled = Users_CheckL(2)
        MoveAC.Enabled = Users_CheckL(153)
        ' With no saved record there is nothing to open in FrmQN1, so CmdMaster stays off.
        If NumRec = 0 Then CmdMaster.Enabled = False
    End Sub
    ''' <summary>
    ''' Builds a one-voucher report. The currency's row from ACC_Y and the voucher fields are copied
    ''' into a local Access file, Report\Report.mdb, and the result is read back into DataReportSet
    ''' for Print_Crystal.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        On Error Resume Next
        Dim GD1, GD2 As String
        Dim DB As ADODB.Recordset
        GD1 = ""
        GD2 = ""
        DB = New ADODB.Recordset
        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@Money", SMoney.Text)
            Adapt.Fill(DS, "ACC_Y")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("?", SMoney.Text)
            AAdapt.Fill(DS, "ACC_Y")
        End If
        ' The amount is split at the decimal point. Amount 12.5 with SolO 100 gives GD1 "12" and
        ' GD2 = 0.5 × 100 = 50, and each part is then put into words by NumberToArWord.
        If Amount.Text.Contains(".") Then
            GD1 = Amount.Text.Substring(0, Amount.Text.IndexOf("."))
            GD2 = Val(Amount.Text.Substring(Amount.Text.IndexOf("."))) * Val(DS.Tables("ACC_Y").Rows(0)("SolO").ToString)
        Else
            GD1 = Val(Amount.Text)
        End If
        GD1 = NumberToArWord(Val(GD1), True)
        GD2 = NumberToArWord(Val(GD2), True)
        ' The four report tables are emptied so the report holds only this voucher.
        If dbTemp.State = ADODB.ObjectStateEnum.adStateOpen Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Report\Report.mdb")
        dbTemp.Execute("Delete * From [Temp]")
        dbTemp.Execute("Delete * From [ACC_D]")
        dbTemp.Execute("Delete * From [ACC_E]")
        dbTemp.Execute("Delete * From [Constants]")
        ' A row is added only when Open_Rec returns 0.
        If Open_Rec(dbTemp, DB, "Select * From [ACC_D]") = 0 Then
            With DB
                .AddNew()
                .Fields("Date").Value = SDate.Value
                .Fields("NumB").Value = NumB.Text
                .Fields("NumRec").Value = SNumRec.Text
                .Fields("NoInv").Value = NoInv.Text
                .Fields("Maden").Value = Val(Amount.Text)
                .Fields("Money").Value = SMoney.Text
                .Fields("RMoney").Value = RMoney.Text
                .Fields("SolM").Value = Val(SolM.Text)
                .Fields("CodeD").Value = CodeD.Text
                .Fields("NameD").Value = NameD.Text
                .Fields("Note").Value = Note.Text
                .Update()
            End With
        End If
        If Open_Rec(dbTemp, DB, "Select * From [ACC_E]") = 0 Then
            With DB
                .AddNew()
                .Fields("Money").Value = SMoney.Text
                .Fields("RMoney").Value = RMoney.Text
                .Fields("SolM").Value = Val(SolM.Text)
                .Fields("Code").Value = SCode.Text
                .Fields("Name").Value = SName.Text
                .Fields("Maden").Value = Val(Amount.Text)
                .Fields("Note").Value = Note.Text
                .Fields("Date").Value = SDate.Value
                .Update()
            End With
        End If
        ' Money2 reads the ACC_Y row, so DS must still hold it here.
        If Open_Rec(dbTemp, DB, "Select * From [Temp]") = 0 Then
            With DB
                .AddNew()
                .Fields("Total1").Value = GD1
                .Fields("Total2").Value = GD2
                .Fields("Money1").Value = SMoney.Text
                .Fields("Money2").Value = DS.Tables("ACC_Y").Rows(0)("PMoney").ToString
                .Update()
            End With
        End If
        If Open_Rec(dbTemp, DB, "Select * From [Constants]") = 0 Then
            With DB
                .AddNew()
                .Fields("Title1").Value = Users_Title1
                .Fields("Title2").Value = Users_Title2
                .Fields("Title3").Value = Users_Title3
                .Fields("Digits").Value = Users_Digits
                .Update()
            End With
        End If
        DB.Close()
        dbTemp.Close()
        ' DS is cleared only after the Temp row has used the ACC_Y data.
        DS.Clear()
        ReportCon.Open()
        DataReportAdapter = New OleDbDataAdapter("SELECT * FROM [ACC_D]", ReportCon)
        DataReportAdapter.Fill(DataReportSet, "ACC_D")
        DataReportAdapter = New OleDbDataAdapter("SELECT * FROM [ACC_E]", ReportCon)
        DataReportAdapter.Fill(DataReportSet, "ACC_E")
        DataReportAdapter = New OleDbDataAdapter("SELECT * FROM [Temp]", ReportCon)
        DataReportAdapter.Fill(DataReportSet, "Temp")
        ReportCon.Close()
        Print_Crystal(DataReportSet, 6)
        DataReportSet.Clear()
    End Sub
    ''' <summary>
    ''' Starts a new voucher, and can first offer to save the current one using the same
    ''' Yes/No/Cancel style as S_Save.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        ' Ok starts True so that skipping the prompt or answering No still creates the new
        ' voucher. A failed save turns it False.
        Ok = True
        If CmdSave.Enabled = True And Users_Check(0) = True Then
            Dim i As Integer
            i = MsgBox("هل تريد حفظ الإيصال قبل إنشاء إيصال نقدي جديد ؟", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, STitle)
            If i = 2 Then
                Exit Sub
            Else
                Me.Cursor = Cursors.WaitCursor
                If i = 6 Then
                    S_Save()
                End If
            End If
        End If
        If Ok Then
            New_Edit(12) = True
            NumRec = 0
            ' When Users_Check(24) is True, MR is False, so kind, currency and both accounts carry
            ' over from the previous voucher.
            Fill_Card(Not Users_Check(24))
            SNumRec.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub
    ''' <summary>
    ''' Passes the key through T_NumRec to FrmQN1. Users_Check(10) chooses a non-modal window
    ''' instead of a modal one.
    ''' </summary>
    Private Sub CmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMaster.Click
        On Error Resume Next
        Dim f As New FrmQN1
        T_NumRec = NumRec
        New_Edit(10) = Users_CheckL(22)
        If Users_Check(10) Then f.Show(Me) Else f.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' On Cancel the form stays open. On Yes it closes only if S_Save left Ok True, and on No it
    ''' closes without saving.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            Dim i As Integer
            i = MsgBox("هل تريد حفظ الإيصال قبل الإغلاق ؟", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, STitle)
            If i = 2 Then
                Exit Sub
            Else
                Ok = True
                Me.Cursor = Cursors.WaitCursor
                If i = 6 Then
                    S_Save()
                End If
                Me.Cursor = Cursors.Default
                If Ok Then Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' F9, F10 and Escape focus the matching button and send Enter, so they take the same path as a
    ''' click. New and Save respond only while their buttons are enabled.
    ''' </summary>
    Private Sub FrmQN3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 And CmdNew.Enabled = True Then
            CmdNew.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.Escape Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub
    ''' <summary>
    ''' Read_Money must fill SMoney and the hidden lists before Fill_Card sets SMoney.Text. NumRec 0
    ''' opens a blank voucher.
    ''' </summary>
    Private Sub FrmQN3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Text(Note, "ACC_X", "Note")
        Read_Money(SMoney, LRMoney, LSolM)
        NumRec = T_NumRec
        Fill_Card(True)
    End Sub
    ''' <summary>
    ''' Copies the same position from both hidden lists, so rate and name always belong to the
    ''' chosen currency.
    ''' </summary>
    Private Sub SMoney_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        SolM.Text = LSolM.Text
        RMoney.Text = LRMoney.Text
    End Sub
    ''' <summary>
    ''' Val of an empty box is 0, so clearing SolM puts 1 back once it loses focus. The rate never
    ''' stays 0 or blank.
    ''' </summary>
    Private Sub SolM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SolM.TextChanged, SolM.LostFocus
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1
    End Sub
    ''' <summary>
    ''' Runs on every change of the code, so NumCodeD always matches the text now in CodeD. Only
    ''' accounts with NoName False count, and no match, or an empty box, gives 0 and an empty name.
    ''' </summary>
    Private Sub CodeD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodeD.TextChanged
        On Error Resume Next
        If CodeD.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", CodeD.Text)
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("?", CodeD.Text)
                AAdapt.Fill(DS, "ACC_A")
            End If
            If DS.Tables("ACC_A").Rows.Count > 0 Then
                NumCodeD = Val(DS.Tables("ACC_A").Rows(0)("Number").ToString)
                NameD.Text = DS.Tables("ACC_A").Rows(0)("Name").ToString
            Else
                NameD.Text = ""
                NumCodeD = 0
            End If
            ' Clearing ACC_A keeps the next lookup's match in Rows(0).
            DS.Tables("ACC_A").Clear()
        Else
            NameD.Text = ""
            NumCodeD = 0
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as CodeD_TextChanged, but for the counter account into NumCode and SName.
    ''' </summary>
    Private Sub SCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SCode.TextChanged
        On Error Resume Next
        If SCode.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", SCode.Text)
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("?", SCode.Text)
                AAdapt.Fill(DS, "ACC_A")
            End If
            If DS.Tables("ACC_A").Rows.Count > 0 Then
                NumCode = Val(DS.Tables("ACC_A").Rows(0)("Number").ToString)
                SName.Text = DS.Tables("ACC_A").Rows(0)("Name").ToString
            Else
                SName.Text = ""
                NumCode = 0
            End If
            DS.Tables("ACC_A").Clear()
        Else
            SName.Text = ""
            NumCode = 0
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the next control in these boxes.
    ''' </summary>
    Private Sub SNumRec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SNumRec.KeyDown, RMoney.KeyDown, SMoney.KeyDown, SolM.KeyDown, Audit.KeyDown, SP.KeyDown, Amount.KeyDown, NoInv.KeyDown, SDate.KeyDown, NumB.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Enter moves on only when the code is valid. F4, or Enter on an unknown code, opens the
    ''' FrmAL1 picker if Users_CheckL(1) allows it, and hands it the current code and name through
    ''' tCode and tName.
    ''' </summary>
    Private Sub CodeD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CodeD.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And NumCodeD <> 0 Then
            SendKeys.Send("{TAB}")
        ElseIf (e.KeyCode = Keys.F4 Or (e.KeyCode = Keys.Enter And NumCodeD = 0)) And Users_CheckL(1) Then
            Dim f As New FrmAL1
            tCode = CodeD.Text
            tName = NameD.Text
            i = f.ShowDialog(Me)
            If i = 1 Or i = 6 Then
                ' DialogResult OK (1) or Yes (6) copies column 1 of the chosen grid row into
                ' CodeD, and that sets off the TextChanged lookup.
                CodeD.Text = f.DG(1, f.DG.CurrentRow.Index).Value
            End If
            f.Dispose()
        End If
    End Sub
    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCode.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And NumCode <> 0 Then
            SendKeys.Send("{TAB}")
        ElseIf (e.KeyCode = Keys.F4 Or (e.KeyCode = Keys.Enter And NumCode = 0)) And Users_CheckL(1) Then
            Dim f As New FrmAL1
            tCode = SCode.Text
            tName = SName.Text
            i = f.ShowDialog(Me)
            If i = 1 Or i = 6 Then
                SCode.Text = f.DG(1, f.DG.CurrentRow.Index).Value
            End If
            f.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Blocks the apostrophe in SNumRec, RMoney and Note.
    ''' </summary>
    Private Sub SNumRec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SNumRec.KeyPress, RMoney.KeyPress, Note.KeyPress
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Account codes accept only backspace (8), minus (45) and digits (48–57).
    ''' </summary>
    Private Sub SCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SCode.KeyPress, CodeD.KeyPress
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The rate and amount also accept the decimal point (46).
    ''' </summary>
    Private Sub SolM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SolM.KeyPress, Amount.KeyPress
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Works only once the cash account is known. A right click opens PopMnu, and any button puts
    ''' this account's number and code into T_NumRec and tCode.
    ''' </summary>
    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        If NumCodeD = 0 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then PopMnu.Show(MousePosition.X, MousePosition.Y)
        T_NumRec = NumCodeD
        tCode = CodeD.Text
    End Sub
    Private Sub Label10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseDown
        If NumCode = 0 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then PopMnu.Show(MousePosition.X, MousePosition.Y)
        T_NumRec = NumCode
        tCode = SCode.Text
    End Sub
    ''' <summary>
    ''' Opens FrmAN1 after clearing tCodeR and Is_Save(0) and setting New_Edit(0) from right 2.
    ''' Users_Check(10) picks a non-modal or modal window.
    ''' </summary>
    Private Sub EditAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditAC.Click
        On Error Resume Next
        Dim f As New FrmAN1
        tCodeR = ""
        Is_Save(0) = False
        New_Edit(0) = Users_CheckL(2)
        If Users_Check(10) Then f.Show(Me) Else f.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Opens FrmAA2, non-modal or modal by the same Users_Check(10) rule.
    ''' </summary>
    Private Sub MoveAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveAC.Click
        Dim f As New FrmAA2
        If Users_Check(10) Then f.Show(Me) Else f.ShowDialog(Me)
    End Sub
End Class
