' Sizes this form to the main window and fills the grid DG with the lines of record NumRec, then
' handles editing inside the grid's cells. Activation_Item places a combo box, text box or date
' picker over the current cell, and PSetCellValue writes the edited value back. Account code, name
' and Money entries go through Check_Wafa, which looks them up in ACC_A and ACC_Y and opens the
' FrmAL1 picker through Activation_FrmAL1 when nothing matches. All reads share the DataSet DS and
' the SQL Server or OLE DB adapter chosen by DatabaseType. Because Fill appends rows, each routine
' clears DS after use. Activation_Item sets bDoNotEdit and PSetCellValue clears it, so the two
' bracket one edit; every routine runs under On Error Resume Next, which skips a failing statement
' and carries on.
Partial Class FrmQN1
    Inherits System.Windows.Forms.Form

#Region "Auto_Size"
    ''' <summary>
    ''' Fits the form inside the main window, then moves or stretches the controls by how much the
    ''' grid and the form grew, so the designer layout scales without fixed coordinates.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next

        ' Field lists are reloaded first so that DG_Size and Ref later read current widths and
        ' captions.
        Get_Fields()
        Me.Top = 20 : Me.Left = 20
        ' N and M first hold the grid's width and the form's height before resizing; after
        ' resizing they become the growth amounts the other controls are shifted by.
        Dim M As Integer : Dim N As Integer
        N = DG.Width : M = Me.Height

        ' Width follows FrmMain's tool strip and height follows FrmMain, each less a 40 pixel
        ' margin.
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40

        DG.Width = Me.Width - 40
        ' Worked example: if DG was 600 wide and now measures 960, N = 360; if the form was 500
        ' high and is now 700, M = 200.
        N = DG.Width - N : M = Me.Height - M
        GroupBox1.Width = Me.Width - 40

        ' These controls shift by the full width growth, keeping their distance from the right
        ' edge.
        Label1.Left = Label1.Left + N : NumB.Left = NumB.Left + N
        Label5.Left = Label5.Left + N : SMoney.Left = SMoney.Left + N

        ' These shift by half the growth to stay centred. N / 2 is a Double, so with N = 361 and
        ' Left = 100 the sum 280.5 is rounded to even when stored in the Integer Left, giving 280.
        Label2.Left = Label2.Left + N / 2 : SNumRec.Left = SNumRec.Left + N / 2
        Label4.Left = Label4.Left + N / 2 : RMoney.Left = RMoney.Left + N / 2
        SolM.Left = SolM.Left + N / 2

        ' The grid takes all of the height growth, so each control below it moves down by M to
        ' keep its gap.
        DG.Height = DG.Height + M
        CmdXls.Top = CmdXls.Top + M : CmdXls1.Top = CmdXls1.Top + M : CmdFields.Top = CmdFields.Top + M : CmdFind.Top = CmdFind.Top + M
        CmdDel.Top = CmdDel.Top + M : CmdPast.Top = CmdPast.Top + M : CmdCut.Top = CmdCut.Top + M : CmdCopy.Top = CmdCopy.Top + M
        CmdInsert.Top = CmdInsert.Top + M

        CmdXls.Left = CmdXls.Left + N : CmdXls1.Left = CmdXls1.Left + N : CmdFind.Left = CmdFind.Left + N
        CmdDel.Left = CmdDel.Left + N : CmdPast.Left = CmdPast.Left + N : CmdCut.Left = CmdCut.Left + N : CmdCopy.Left = CmdCopy.Left + N
        CmdInsert.Left = CmdInsert.Left + N : CmdFields.Left = CmdFields.Left + N

        Maden.Top = Maden.Top + M : Daen.Top = Daen.Top + M : Betwen.Top = Betwen.Top + M
        GroupBox3.Top = GroupBox3.Top + M
        GroupBox3.Width = Me.Width - 40
        ' Note is widened by N instead of moved, so it takes up the extra width inside GroupBox3.
        Label24.Left = Label24.Left + N : Note.Width = Note.Width + N

        CmdPrint.Top = CmdPrint.Top + M : CmdNew.Top = CmdNew.Top + M : CmdSave.Top = CmdSave.Top + M
        CmdMaster.Top = CmdMaster.Top + M : CmdRef.Top = CmdRef.Top + M : CmdExit.Top = CmdExit.Top + M

        CmdPrint.Left = CmdPrint.Left + N : CmdNew.Left = CmdNew.Left + N : CmdSave.Left = CmdSave.Left + N
        CmdMaster.Left = CmdMaster.Left + N : CmdRef.Left = CmdRef.Left + N

    End Sub
#End Region

#Region "DG_Size"
    ''' <summary>
    ''' Applies column widths from Width_List and hides the columns the current user may not see;
    ''' Ref calls it after each load. Entries are read by column index, so a missing entry only
    ''' raises an error that is skipped.
    ''' </summary>
    Private Sub DG_Size()
        On Error Resume Next
        With DG
            .Columns(0).Width = Width_List.Items(0)
            .Columns(1).Width = Width_List.Items(1)
            .Columns(2).Width = Width_List.Items(2)
            .Columns(3).Width = Width_List.Items(3)
            ' A stored width of exactly 1 acts as a flag: column 4 then fills the remaining grid
            ' width instead of taking a fixed width.
            If Width_List.Items(4) = 1 Then
                .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                .Columns(4).Width = Width_List.Items(4)
            End If
            ' Columns 5 and 6, which Ref fills with Money and SolM, appear only when
            ' Users_Check(13) passes. Column 8, the line date, depends on Users_Check(31). Column
            ' 7 keeps its designer width.
            If Users_Check(13) Then
                .Columns(5).Width = Width_List.Items(5)
                .Columns(6).Width = Width_List.Items(6)
            Else
                .Columns(5).Visible = False : .Columns(6).Visible = False
            End If
            If Users_Check(31) Then
                .Columns(8).Width = Width_List.Items(8)
            Else
                .Columns(8).Visible = False
            End If
        End With
    End Sub
#End Region
#Region "Get_Fields"
    ''' <summary>
    ''' Empties the four lists so that Read_Records refills them from scratch. Entry K of Width_List
    ''' and of Caption2_List describes grid column K, and DG_Size and Ref rely on that order.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        Dim SAdd2 As String = ""

        Call Read_Records(SAdd2, Field_List, Caption1_List, Caption2_List, Width_List, 6)
    End Sub
#End Region

#Region "Ref"
    ''' <summary>
    ''' Rebuilds the grid for record NumRec. The single ACC_D row supplies the record's own account
    ''' line, and ACC_E supplies the detail lines in [Num] order.
    ''' </summary>
    Private Sub Ref()
        On Error Resume Next
        Dim Row As Integer = -1
        Dim pRow As Integer = -1

        With DG
            For K As Integer = 0 To 8
                ' Headers come from Caption2_List entries 0 to 8, one per grid column.
                .Columns(K).HeaderText = Caption2_List.Items(K)
            Next

            ' The loop bound is fixed when the loop starts, so removing row 0 that many times
            ' empties the grid.
            For K As Integer = 0 To .RowCount - 1
                .Rows.RemoveAt(0)
            Next

            ' A true DatabaseType sends the queries through the SQL Server connection; otherwise
            ' the same queries run through OLE DB on AccessConnection.
            If DatabaseType Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, GSQLConnection)
                Adapt.Fill(DS, "ACC_D")
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", GSQLConnection)
                Adapt.Fill(DS, "ACC_E")
                DG_Size()
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, AccessConnection)
                AAdapt.Fill(DS, "ACC_D")
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", AccessConnection)
                AAdapt.Fill(DS, "ACC_E")
                DG_Size()
            End If

            ' The record's own account (CodeD) goes above the detail lines when its Maden is
            ' positive, and below them in the later block when its Daen is positive. If both are
            ' positive it appears twice; a Maden that Val reads as 0 places nothing here.
            If NumRec > 0 Then
                If DS.Tables("ACC_D").Rows(0)("CodeD").ToString <> "" And Val(DS.Tables("ACC_D").Rows(0)("Maden").ToString) > 0 Then
                    .RowCount += 1 : Row += 1
                    .Item(0, Row).Value = DS.Tables("ACC_D").Rows(0)("Maden").ToString : .Item(1, Row).Value = DS.Tables("ACC_D").Rows(0)("Daen").ToString
                    .Item(2, Row).Value = DS.Tables("ACC_D").Rows(0)("CodeD").ToString : .Item(3, Row).Value = DS.Tables("ACC_D").Rows(0)("NameD").ToString
                    .Item(4, Row).Value = DS.Tables("ACC_D").Rows(0)("Note").ToString : .Item(7, Row).Value = DS.Tables("ACC_D").Rows(0)("RMoney").ToString
                End If
            End If

            ' Row indexes grid rows and pRow indexes ACC_E rows; they differ by one when the ACC_D
            ' line was placed first. Example: with that line present, ACC_E row 0 lands in grid
            ' row 1.
            For K As Integer = 1 To DS.Tables("ACC_E").Rows.Count
                .RowCount += 1 : Row += 1 : pRow += 1
                .Item(0, Row).Value = DS.Tables("ACC_E").Rows(pRow)("Maden").ToString : .Item(1, Row).Value = DS.Tables("ACC_E").Rows(pRow)("Daen").ToString
                .Item(2, Row).Value = DS.Tables("ACC_E").Rows(pRow)("Code").ToString : .Item(3, Row).Value = DS.Tables("ACC_E").Rows(pRow)("Name").ToString
                .Item(4, Row).Value = DS.Tables("ACC_E").Rows(pRow)("Note").ToString
                ' Money and SolM are shown only for lines whose Money differs from SMoney.Text;
                ' lines in that Money leave columns 5 and 6 blank.
                If DS.Tables("ACC_E").Rows(pRow)("Money").ToString <> SMoney.Text Then
                    .Item(5, Row).Value = DS.Tables("ACC_E").Rows(pRow)("Money").ToString : .Item(6, Row).Value = DS.Tables("ACC_E").Rows(pRow)("SolM").ToString
                Else
                    .Item(5, Row).Value = "" : .Item(6, Row).Value = ""
                End If
                .Item(7, Row).Value = DS.Tables("ACC_E").Rows(pRow)("RMoney").ToString
                ' The date column is filled only when the line's date differs from SDate, so an
                ' empty cell stands for the record's own date.
                If CDate(DS.Tables("ACC_E").Rows(pRow)("Date").ToString) <> SDate.Value Then
                    .Item(8, Row).Value = Format(CDate(DS.Tables("ACC_E").Rows(pRow)("Date").ToString), "yyyy/MM/dd")
                End If
                ' DoEvents lets the form repaint and take input while a long record loads.
                System.Windows.Forms.Application.DoEvents()
            Next

            If NumRec > 0 Then
                If DS.Tables("ACC_D").Rows(0)("CodeD").ToString <> "" And Val(DS.Tables("ACC_D").Rows(0)("Daen").ToString) > 0 Then
                    .RowCount += 1 : Row += 1
                    .Item(0, Row).Value = DS.Tables("ACC_D").Rows(0)("Maden").ToString : .Item(1, Row).Value = DS.Tables("ACC_D").Rows(0)("Daen").ToString
                    .Item(2, Row).Value = DS.Tables("ACC_D").Rows(0)("CodeD").ToString : .Item(3, Row).Value = DS.Tables("ACC_D").Rows(0)("NameD").ToString
                    .Item(4, Row).Value = DS.Tables("ACC_D").Rows(0)("Note").ToString : .Item(7, Row).Value = DS.Tables("ACC_D").Rows(0)("RMoney").ToString
                End If
            End If

            ' Fifty empty rows are appended for new entries. DS is cleared because Fill appends to
            ' existing tables; without this the next load would read stale rows at Rows(0).
            .RowCount += 50 : DS.Clear()
        End With
    End Sub
#End Region
#Region "Check_Wafa"
    ''' <summary>
    ''' Checks a value entered in column Col of row Row. Column 2 is matched against ACC_A by Code,
    ''' column 3 by Name, and column 5 against ACC_Y by Money. Any other column, and any empty
    ''' value, is written to the cell as typed.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Col = 2 And TextValue <> "" Then
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Code", TextValue)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If DS.Tables("ACC_A").Rows.Count > 0 Then
                    ' NoName is read as text and converted to Boolean. A stored True rejects the
                    ' account as a main account with a message and leaves the row unchanged.
                    If DS.Tables("ACC_A").Rows(0)("NoName").ToString Then
                        MsgBox("الحساب الذي أدخلته مرفوض ، لأنه حساب رئيسي", MsgBoxStyle.Exclamation, STitle)
                    Else
                        ' On a match, the Code and Name stored in ACC_A replace the typed text, so
                        ' entering either one fills both cells.
                        .Item(2, Row).Value = DS.Tables("ACC_A").Rows(0)("Code").ToString : .Item(3, Row).Value = DS.Tables("ACC_A").Rows(0)("Name").ToString
                        ' An account whose Money equals SMoney.Text has columns 5 to 7 blanked.
                        ' Otherwise Money, SolM and RMoney are copied from the matching ACC_Y row,
                        ' or left as they were if no row matches.
                        If DS.Tables("ACC_A").Rows(0)("Money").ToString <> SMoney.Text Then
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                                Adapt.Fill(DS, "ACC_Y")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                                AAdapt.Fill(DS, "ACC_Y")
                            End If
                            If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                .Item(5, Row).Value = DS.Tables("ACC_Y").Rows(0)("Money").ToString : .Item(6, Row).Value = DS.Tables("ACC_Y").Rows(0)("SolM").ToString
                                .Item(7, Row).Value = DS.Tables("ACC_Y").Rows(0)("RMoney").ToString
                            End If
                        Else
                            .Item(5, Row).Value = "" : .Item(6, Row).Value = "" : .Item(7, Row).Value = ""
                        End If
                        ' Runs only for an accepted account, not after a rejection.
                        Call SumNumbers(False)
                    End If
                Else
                    ' With no match, DS is cleared before the picker opens, because
                    ' Activation_FrmAL1 fills the same tables; the typed text is passed as the
                    ' code, with an empty name.
                    DS.Clear()
                    Activation_FrmAL1(TextValue, "", Row)
                End If : DS.Clear()
            ElseIf Col = 3 And TextValue <> "" Then
                ' Mirrors the column 2 branch but keys on Name; with no match, the text is passed
                ' to the picker as the name.
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Name] = @Name", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Name", TextValue)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Name] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If DS.Tables("ACC_A").Rows.Count > 0 Then
                    If DS.Tables("ACC_A").Rows(0)("NoName").ToString Then
                        MsgBox("الحساب الذي أدخلته مرفوض ، لأنه حساب رئيسي", MsgBoxStyle.Exclamation, STitle)
                    Else
                        .Item(2, Row).Value = DS.Tables("ACC_A").Rows(0)("Code").ToString : .Item(3, Row).Value = DS.Tables("ACC_A").Rows(0)("Name").ToString
                        If DS.Tables("ACC_A").Rows(0)("Money").ToString <> SMoney.Text Then
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                                Adapt.Fill(DS, "ACC_Y")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                                AAdapt.Fill(DS, "ACC_Y")
                            End If
                            If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                .Item(5, Row).Value = DS.Tables("ACC_Y").Rows(0)("Money").ToString : .Item(6, Row).Value = DS.Tables("ACC_Y").Rows(0)("SolM").ToString
                                .Item(7, Row).Value = DS.Tables("ACC_Y").Rows(0)("RMoney").ToString
                            End If
                        Else
                            .Item(5, Row).Value = "" : .Item(6, Row).Value = "" : .Item(7, Row).Value = ""
                        End If
                        Call SumNumbers(False)
                    End If
                Else
                    DS.Clear()
                    Activation_FrmAL1("", TextValue, Row)
                End If : DS.Clear()
            ElseIf Col = 5 And TextValue <> "" Then
                ' Column 5 looks the typed Money up directly in ACC_Y; an unknown value leaves
                ' columns 5 to 7 as they were and skips SumNumbers.
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Money", TextValue)
                    Adapt.Fill(DS, "ACC_Y")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)
                    AAdapt.Fill(DS, "ACC_Y")
                End If
                If DS.Tables("ACC_Y").Rows.Count > 0 Then
                    .Item(5, Row).Value = DS.Tables("ACC_Y").Rows(0)("Money").ToString : .Item(6, Row).Value = DS.Tables("ACC_Y").Rows(0)("SolM").ToString
                    .Item(7, Row).Value = DS.Tables("ACC_Y").Rows(0)("RMoney").ToString : Call SumNumbers(False)
                End If : DS.Clear()
            Else
                ' Because empty input in columns 2, 3 and 5 ends up here, clearing a code cell
                ' empties only that cell and leaves the name and columns 5 to 7 in place.
                .Item(Col, Row).Value = TextValue
            End If
        End With
    End Sub
#End Region
#Region "PSetCellValue"
    ''' <summary>
    ''' Commits whichever editor overlay is visible into cell (Col, Row) and hides it. Only the
    ''' first visible editor is handled, checked in the order Text1, TDate, ACombo1.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Text1.Visible Then
                ' Columns 0 and 1 are the two amount sides; both are zeroed first so that the row
                ' holds an amount on one side only.
                If Col < 2 Then
                    .Item(0, Row).Value = 0 : .Item(1, Row).Value = 0
                    ' Typing = asks for the balancing amount: Betwen after SumNumbers, rounded to
                    ' Users_Digits places. For a row in another Money it is also multiplied by
                    ' SolM and divided by column 6. Example: Betwen 150, SolM 1, column 6 3.75 and
                    ' Users_Digits 2 give 40.
                    If Text1.Text = "=" Then
                        Call SumNumbers(False)
                        If .Item(5, Row).Value = "" Or .Item(2, Row).Value = "" Or .Item(5, Row).Value = SMoney.Text Then
                            Text1.Text = Math.Round(Val(Betwen.Text), Users_Digits)
                        Else
                            Text1.Text = Math.Round(Val(Betwen.Text) * Val(SolM.Text) / Val(.Item(6, Row).Value), Users_Digits)
                        End If
                    End If
                    .Item(Col, Row).Value = Val(Text1.Text) : Call SumNumbers(False)
                ElseIf Col = 6 Then
                    If .Item(5, Row).Value <> "" And Not Val(Text1.Text) = 0 Then
                        .Item(Col, Row).Value = Val(Text1.Text) : Call SumNumbers(False)
                    End If
                Else
                    Call Check_Wafa(Text1.Text, Col, Row)
                End If
                Text1.Visible = False
            ElseIf TDate.Visible Then
                ' Dates are stored as yyyy/MM/dd text, the same format Ref writes into column 8.
                .Item(Col, Row).Value = Format(TDate.Value, "yyyy/MM/dd")
                TDate.Visible = False
            ElseIf ACombo1.Visible Then
                Call Check_Wafa(ACombo1.Text, Col, Row)
                ACombo1.Visible = False
            End If
            ' The edit started by Activation_Item ends here, even when no editor was visible.
            bDoNotEdit = False
        End With
    End Sub
#End Region
#Region "Activation_Item"
    ''' <summary>
    ''' Places an editor over DG's current cell: A = 1 uses ACombo1, 2 uses Text1 and 3 uses TDate;
    ''' any other value only records the cell and sets bDoNotEdit. LastRow and LastCol remember the
    ''' target because focus moves to the overlay.
    ''' </summary>
    Private Sub Activation_Item(ByVal A As Byte)
        On Error Resume Next
        bDoNotEdit = True
        LastRow = DG.CurrentCell.RowIndex : LastCol = DG.CurrentCell.ColumnIndex
        If A = 1 Then
            With DG.CurrentCell
                Dim oRec As Rectangle = DG.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, True)

                ' Limits are 255 characters for column 4 and 25 for column 5; for other columns
                ' ACombo1 keeps the MaxLength it last had.
                If LastCol = 4 Then
                    ACombo1.MaxLength = 255
                ElseIf LastCol = 5 Then
                    ACombo1.MaxLength = 25
                End If
                ACombo1.Size = DG.CurrentCell.Size
                ' The left edge is mirrored within the grid. With DG.Width 900, a cell rectangle
                ' at Left 100 with Width 150, and DG.Left 20, the editor goes to 900 - 150 - 100 +
                ' 20 = 670.
                ACombo1.Left = (DG.Width - oRec.Width - oRec.Left) + DG.Left
                ACombo1.Top = oRec.Top + DG.Top
                ACombo1.BackColor = DG.CurrentCell.Style.BackColor
                ACombo1.ForeColor = DG.CurrentCell.Style.ForeColor
                ACombo1.Visible = True
                ACombo1.Focus()
            End With
        ElseIf A = 2 Then
            With DG.CurrentCell
                Dim mRec As Rectangle = DG.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, True)

                ' Text1 allows 9 characters in the code column, 50 in the name column and 12 in
                ' any other column.
                If LastCol = 2 Then
                    Text1.MaxLength = 9
                ElseIf LastCol = 3 Then
                    Text1.MaxLength = 50
                Else
                    Text1.MaxLength = 12
                End If
                Text1.Size = DG.CurrentCell.Size
                Text1.Left = (DG.Width - mRec.Width - mRec.Left) + DG.Left
                Text1.Top = mRec.Top + DG.Top
                Text1.BackColor = DG.CurrentCell.Style.BackColor
                Text1.ForeColor = DG.CurrentCell.Style.ForeColor
                Text1.Visible = True : Text1.Focus()
            End With
        ElseIf A = 3 Then
            With DG.CurrentCell
                Dim mRec As Rectangle = DG.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, True)

                TDate.Size = DG.CurrentCell.Size
                ' TDate uses the same mirrored placement as the other editors.
                TDate.Left = (DG.Width - mRec.Width - mRec.Left) + DG.Left
                TDate.Top = mRec.Top + DG.Top
                TDate.BackColor = DG.CurrentCell.Style.BackColor
                TDate.ForeColor = DG.CurrentCell.Style.ForeColor
                TDate.Visible = True : TDate.Focus()
            End With
        End If
    End Sub
#End Region
#Region "Activation_FrmAL1"
    ''' <summary>
    ''' Opens the FrmAL1 picker when Users_CheckL(1) allows and writes the chosen accounts into DG
    ''' from Row downward. A result of 6 (DialogResult.Yes) takes every ACC_A row flagged [Select] =
    ''' 'X', and 1 (DialogResult.OK) takes the rows selected in the picker's grid; any other result
    ''' changes nothing.
    ''' </summary>
    Private Sub Activation_FrmAL1(ByVal ttCode As String, ByVal ttName As String, ByVal Row As Integer)
        On Error Resume Next
        If Users_CheckL(1) Then
            Dim FrmALU As New FrmAL1
            ' The unmatched code or name is handed over through the shared tCode and tName, which
            ' must be set before ShowDialog runs the dialog modally.
            tCode = ttCode : tName = ttName : i = FrmALU.ShowDialog(Me)
            If i = 6 Then
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Select] = 'X' Order By [Code]", GSQLConnection)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Select] = 'X' Order By [Code]", AccessConnection)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                ' Each account with NoName false fills columns 2 and 3 and, when its Money differs
                ' from SMoney.Text, columns 5 to 7 from ACC_Y. Main accounts are skipped without
                ' using a row.
                For K As Integer = 1 To DS.Tables("ACC_A").Rows.Count
                    If Not DS.Tables("ACC_A").Rows(K - 1)("NoName").ToString Then
                        DG.Item(2, Row).Value = DS.Tables("ACC_A").Rows(K - 1)("Code").ToString : DG.Item(3, Row).Value = DS.Tables("ACC_A").Rows(K - 1)("Name").ToString
                        If DS.Tables("ACC_A").Rows(K - 1)("Money").ToString <> SMoney.Text Then
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows(K - 1)("Money").ToString)
                                Adapt.Fill(DS, "ACC_Y")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows(K - 1)("Money").ToString)
                                AAdapt.Fill(DS, "ACC_Y")
                            End If
                            ' Only ACC_Y is cleared inside this loop, since clearing all of DS
                            ' would drop the ACC_A rows still being walked.
                            If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                DG.Item(5, Row).Value = DS.Tables("ACC_Y").Rows(0)("Money").ToString : DG.Item(6, Row).Value = DS.Tables("ACC_Y").Rows(0)("SolM").ToString
                                DG.Item(7, Row).Value = DS.Tables("ACC_Y").Rows(0)("RMoney").ToString
                            End If : DS.Tables("ACC_Y").Clear()
                        End If
                        ' A row is inserted below only while more ACC_A rows remain, and the
                        ' current cell follows it. Example: three flagged accounts starting at row
                        ' 4 fill rows 4, 5 and 6, and the old row 5 moves down to row 7.
                        If K < DS.Tables("ACC_A").Rows.Count Then
                            Row += 1 : DG.Rows.Insert(Row)
                            DG.CurrentCell = DG.Rows(Row).Cells(DG.CurrentCell.ColumnIndex)
                        End If
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next : DS.Clear() : SumNumbers(False)
            ElseIf i = 1 Then
                ' i now counts the selections processed; comparing it with SelectedRows.Count
                ' decides whether another row is needed.
                i = 0
                For Each rwFrm As DataGridViewRow In FrmALU.DG.SelectedRows
                    If DatabaseType Then
                        ' Column 0 of the picker's grid holds the account Number used to fetch the
                        ' full ACC_A row.
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Number] = " & Val(FrmALU.DG.Item(0, rwFrm.Index).Value), GSQLConnection)
                        Adapt.Fill(DS, "ACC_A") : i += 1
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Number] = " & Val(FrmALU.DG.Item(0, rwFrm.Index).Value), AccessConnection)
                        AAdapt.Fill(DS, "ACC_A") : i += 1
                    End If
                    ' Rows(0) is the account just fetched because DS is cleared at the end of each
                    ' pass.
                    If DS.Tables("ACC_A").Rows.Count > 0 Then
                        If Not DS.Tables("ACC_A").Rows(0)("NoName").ToString Then
                            DG.Item(2, Row).Value = DS.Tables("ACC_A").Rows(0)("Code").ToString : DG.Item(3, Row).Value = DS.Tables("ACC_A").Rows(0)("Name").ToString
                            If DS.Tables("ACC_A").Rows(0)("Money").ToString <> SMoney.Text Then
                                If DatabaseType Then
                                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                    Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                                    Adapt.Fill(DS, "ACC_Y")
                                Else
                                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                    AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                                    AAdapt.Fill(DS, "ACC_Y")
                                End If
                                If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                    DG.Item(5, Row).Value = DS.Tables("ACC_Y").Rows(0)("Money").ToString : DG.Item(6, Row).Value = DS.Tables("ACC_Y").Rows(0)("SolM").ToString
                                    DG.Item(7, Row).Value = DS.Tables("ACC_Y").Rows(0)("RMoney").ToString
                                End If : DS.Tables("ACC_Y").Clear()
                            End If
                            If i < FrmALU.DG.SelectedRows.Count Then
                                Row += 1 : DG.Rows.Insert(Row)
                                DG.CurrentCell = DG.Rows(Row).Cells(DG.CurrentCell.ColumnIndex)
                            End If
                        End If
                        System.Windows.Forms.Application.DoEvents()
                    End If : DS.Clear() : SumNumbers(False)
                Next
            End If
            ' The dialog is disposed explicitly, because a form shown with ShowDialog is only
            ' hidden when it closes; its DG has already been read above.
            FrmALU.Dispose()
        End If
    End Sub
#End Region

End Class
