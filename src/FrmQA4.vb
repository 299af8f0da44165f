' Lists the leaf accounts in ACC_A that have a nonzero balance and lets the user settle each one
' against a counter account. On save, the settlements are written as one journal voucher: an ACC_D
' header and pairs of ACC_E lines. Ref loads the grid from the shared DataSet. Typing over a cell
' opens the overlay box Text1 through pEditGrid and Activation_Item. PSetCellValue writes the
' value back, calling Check_Wafa for account columns. S_Save walks the rows and calls Add_Rec
' twice per row; Add_Rec reads the row state S_Save leaves in the fields and adds to the totals
' S_Save writes to the header. Every query has a SQL Server and an Access branch, chosen by
' DatabaseType.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmQA4
    ''' <summary>
    ''' CmdExit_Click sets this to True before an optional save, and S_Save's error handler sets it
    ''' to False, so a failed save keeps the form open.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' S_Save sets these for each row from grid columns 4 and 13, and Add_Rec writes them into
    ''' every ACC_E line. After the loop, RM is reused for the header's send-status text.
    ''' </summary>
    Dim RM, SM As String

    ''' <summary>
    ''' Every query fills this one DataSet. Fill appends to an existing table, so each lookup is
    ''' followed by a Clear; otherwise Rows(0) would still be an earlier result.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' NumRec is the header record from Add_Rec_Empty and j is the line number written as [Num]. i
    ''' is shared by the voucher number, the dialog result and the column-search loops, so each use
    ''' overwrites the last.
    ''' </summary>
    Dim NumRec, i, j As Integer
    ''' <summary>
    ''' Maden and Daen are running totals of amount times rate, built by Add_Rec. SO is the current
    ''' row's rate from column 10.
    ''' </summary>
    Dim Maden, Daen, SO As Double
    Dim Adapt As New SqlDataAdapter
    ''' <summary>
    ''' Set by Activation_Item to the cell under Text1, so the edit is written back to that cell
    ''' even after the grid's current cell has moved.
    ''' </summary>
    Dim LastCol, LastRow As Integer
    ''' <summary>
    ''' True while Text1 is open; DG_CellClick uses it to commit a pending edit.
    ''' </summary>
    Dim bDoNotEdit As Boolean = False
    Dim AAdapt As New OleDbDataAdapter

    ''' <summary>
    ''' Stretches the form to the main window, then moves the grid and buttons by the size gained.
    ''' Cw and CH first hold the old grid width and form height, then the change. For example, a
    ''' form growing from 500 to 700 high gives CH 200, so the grid gets 200 taller and each button
    ''' moves down 200. The exit button keeps its Left.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Me.Top = 20
        Me.Left = 20
        Dim Cw As Integer = DG.Width
        Dim CH As Integer = Me.Height
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
        DG.Width = Me.Width - 40
        Cw = DG.Width - Cw
        CH = Me.Height - CH
        DG.Height = DG.Height + CH
        CmdPrint.Top = CmdPrint.Top + CH
        CmdXLS.Top = CmdXLS.Top + CH
        CmdSave.Top = CmdSave.Top + CH
        CmdExit.Top = CmdExit.Top + CH
        CmdPrint.Left = CmdPrint.Left + Cw
        CmdXLS.Left = CmdXLS.Left + Cw
        CmdSave.Left = CmdSave.Left + Cw
    End Sub

    ''' <summary>
    ''' Each control is enabled by its own Users_CheckL flag, with Excel and print sharing flag 25.
    ''' An empty grid disables all of them, so nothing can be saved or exported.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        If DG.RowCount > 0 Then
            CmdSave.Enabled = Users_CheckL(22)
            CmdXLS.Enabled = Users_CheckL(25)
            CmdPrint.Enabled = Users_CheckL(25)

            EditAC.Enabled = Users_CheckL(2)

            MoveAC.Enabled = Users_CheckL(153)
        Else
            CmdSave.Enabled = False
            CmdXLS.Enabled = False
            CmdPrint.Enabled = False

            EditAC.Enabled = False

            MoveAC.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid. Column 0 (hidden) is the account Number, 1–5 are account data, 6 is the
    ''' settlement amount, 7–8 are the counter account code and name, 9 is the note, 10 is the rate,
    ''' 11–12 are the new balance and its side, and 13 (hidden) is RMoney.
    ''' </summary>
    Private Sub Ref()
        On Error Resume Next
        With DG
            .ColumnCount = 14

            .Columns.Item(1).HeaderText = "رمز الحساب"
            .Columns.Item(2).HeaderText = "إسم الحساب"
            .Columns.Item(3).HeaderText = "رصيد حالي"
            .Columns.Item(4).HeaderText = "العملة"
            .Columns.Item(5).HeaderText = "نوعه"
            .Columns.Item(6).HeaderText = "التسوية"
            .Columns.Item(7).HeaderText = "رمز الحساب"
            .Columns.Item(8).HeaderText = "إسم الحساب"
            .Columns.Item(9).HeaderText = "البيــــان"
            .Columns.Item(10).HeaderText = "التعادل"
            .Columns.Item(11).HeaderText = "رصيد جديد"
            .Columns.Item(12).HeaderText = "نوعه"

            Dim i, j As Integer
            Cursor = Cursors.WaitCursor
            ' Removing row 0 once per existing row empties the grid, and index 0 stays valid until
            ' the last row is gone.
            For i = 0 To .RowCount - 1
                .Rows.RemoveAt(0)
            Next

            If DatabaseType = True Then
                ' Only accounts whose SNoName matches the literal and whose balance is nonzero,
                ' ordered by Code.
                Adapt = New SqlDataAdapter("SELECT * From ACC_A Where [Rased] <> 0 And [SNoName] = 'فرعي' Order By [Code]", GSQLConnection)
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * From ACC_A Where [Rased] <> 0 And [SNoName] = 'فرعي' Order By [Code]", AccessConnection)
                AAdapt.Fill(DS, "ACC_A")
            End If
            For j = 0 To DS.Tables("ACC_A").Rows.Count - 1
                ' Grows the grid by one row so that row j exists before its cells are written.
                .RowCount = .RowCount + 1
                .Item(0, j).Value = DS.Tables("ACC_A").Rows(j)("Number").ToString
                .Item(1, j).Value = DS.Tables("ACC_A").Rows(j)("Code").ToString
                .Item(2, j).Value = DS.Tables("ACC_A").Rows(j)("Name").ToString
                .Item(3, j).Value = DS.Tables("ACC_A").Rows(j)("Rased").ToString
                .Item(4, j).Value = DS.Tables("ACC_A").Rows(j)("Money").ToString
                .Item(5, j).Value = DS.Tables("ACC_A").Rows(j)("SRased").ToString

                .Item(13, j).Value = DS.Tables("ACC_A").Rows(j)("RMoney").ToString

                ' The entry columns start blank, so S_Save skips a row until it has an amount and
                ' a counter account.
                .Item(6, j).Value = ""
                .Item(7, j).Value = ""
                .Item(8, j).Value = ""
                .Item(9, j).Value = ""
                .Item(10, j).Value = ""
                .Item(11, j).Value = ""
                .Item(12, j).Value = ""

                Application.DoEvents()
            Next

            DG.Columns(0).Visible = False

            DG.Columns.Item(1).Width = 80
            DG.Columns.Item(2).Width = 180
            DG.Columns.Item(3).Width = 90
            DG.Columns.Item(4).Width = 80
            DG.Columns.Item(5).Width = 40
            DG.Columns.Item(6).Width = 70
            DG.Columns.Item(7).Width = 70
            DG.Columns.Item(8).Width = 120
            DG.Columns.Item(10).Width = 50
            DG.Columns.Item(11).Width = 90
            DG.Columns.Item(12).Width = 40

            DG.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            DG.Columns(13).Visible = False

            ' Empties the DataSet so later lookups see only their own rows.
            DS.Clear()
        End With
        S_Enabled()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Commits typed text. Column 7 looks the account up by Code and column 8 by Name. A match
    ''' fills both 7 and 8 from the found row. No match clears the empty result and opens the picker
    ''' with the typed code or name. Any other column gets the text as typed.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Col = 7 And TextValue <> "" Then
                If DatabaseType = True Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Code", TextValue)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TextValue)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If DS.Tables("ACC_A").Rows.Count > 0 Then
                    ' An account whose NoName flag reads True is refused with a message, and the
                    ' row keeps its earlier counter account.
                    If DS.Tables("ACC_A").Rows(0)("NoName").ToString = True Then
                        MsgBox("الحساب الذي أدخلته مرفوض ، لأنه حساب رئيسي", MsgBoxStyle.Exclamation, STitle)
                    Else
                        .Item(7, Row).Value = DS.Tables("ACC_A").Rows(0)("Code").ToString
                        .Item(8, Row).Value = DS.Tables("ACC_A").Rows(0)("Name").ToString
                    End If
                Else
                    DS.Clear()
                    Activation_FrmAL1(TextValue, "", Row)
                End If
                DS.Clear()
            Else
                If Col = 8 And TextValue <> "" Then
                    If DatabaseType = True Then
                        Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Name] = @Name", GSQLConnection)
                        Adapt.SelectCommand.Parameters.AddWithValue("@Name", TextValue)
                        Adapt.Fill(DS, "ACC_A")
                    Else
                        AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Name] = ?", AccessConnection)
                        AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TextValue)
                        AAdapt.Fill(DS, "ACC_A")
                    End If
                    If DS.Tables("ACC_A").Rows.Count > 0 Then
                        If DS.Tables("ACC_A").Rows(0)("NoName").ToString = True Then
                            MsgBox("الحساب الذي أدخلته مرفوض ، لأنه حساب رئيسي", MsgBoxStyle.Exclamation, STitle)
                        Else
                            .Item(7, Row).Value = DS.Tables("ACC_A").Rows(0)("Code").ToString
                            .Item(8, Row).Value = DS.Tables("ACC_A").Rows(0)("Name").ToString
                        End If
                    Else
                        DS.Clear()
                        Activation_FrmAL1("", TextValue, Row)
                    End If
                    DS.Clear()
                Else
                    .Item(Col, Row).Value = TextValue
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes Text1 back to cell (Col, Row) and hides it; bDoNotEdit is reset on every call. An
    ''' amount in column 6 also fills the rate and works out the new balance and side in columns
    ''' 10–12.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Text1.Visible = True Then
                If Col = 6 Then
                    ' Typing "=" settles the whole balance.
                    If Text1.Text = "=" Then
                        If .Item(5, Row).Value = "مدين" Then
                            Text1.Text = Val(.Item(3, Row).Value)
                        Else
                            Text1.Text = Val(.Item(3, Row).Value)
                        End If
                    End If
                    ' Val reads leading digits and gives 0 for non-numeric text, so "12x" stores
                    ' 12 and "abc" stores 0.
                    .Item(Col, Row).Value = Val(Text1.Text)
                    ' The rate is fetched from ACC_Y's SolM for the row's currency only when
                    ' column 10 is blank or zero, so a rate typed earlier is kept.
                    If Val(.Item(10, Row).Value) = 0 Then
                        If DatabaseType = True Then
                            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                            Adapt.SelectCommand.Parameters.AddWithValue("@Money", "" & .Item(4, Row).Value)
                            Adapt.Fill(DS, "ACC_Y")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                            AAdapt.SelectCommand.Parameters.AddWithValue("@Money", "" & .Item(4, Row).Value)
                            AAdapt.Fill(DS, "ACC_Y")
                        End If
                        If DS.Tables("ACC_Y").Rows.Count > 0 Then
                            .Item(10, Row).Value = DS.Tables("ACC_Y").Rows(0)("SolM").ToString
                        End If
                        ' Clears only ACC_Y, the table this lookup filled.
                        DS.Tables("ACC_Y").Clear()
                    End If
                    .Item(11, Row).Value = ""
                    .Item(12, Row).Value = ""

                    ' The new balance is the current balance minus the amount, rounded to
                    ' Users_Digits. For example, balance 500 and amount 200 give 300.
                    .Item(11, Row).Value = Math.Round(Val(.Item(3, Row).Value) - Val(.Item(Col, Row).Value), Users_Digits)

                    ' A positive result keeps the row's side. A negative one flips to the other
                    ' side and stores the absolute value: balance 500 and amount 650 give -150,
                    ' stored as 150 on the opposite side. A result of exactly zero leaves column
                    ' 12 blank.
                    If .Item(5, Row).Value = "مدين" Then
                        If Val(.Item(11, Row).Value) > 0 Then
                            .Item(12, Row).Value = "مدين"
                        ElseIf Val(.Item(11, Row).Value) < 0 Then
                            .Item(12, Row).Value = "دائن"
                            .Item(11, Row).Value = Math.Abs(Val(.Item(11, Row).Value))
                        End If
                    ElseIf .Item(5, Row).Value = "دائن" Then
                        If Val(.Item(11, Row).Value) > 0 Then
                            .Item(12, Row).Value = "دائن"
                        ElseIf Val(.Item(11, Row).Value) < 0 Then
                            .Item(12, Row).Value = "مدين"
                            .Item(11, Row).Value = Math.Abs(Val(.Item(11, Row).Value))
                        End If
                    End If

                    ' A zero amount blanks every entry and result column, so S_Save skips the row.
                    If Val(.Item(Col, Row).Value) = 0 Then
                        .Item(6, Row).Value = ""
                        .Item(7, Row).Value = ""
                        .Item(8, Row).Value = ""
                        .Item(9, Row).Value = ""
                        .Item(10, Row).Value = ""
                        .Item(11, Row).Value = ""
                        .Item(12, Row).Value = ""
                    End If
                Else
                    If Col = 6 Then
                        .Item(Col, Row).Value = Val(Text1.Text)
                    Else
                        ' Columns 7–10 pass through Check_Wafa; 9 and 10 are stored as typed.
                        Check_Wafa(Text1.Text, Col, Row)
                    End If
                End If

                ' The box hides only after a commit; Escape in Text1_KeyDown hides it without
                ' writing.
                Text1.Visible = False
            End If

            bDoNotEdit = False
        End With
    End Sub

    ''' <summary>
    ''' Lays Text1 over the current cell with a column-specific MaxLength and the cell's colors,
    ''' then focuses it.
    ''' </summary>
    Private Sub Activation_Item()
        On Error Resume Next
        bDoNotEdit = True
        With DG
            LastRow = .CurrentCell.RowIndex
            LastCol = .CurrentCell.ColumnIndex
            Dim currentCell As DataGridViewCell = .CurrentCell
            Dim cellRect As Rectangle = .GetCellDisplayRectangle(currentCell.ColumnIndex, currentCell.RowIndex, True)
            If LastCol = 1 Or LastCol = 7 Then
                Text1.MaxLength = 9
            ElseIf LastCol = 2 Or LastCol = 8 Then
                Text1.MaxLength = 50
            ElseIf LastCol = 4 Then
                Text1.MaxLength = 25
            ElseIf LastCol = 5 Or LastCol = 12 Then
                Text1.MaxLength = 4
            ElseIf LastCol = 9 Then
                Text1.MaxLength = 255
            Else
                Text1.MaxLength = 12
            End If
            Text1.Size = .CurrentCell.Size
            ' Left is measured from the grid's right edge. With grid Left 20, width 800, cell Left
            ' 100 and width 80, this gives 800 − 80 − 100 + 20 = 640.
            Text1.Left = .Width - cellRect.Width - cellRect.Left + .Left
            Text1.Top = cellRect.Top + .Top
            Text1.BackColor = .CurrentCell.Style.BackColor
            Text1.ForeColor = .CurrentCell.Style.ForeColor
            Text1.Visible = True
            Text1.Focus()
        End With
    End Sub

    ''' <summary>
    ''' The picked account is written to row Row, the row being edited. Results 6 and 1 are
    ''' DialogResult Yes and OK.
    ''' </summary>
    Private Sub Activation_FrmAL1(ByVal ttCode As String, ByVal ttName As String, ByVal Row As Integer)
        On Error Resume Next
        ' When Users_CheckL(1) is false the picker never opens and the row's cells stay unchanged.
        If Users_CheckL(1) = True Then
            Dim Frm As New FrmAL1
            ' The globals tCode and tName are set before the dialog opens.
            tCode = ttCode
            tName = ttName
            ' The dialog result is stored in the shared field i.
            i = Frm.ShowDialog(Me)
            If i = 6 Or i = 1 Then
                DG.Item(7, Row).Value = Frm.DG.Item(1, Frm.DG.CurrentRow.Index).Value
                DG.Item(8, Row).Value = Frm.DG.Item(2, Frm.DG.CurrentRow.Index).Value
            End If
            ' Disposed only after its grid has been read for the chosen code and name.
            Frm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' True only during the F2 call from DG_KeyDown, which is how pEditGrid tells F2 apart from a
    ''' typed "q" (also code 113).
    ''' </summary>
    Dim bF2Key As Boolean
    ''' <summary>
    ''' Only columns 6–10 are editable, and Enter (13) and Escape (27) never open the editor. F2
    ''' opens Text1 holding the cell's value. Any other key opens it empty and replays the key
    ''' through SendKeys, so the first keystroke lands in the box. {End} puts the caret after the
    ''' text.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        If Col < 6 Or Col > 10 Then Exit Sub
        With DG
            If Not (Asc(KeyCode) = 13 Or Asc(KeyCode) = 27) Then
                If Asc(KeyCode) = 113 And bF2Key Then
                    Activation_Item()
                    Text1.Text = .Item(Col, Row).Value
                    SendKeys.Send("{End}")
                Else
                    Activation_Item()
                    Text1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                    SendKeys.Send("{End}")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal: a'b becomes
    ''' a''b. Nothing concatenated with "" becomes "".
    ''' </summary>
    Private Function Sql_Text(ByVal Value As Object) As String
        Return ("" & Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Looks up SCode in ACC_A and inserts one ACC_E line for it, using NumRec, j, SM, RM and SO as
    ''' S_Save left them and row X's note. TF chooses the column that receives Soler. The converted
    ''' amount is added to the matching total: Soler 200 at rate 1.5 adds 300.
    ''' </summary>
    Private Sub Add_Rec(ByVal Soler As Double, ByVal SCode As String, ByVal TF As Boolean, ByVal X As Integer)
        ' A failed lookup or insert is passed on to S_Save, so no total counts a line not written.
        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@Code", SCode)
            Adapt.Fill(DS, "ACC_A")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@Code", SCode)
            AAdapt.Fill(DS, "ACC_A")
        End If
        ' Both inserts pass the values "Soler, 0". Because the column lists name Maden and Daen in
        ' opposite orders, TF True puts Soler in Maden and False puts it in Daen.
        If TF = True Then
            Data_Insert("ACC_E", "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Maden], [Daen], [Note], [Abeer], [Date]", _
            NumRec & ", " & j & ", '" & Sql_Text(SM) & "', '" & Sql_Text(RM) & "', " & SO & ", " & DS.Tables("ACC_A").Rows(0)("Number").ToString & ", '" & _
            Sql_Text(DS.Tables("ACC_A").Rows(0)("Code")) & "', '" & Sql_Text(DS.Tables("ACC_A").Rows(0)("Name")) & "', " & Soler & ", 0, '" & _
            Sql_Text(DG.Item(9, X).Value) & "', " & Change_To_String(False) & ", '" & Format(Now.Date, S_Date) & "'")
            Maden = Math.Round(Maden + (Soler * SO), Users_Digits)
        Else
            Data_Insert("ACC_E", "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Daen], [Maden], [Note], [Abeer], [Date]", _
            NumRec & ", " & j & ", '" & Sql_Text(SM) & "', '" & Sql_Text(RM) & "', " & SO & ", " & DS.Tables("ACC_A").Rows(0)("Number").ToString & ", '" & _
            Sql_Text(DS.Tables("ACC_A").Rows(0)("Code")) & "', '" & Sql_Text(DS.Tables("ACC_A").Rows(0)("Name")) & "', " & Soler & ", 0, '" & _
            Sql_Text(DG.Item(9, X).Value) & "', " & Change_To_String(False) & ", '" & Format(Now.Date, S_Date) & "'")
            Daen = Math.Round(Daen + (Soler * SO), Users_Digits)
        End If

        ' Users_Check(12) is also the flag S_Save uses for the header's send fields.
        If Users_Check(12) = True Then
            Make_HR(Soler, SO, SM, TF, SCode)
        End If

        ' Clears the account row so the next call's Rows(0) is its own account.
        DS.Clear()
    End Sub

    ''' <summary>
    ''' After confirmation: opens the connection, gets the voucher number into i and gStr1, creates
    ''' the empty header NumRec, resets the totals and line counter, writes the line pairs, updates
    ''' the header, closes the connection and reloads the grid. Any error jumps to SaveError.
    ''' </summary>
    Private Sub S_Save()
        On Error GoTo SaveError
        If MsgBox("هل أنت متأكد من حفظ التسوية ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            Open_Net()

            Read_NumB_ACC_D("سند قيد", i, gStr1)
            NumRec = Add_Rec_Empty(12, "ACC_D")
            Maden = 0
            Daen = 0
            j = 0

            Dim R As Integer
            With DG
                For R = 0 To .RowCount - 1
                    ' A row is saved only when its amount is nonzero and a counter account code is
                    ' set.
                    If Val(.Item(6, R).Value) <> 0 And .Item(7, R).Value <> "" Then
                        SO = Val(.Item(10, R).Value)
                        ' j is raised once per row, so both lines of a pair share one [Num].
                        j += 1
                        SM = .Item(4, R).Value
                        RM = .Item(13, R).Value
                        ' The amount's sign and the row's side decide which account gets TF True.
                        ' With the first side, a positive amount gives the counter account True,
                        ' and a negative amount swaps the roles and uses the absolute value. The
                        ' second side mirrors this. For example, the first side with −50 writes
                        ' the row's account as True 50 and the counter account as False 50.
                        If .Item(5, R).Value = "مدين" And Val(.Item(6, R).Value) > 0 Then
                            Add_Rec(Val(.Item(6, R).Value), .Item(7, R).Value, True, R)
                            Add_Rec(Val(.Item(6, R).Value), .Item(1, R).Value, False, R)
                        ElseIf .Item(5, R).Value = "مدين" And Val(.Item(6, R).Value) < 0 Then
                            Add_Rec(Math.Abs(Val(.Item(6, R).Value)), .Item(1, R).Value, True, R)
                            Add_Rec(Math.Abs(Val(.Item(6, R).Value)), .Item(7, R).Value, False, R)
                        ElseIf .Item(5, R).Value = "دائن" And Val(.Item(6, R).Value) > 0 Then
                            Add_Rec(Val(.Item(6, R).Value), .Item(1, R).Value, True, R)
                            Add_Rec(Val(.Item(6, R).Value), .Item(7, R).Value, False, R)
                        ElseIf .Item(5, R).Value = "دائن" And Val(.Item(6, R).Value) < 0 Then
                            Add_Rec(Math.Abs(Val(.Item(6, R).Value)), .Item(7, R).Value, True, R)
                            Add_Rec(Math.Abs(Val(.Item(6, R).Value)), .Item(1, R).Value, False, R)
                        End If
                    End If
                Next
            End With

            ' RM is free here because Add_Rec no longer reads it.
            If Users_Check(12) = True Then
                RM = "مرحل"
            Else
                RM = "غير مرحل"
            End If


            ' Header totals are the converted sums kept by Add_Rec. Each pair adds the same amount
            ' to both, so Maden equals Daen when every pair wrote both lines.
            ' They are already converted, so the header's currency takes rate 1.
            Data_UpDate("ACC_D", "[Code] = 0, [NoInv] = 'سند قيد', [Date] = '" & Format(Now.Date, S_Date) & "', [NumB] = " & i & ", " & _
            "[NumRec] = '" & Sql_Text(gStr1) & "', " & _
            "[Maden] = " & Maden & ", " & _
            "[Daen] = " & Daen & ", " & _
            "[Money] = '" & Sql_Text(Users_Money) & "', [RMoney] = '" & Sql_Text(Users_RmzMoney) & "', [SolM] = 1, " & _
            "[Send] = " & Change_To_String(Users_Check(12)) & ", " & _
            "[SSend] = '" & RM & "'", _
            " Where [Number] = " & NumRec)

            Close_Net()
            ' Reload from ACC_A, which drops everything typed into the entry columns.
            Ref()
            Cursor = Cursors.Default
        End If
        Exit Sub
' Setting Ok to False stops CmdExit_Click from closing after a failed save; the cursor and
' connection are reset too.
SaveError:
        Ok = False
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        Close_Net()
    End Sub

    Private Sub CmdXls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXLS.Click
        ' FilterIndex 1 is .xlsx and 2 is .xls, and it is passed to Create_Excel_File. A cancelled
        ' dialog leaves FileName empty, so no file is written.
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Cursor = Cursors.Default
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        ' The globals Header and Footer are set before Print_DataGridView runs.
        Header = "* تسوية الأرصدة *"
        Footer = ""
        Print_DataGridView(DG)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Asks only when saving is enabled and Users_Check(3) is on. Cancel stays and No closes.
        ' Yes saves, then closes unless the save failed. Declining S_Save's own confirmation
        ' leaves Ok True, so the form still closes.
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            Dim MSG As Integer = MsgBox("هل تريد حفظ التسوية قبل الإغلاق ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, STitle)
            If MSG = MsgBoxResult.Cancel Then Exit Sub
            Ok = True
            Cursor = Cursors.WaitCursor
            If MSG = MsgBoxResult.Yes Then S_Save()
            Cursor = Cursors.Default
            If Ok = True Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub FrmQA4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The keys work by focusing a button and sending Enter, so the same click handlers run;
        ' F10 only works when saving is enabled.
        If e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F12 Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmQA4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is sized before the grid is filled so the column widths apply to the final
        ' layout.
        Auto_Size()
        Ref()
    End Sub

    ''' <summary>
    ''' Enter commits and moves right to the next visible column. Up and Down commit, then pass the
    ''' arrow to the grid. Escape closes the box without writing.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        With DG
            Select Case e.KeyCode
                Case Keys.Enter
                    PSetCellValue(LastCol, LastRow)
                    .Focus()
                    If LastCol < .ColumnCount - 1 Then
                        i = .CurrentCell.ColumnIndex
                        Do While i < .ColumnCount - 1
                            i = i + 1
                            If .Columns(i).Visible = True Then
                                .CurrentCell = .Rows(.CurrentRow.Index).Cells(i)
                                Exit Do
                            End If
                        Loop
                        ' After column 12 the loop reaches hidden column 13; i then equals
                        ' ColumnCount − 1, so the cursor wraps to column 1 of the next row.
                        If i = .ColumnCount - 1 Then .CurrentCell = .Rows(.CurrentRow.Index + 1).Cells(1)
                    ElseIf .CurrentRow.Index + 1 <> .RowCount Then
                        .CurrentCell = .Rows(.CurrentRow.Index + 1).Cells(1)
                    End If
                Case Keys.Escape
                    bDoNotEdit = False
                    Text1.Visible = False
                    .Focus()
                Case Keys.Up
                    PSetCellValue(LastCol, LastRow)
                    .Focus()
                    SendKeys.Send("{Up}")
                Case Keys.Down
                    PSetCellValue(LastCol, LastRow)
                    .Focus()
                    SendKeys.Send("{Down}")
            End Select
        End With
    End Sub

    ''' <summary>
    ''' F2 edits the current cell, F4 on column 7 or 8 opens the picker, F8 removes the row from the
    ''' grid only, and Enter moves like Text1's Enter.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        With DG
            If .RowCount > 0 Then
                If e.KeyCode = Keys.F2 Then
                    bF2Key = True : pEditGrid(Chr(e.KeyCode), .CurrentCell.ColumnIndex, .CurrentCell.RowIndex) : bF2Key = False
                ElseIf e.KeyCode = Keys.F4 And .CurrentCell.ColumnIndex = 7 Then
                    Activation_FrmAL1(.Item(7, .CurrentRow.Index).Value, "", .CurrentRow.Index)
                ElseIf e.KeyCode = Keys.F4 And .CurrentCell.ColumnIndex = 8 Then
                    Activation_FrmAL1("", .Item(8, .CurrentRow.Index).Value, .CurrentRow.Index)
                ElseIf e.KeyCode = Keys.F8 Then
                    .Rows.RemoveAt(.CurrentRow.Index)
                ElseIf e.KeyCode = Keys.Enter Then
                    ' Stops the grid's own Enter from moving down a row, so only the column move
                    ' below happens.
                    e.SuppressKeyPress = True
                    If .CurrentCell.ColumnIndex < .ColumnCount - 1 Then
                        i = .CurrentCell.ColumnIndex
                        Do While i < .ColumnCount - 1
                            i = i + 1
                            If .Columns(i).Visible = True Then
                                .CurrentCell = .Rows(.CurrentRow.Index).Cells(i)
                                Exit Do
                            End If
                        Loop
                        If i = .ColumnCount - 1 Then .CurrentCell = .Rows(.CurrentRow.Index + 1).Cells(1)
                    ElseIf .CurrentRow.Index + 1 <> .RowCount Then
                        .CurrentCell = .Rows(.CurrentRow.Index + 1).Cells(1)
                    End If
                    Application.DoEvents()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A double-click on the code or name column opens the picker, prefilled with that cell's text.
    ''' </summary>
    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        With DG
            If .CurrentCell.ColumnIndex = 7 Then
                Activation_FrmAL1(.Item(7, .CurrentRow.Index).Value, "", .CurrentRow.Index)
            ElseIf .CurrentCell.ColumnIndex = 8 Then
                Activation_FrmAL1("", .Item(8, .CurrentRow.Index).Value, .CurrentRow.Index)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clicking while Text1 is open commits the pending edit to LastCol/LastRow.
    ''' </summary>
    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        If bDoNotEdit = True Then
            PSetCellValue(LastCol, LastRow)
        End If
    End Sub

    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        ' Every character typed on the grid goes to pEditGrid, which opens the editor for columns
        ' 6–10.
        pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub

    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        ' Gives rows alternating green and white backgrounds; this runs on every cell format
        ' event.
        DG.DefaultCellStyle.BackColor = Color.LightGreen
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub DG_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG.MouseDown
        Dim hti As System.Windows.Forms.DataGridView.HitTestInfo = DG.HitTest(e.X, e.Y)
        ' A right-click first moves the current cell to the one under the pointer, so the menu
        ' acts on that row.
        If e.Button = Windows.Forms.MouseButtons.Right And hti.RowIndex >= 0 And hti.ColumnIndex >= 0 Then DG.CurrentCell = DG(hti.ColumnIndex, hti.RowIndex)
        With DG
            If .RowCount = 0 Then Exit Sub
            ' Rows with a blank account code show no menu.
            If .Item(1, .CurrentRow.Index).Value = "" Then Exit Sub
            If e.Button = MouseButtons.Right Then
                PopMnu.Show(MousePosition.X, MousePosition.Y)
                ' The globals tCode and T_NumRec get the row's code and hidden Number for the menu
                ' actions.
                tCode = .Item(1, .CurrentRow.Index).Value
                T_NumRec = .Item(0, .CurrentRow.Index).Value
            End If
        End With
    End Sub

    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        ' Apostrophes are blocked in the editor.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub

    Private Sub EditAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditAC.Click
        On Error Resume Next
        ' Sets the globals tCodeR, Is_Save(0) and New_Edit(0) before opening FrmAN1. It opens
        ' modeless when Users_Check(10) is on, otherwise modal.
        Dim Frm As New FrmAN1
        tCodeR = ""
        Is_Save(0) = False
        New_Edit(0) = Users_CheckL(2)
        If Users_Check(10) = True Then
            Frm.Show(Me)
        Else
            Frm.ShowDialog(Me)
        End If
    End Sub

    Private Sub MoveAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveAC.Click
        ' Same modeless-or-modal choice on Users_Check(10), for FrmAA2.
        Dim n As New FrmAA2
        If Users_Check(10) = True Then
            n.Show(Me)
        Else
            n.ShowDialog(Me)
        End If
    End Sub
End Class
