' Drives the line grid DG of a voucher form: it sizes the form, loads the lines stored under
' NumRec from ACC_E, overlays an editor on the current cell and writes the edited value back,
' resolving accounts and currencies against ACC_A and ACC_Y. Every query branches on DatabaseType
' between SqlDataAdapter over GSQLConnection and OleDbDataAdapter over AccessConnection. All
' lookups share the DataSet DS, filling a named table and clearing it afterwards so the next Fill
' starts empty. Editing runs Activation_Item (show editor, set bDoNotEdit) then PSetCellValue
' (commit, reset bDoNotEdit), which calls Check_Wafa, falling back to the Activation_FrmAL1
' picker, and SumNumbers refreshes totals after each change.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.AccessControl
Imports System.Media.SystemSounds

Partial Public Class FrmQN2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grows the form to fit the main window and moves or stretches each control by the size
    ''' change, so the designer layout stays in proportion.
    ''' </summary>
    Private Sub Auto_Size()
        ' With On Error Resume Next any failing statement is skipped, so a control that cannot be
        ' moved keeps its designer position and the rest are still placed.
        On Error Resume Next
        Dim iW, iH As Integer

        ' Refills the field, caption and width lists first, because DG_Size and Ref read column
        ' widths and headers from them.
        Call Get_Fields()

        Me.Top = 20
        Me.Left = 20
        ' The old grid width and form height are kept so the growth can be computed after
        ' resizing.
        iW = DG.Width
        iH = Me.Height
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40

        DG.Width = Me.Width - 40
        ' iW becomes the extra width, e.g. a grid of 600 that becomes 960 gives iW = 360; iH is
        ' likewise the extra form height.
        iW = DG.Width - iW
        iH = Me.Height - iH

        GroupBox1.Width = Me.Width - 40
        Label1.Left = Label1.Left + iW
        NumB.Left = NumB.Left + iW
        Label5.Left = Label5.Left + iW
        SMoney.Left = SMoney.Left + iW
        Label3.Left = Label3.Left + iW
        CodeD.Left = CodeD.Left + iW
        NameD.Left = NameD.Left + iW
        ' These controls move by only half the extra width, e.g. 180 for iW = 360, so they stay
        ' near the middle while the ones above move fully across.
        Label2.Left = Label2.Left + iW / 2
        SNumRec.Left = SNumRec.Left + iW / 2
        Label4.Left = Label4.Left + iW / 2
        RMoney.Left = RMoney.Left + iW / 2
        SolM.Left = SolM.Left + iW / 2

        ' The grid takes all the extra height, so every control below it is moved down by the same
        ' iH.
        DG.Height = DG.Height + iH

        CmdXls.Top = CmdXls.Top + iH
        CmdXls1.Top = CmdXls1.Top + iH
        CmdFields.Top = CmdFields.Top + iH
        CmdFind.Top = CmdFind.Top + iH
        CmdDel.Top = CmdDel.Top + iH
        CmdPast.Top = CmdPast.Top + iH
        CmdCut.Top = CmdCut.Top + iH
        CmdCopy.Top = CmdCopy.Top + iH
        CmdInsert.Top = CmdInsert.Top + iH

        CmdXls.Left = CmdXls.Left + iW
        CmdXls1.Left = CmdXls1.Left + iW
        CmdFind.Left = CmdFind.Left + iW
        CmdDel.Left = CmdDel.Left + iW
        CmdPast.Left = CmdPast.Left + iW
        CmdCut.Left = CmdCut.Left + iW
        CmdCopy.Left = CmdCopy.Left + iW
        CmdInsert.Left = CmdInsert.Left + iW
        CmdFields.Left = CmdFields.Left + iW

        Maden.Top = Maden.Top + iH
        Daen.Top = Daen.Top + iH
        Betwen.Top = Betwen.Top + iH
        GroupBox3.Top = GroupBox3.Top + iH
        GroupBox3.Width = Me.Width - 40
        Label24.Left = Label24.Left + iW
        Note.Width = Note.Width + iW

        CmdPrint.Top = CmdPrint.Top + iH
        CmdNew.Top = CmdNew.Top + iH
        CmdSave.Top = CmdSave.Top + iH
        CmdMaster.Top = CmdMaster.Top + iH
        CmdExit.Top = CmdExit.Top + iH

        CmdPrint.Left = CmdPrint.Left + iW
        CmdNew.Left = CmdNew.Left + iW
        CmdSave.Left = CmdSave.Left + iW
        CmdMaster.Left = CmdMaster.Left + iW
    End Sub
    ''' <summary>
    ''' Applies the stored widths to the grid columns and hides the columns the current user may not
    ''' see; on an error the column keeps its current width.
    ''' </summary>
    Private Sub DG_Size()
        On Error Resume Next
        With DG
            .Columns(0).Width = Width_List.Items(0)
            .Columns(1).Width = Width_List.Items(1)
            .Columns(2).Width = Width_List.Items(2)
            .Columns(3).Width = Width_List.Items(3)
            ' A stored width of 1 for column 4 means fill the remaining space rather than a width
            ' of one pixel.
            If Width_List.Items(4) = 1 Then
                .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                .Columns(4).Width = Width_List.Items(4)
            End If
            ' Users_Check(13) decides whether the currency and rate columns 5 and 6 are shown;
            ' column 7 is not touched here.
            If Users_Check(13) = True Then
                .Columns(5).Width = Width_List.Items(5)
                .Columns(6).Width = Width_List.Items(6)
            Else
                .Columns(5).Visible = False
                .Columns(6).Visible = False
            End If
            ' Users_Check(31) gates the date column 8 in the same way.
            If Users_Check(31) = True Then
                .Columns(8).Width = Width_List.Items(8)
            Else
                .Columns(8).Visible = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' Reloads the field names, both caption sets and the widths through Read_Records, with an
    ''' empty sFN.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next

        ' The four lists are cleared first so they hold only what this call adds.
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        Dim sFN As String
        sFN = ""

        Call Read_Records(sFN, Field_List, Caption1_List, Caption2_List, Width_List, 8)
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the ACC_E lines of record NumRec: set headers, empty the grid, fill
    ''' DS, copy row by row, then add blank rows for new entry.
    ''' </summary>
    Private Sub Ref()
        On Error Resume Next
        Dim i, Do_Loop As Integer
        Dim c As Integer = -1

        With DG
            ' Headers for columns 0 to 8 come from Caption2_List, so Get_Fields must have run
            ' before this.
            For il As Integer = 0 To 8
                .Columns(il).HeaderText = Caption2_List.Items(il)
            Next
            ' Removing index 0 once per counted row empties the grid; a row that cannot be removed
            ' raises an error that is skipped.
            For Do_Loop = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next Do_Loop
            If DatabaseType Then
                ' NumRec is placed directly into the SQL text, so it has to hold a plain number
                ' for the query to run.
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", GSQLConnection)
                Adapt.Fill(DS, "ACC_E")
                ' Widths and column visibility are applied again on every reload.
                DG_Size()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", AccessConnection)
                AAdapt.Fill(DS, "ACC_E")
                DG_Size()
            End If

            ' i counts rows 1 to N while c tracks the zero-based index used both for the new grid
            ' row and the source row.
            For i = 1 To DS.Tables("ACC_E").Rows.Count
                .RowCount += 1
                c += 1
                .Item(0, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("Daen").ToString
                .Item(1, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("Maden").ToString
                .Item(2, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("Code").ToString
                .Item(3, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("Name").ToString
                .Item(4, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("Note").ToString
                ' Currency and rate are shown only when the line's currency differs from the
                ' voucher currency in SMoney; same-currency lines leave columns 5 and 6 blank.
                If DS.Tables("ACC_E").Rows.Item(c).Item("Money").ToString <> SMoney.Text Then
                    .Item(5, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("Money").ToString
                    .Item(6, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("SolM").ToString
                Else
                    .Item(5, c).Value = ""
                    .Item(6, c).Value = ""
                End If
                .Item(7, c).Value = DS.Tables("ACC_E").Rows.Item(c).Item("RMoney").ToString
                ' The date column is filled only when the line's date differs from the voucher
                ' date SDate, written as yyyy/MM/dd, the same format PSetCellValue writes.
                If CDate(DS.Tables("ACC_E").Rows.Item(c).Item("Date").ToString) <> SDate.Value Then
                    .Item(8, c).Value = Format(CDate(DS.Tables("ACC_E").Rows.Item(c).Item("Date").ToString), "yyyy/MM/dd")
                End If
                ' DoEvents lets the form repaint and respond while many lines load.
                Application.DoEvents()
            Next i
            ' Fifty empty rows are appended after the loaded lines so new lines can be typed in.
            DG.RowCount += 50
            ' Fill appends to an existing table, so DS is emptied here; otherwise the next reload
            ' would show every line twice.
            DS.Clear()
        End With
    End Sub
    ''' <summary>
    ''' Resolves text typed into the account code (2), account name (3) or currency (5) column of
    ''' Row and fills the linked columns; any other column, or empty text, is written into the cell
    ''' as typed.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            ' And does not short-circuit, but both sides are plain comparisons; empty text in
            ' columns 2, 3 or 5 skips every lookup and reaches the final Else, which clears the
            ' cell.
            If Col = 2 And TextValue <> "" Then
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Code", TextValue)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If DS.Tables("ACC_A").Rows.Count > 0 Then
                    ' The NoName value comes back as the string "True" or "False" and is converted
                    ' to Boolean; a true flag rejects the account with a warning and leaves the
                    ' row unchanged.
                    If DS.Tables("ACC_A").Rows.Item(0).Item("NoName").ToString Then
                        MsgBox("الحساب الذي أدخلته مرفوض ، لأنه حساب رئيسي", MsgBoxStyle.Exclamation, STitle)
                    Else
                        .Item(2, Row).Value = DS.Tables("ACC_A").Rows.Item(0).Item("Code").ToString
                        .Item(3, Row).Value = DS.Tables("ACC_A").Rows.Item(0).Item("Name").ToString
                        ' Currency, rate and RMoney are filled only for accounts whose currency
                        ' differs from the voucher currency. Otherwise columns 5 to 7 are
                        ' cleared.
                        If DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString <> SMoney.Text Then
                            If DatabaseType Then
                                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString)
                                Adapt.Fill(DS, "ACC_Y")
                            Else
                                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString)
                                AAdapt.Fill(DS, "ACC_Y")
                            End If
                            ' When the currency has no ACC_Y row, columns 5 to 7 keep whatever
                            ' they held before.
                            If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                .Item(5, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("Money").ToString
                                .Item(6, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("SolM").ToString
                                .Item(7, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("RMoney").ToString
                            End If
                        Else
                            .Item(5, Row).Value = ""
                            .Item(6, Row).Value = ""
                            .Item(7, Row).Value = ""
                        End If
                        ' Totals are recalculated once the account and currency columns are final.
                        Call SumNumbers(False)
                    End If
                Else
                    ' DS is emptied before the picker opens, because Activation_FrmAL1 fills ACC_A
                    ' itself and would otherwise read this failed lookup's rows.
                    DS.Clear()
                    Call Activation_FrmAL1(TextValue, "", Row)
                End If
                DS.Clear()
            ElseIf Col = 3 And TextValue <> "" Then
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Name] = @Name", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Name", TextValue)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Name] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If DS.Tables("ACC_A").Rows.Count > 0 Then
                    If DS.Tables("ACC_A").Rows.Item(0).Item("NoName").ToString Then
                        MsgBox("الحساب الذي أدخلته مرفوض ، لأنه حساب رئيسي", MsgBoxStyle.Exclamation, STitle)
                    Else
                        .Item(2, Row).Value = DS.Tables("ACC_A").Rows.Item(0).Item("Code").ToString
                        .Item(3, Row).Value = DS.Tables("ACC_A").Rows.Item(0).Item("Name").ToString
                        If DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString <> SMoney.Text Then
                            If DatabaseType Then
                                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString)
                                Adapt.Fill(DS, "ACC_Y")
                            Else
                                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString)
                                AAdapt.Fill(DS, "ACC_Y")
                            End If
                            If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                .Item(5, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("Money").ToString
                                .Item(6, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("SolM").ToString
                                .Item(7, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("RMoney").ToString
                            End If
                        Else
                            .Item(5, Row).Value = ""
                            .Item(6, Row).Value = ""
                            .Item(7, Row).Value = ""
                        End If
                        Call SumNumbers(False)
                    End If
                Else
                    DS.Clear()
                    Call Activation_FrmAL1("", TextValue, Row)
                End If
                DS.Clear()
            ElseIf Col = 5 And TextValue <> "" Then
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Money", TextValue)
                    Adapt.Fill(DS, "ACC_Y")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)
                    AAdapt.Fill(DS, "ACC_Y")
                End If
                If DS.Tables("ACC_Y").Rows.Count > 0 Then
                    .Item(5, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("Money").ToString
                    .Item(6, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("SolM").ToString
                    .Item(7, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("RMoney").ToString
                    Call SumNumbers(False)
                End If
                DS.Clear()
            Else
                .Item(Col, Row).Value = TextValue
            End If
        End With
    End Sub
    ''' <summary>
    ''' Writes the value of whichever overlay editor is visible into cell (Col, Row), hides the
    ''' editor and clears bDoNotEdit; only the first visible editor in the order Text1, TDate,
    ''' ACombo1 is handled.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Text1.Visible = True Then
                ' Columns 0 and 1 are the two amount columns; both are zeroed first, so entering
                ' an amount in one clears the other on the same row.
                If Col < 2 Then
                    .Item(0, Row).Value = 0
                    .Item(1, Row).Value = 0
                    ' Typing "=" fills the amount that balances the voucher: totals are refreshed,
                    ' then the difference shown in Betwen is used.
                    If Text1.Text = "=" Then
                        Call SumNumbers(False)
                        If .Item(5, Row).Value = "" Or .Item(2, Row).Value = "" Or .Item(5, Row).Value = SMoney.Text Then
                            Text1.Text = Math.Round(Val(Betwen.Text), Users_Digits)
                        Else
                            ' For a foreign-currency row the balance is converted, e.g. Betwen
                            ' 300, SolM 1 and a row rate of 3.75 give 300 * 1 / 3.75 = 80, rounded
                            ' to Users_Digits places.
                            Text1.Text = Math.Round(Val(Betwen.Text) * Val(SolM.Text) / Val(.Item(6, Row).Value), Users_Digits)
                        End If
                    End If
                    ' Val reads the leading number of the text, so text that is not a number is
                    ' stored as 0.
                    .Item(Col, Row).Value = Val(Text1.Text)
                    Call SumNumbers(False)
                ElseIf Col = 6 Then
                    ' A rate is accepted only on a row that has a currency and only when it is
                    ' non-zero, which also keeps the rate from ever being a zero divisor in the
                    ' conversion above.
                    If .Item(5, Row).Value <> "" And Val(Text1.Text) <> 0 Then
                        .Item(Col, Row).Value = Val(Text1.Text)
                        Call SumNumbers(False)
                    End If
                Else
                    Call Check_Wafa(Text1.Text, Col, Row)
                End If
                Text1.Visible = False
            ElseIf TDate.Visible = True Then
                ' The date picker value is stored as yyyy/MM/dd text.
                .Item(Col, Row).Value = Format(TDate.Value, "yyyy/MM/dd")
                TDate.Visible = False
            ElseIf ACombo1.Visible = True Then
                Call Check_Wafa(ACombo1.Text, Col, Row)
                ACombo1.Visible = False
            End If
            ' Clearing bDoNotEdit ends the edit started by Activation_Item.
            bDoNotEdit = False
        End With
    End Sub
    ''' <summary>
    ''' Lays an editor over the current cell with the cell's size and colours and focuses it: A = 1
    ''' the combo box, 2 the text box, 3 the date picker; any other value shows nothing but still
    ''' sets bDoNotEdit.
    ''' </summary>
    Private Sub Activation_Item(ByVal A As Byte)
        On Error Resume Next
        Dim rect As System.Drawing.Rectangle
        Dim cell As DataGridViewCell

        ' bDoNotEdit stays true and LastRow/LastCol hold the edited cell until PSetCellValue
        ' commits the value.
        bDoNotEdit = True
        LastRow = DG.CurrentCell.RowIndex
        LastCol = DG.CurrentCell.ColumnIndex

        If A = 1 Then
            'Make the size and location of ComboBox the same as the current cell.
            With DG

                cell = .CurrentCell
                rect = _
                    .GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, True)

                ' Column 4 allows 255 characters and column 5 allows 25; other columns keep the
                ' previous MaxLength.
                If LastCol = 4 Then
                    ACombo1.MaxLength = 255
                ElseIf LastCol = 5 Then
                    ACombo1.MaxLength = 25
                End If
                ACombo1.Size = DG.CurrentCell.Size
                ' The x position is mirrored across the grid width, e.g. grid width 800, cell left
                ' 100 and cell width 150 put the editor at 550 plus the grid's own left.
                ACombo1.Left = .Width - rect.Width - rect.Left + DG.Left
                ACombo1.Top = rect.Top + DG.Top

                'Use the same color for ComboBox background as the current cell background.
                ACombo1.BackColor = DG.CurrentCell.Style.BackColor
                ACombo1.ForeColor = DG.CurrentCell.Style.ForeColor

                'Show the control and give it focus.
                ACombo1.Visible = True
                ACombo1.Focus()
            End With
        ElseIf A = 2 Then
            'Make the size and location of TextBox the same as the current cell.
            With DG
                cell = .CurrentCell
                rect = _
                    .GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, True)

                ' Text lengths: 9 characters for the code column, 50 for the name, 12 for every
                ' other column.
                If LastCol = 2 Then
                    Text1.MaxLength = 9
                ElseIf LastCol = 3 Then
                    Text1.MaxLength = 50
                Else
                    Text1.MaxLength = 12
                End If

                Text1.Size = DG.CurrentCell.Size
                Text1.Left = .Width - rect.Width - rect.Left + DG.Left
                Text1.Top = rect.Top + DG.Top

                'Use the same color for TextBox background as the current cell background.
                Text1.BackColor = DG.CurrentCell.Style.BackColor
                Text1.ForeColor = DG.CurrentCell.Style.ForeColor

                'Show the control and give it focus.
                Text1.Visible = True
                Text1.Focus()
            End With
        ElseIf A = 3 Then
            With DG
                cell = .CurrentCell
                rect = _
                    .GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, True)


                ' The size comes from the whole cell while the position comes from the clipped
                ' display rectangle, so a partly scrolled cell can place the editor slightly off
                ' its edge.
                TDate.Size = DG.CurrentCell.Size
                TDate.Left = .Width - rect.Width - rect.Left + DG.Left
                TDate.Top = rect.Top + DG.Top

                'Use the same color for the date picker background as the current cell background.
                TDate.BackColor = DG.CurrentCell.Style.BackColor
                TDate.ForeColor = DG.CurrentCell.Style.ForeColor

                'Show the control and give it focus.
                TDate.Visible = True
                TDate.Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Opens the FrmAL1 account picker for a code or name that was not found and writes the chosen
    ''' accounts into the grid from Row downward, inserting new rows when more than one is chosen.
    ''' </summary>
    Private Sub Activation_FrmAL1(ByVal ttCode As String, ByVal ttName As String, ByVal Row As Integer)
        On Error Resume Next
        Dim ic As Integer
        Dim R As DataGridViewRow

        ' Nothing happens unless Users_CheckL(1) is true; the cell then keeps the unresolved text.
        If Users_CheckL(1) = True Then
            Dim Frm As New FrmAL1
            ' The search text is placed in tCode and tName before the dialog is shown.
            tCode = ttCode
            tName = ttName
            ' ShowDialog returns a DialogResult; 6 is Yes and 1 is OK, and each selects a
            ' different way of reading the chosen accounts.
            i = Frm.ShowDialog(Me)

            ' On Yes, every ACC_A row whose [Select] is 'X' is taken in code order.
            If i = 6 Then
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Select] = 'X' Order By [Code]", GSQLConnection)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Select] = 'X' Order By [Code]", AccessConnection)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                For ic = 1 To DS.Tables("ACC_A").Rows.Count
                    ' Accounts flagged NoName are skipped and use no grid row.
                    If DS.Tables("ACC_A").Rows.Item(ic - 1).Item("NoName").ToString = False Then
                        With DG
                            .Item(2, Row).Value = DS.Tables("ACC_A").Rows.Item(ic - 1).Item("Code").ToString
                            .Item(3, Row).Value = DS.Tables("ACC_A").Rows.Item(ic - 1).Item("Name").ToString
                            If DS.Tables("ACC_A").Rows.Item(ic - 1).Item("Money").ToString <> SMoney.Text Then
                                If DatabaseType Then
                                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                    Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows.Item(ic - 1).Item("Money").ToString)
                                    Adapt.Fill(DS, "ACC_Y")
                                Else
                                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                    AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows.Item(ic - 1).Item("Money").ToString)
                                    AAdapt.Fill(DS, "ACC_Y")
                                End If
                                If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                    .Item(5, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("Money").ToString
                                    .Item(6, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("SolM").ToString
                                    .Item(7, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("RMoney").ToString
                                End If
                                ' Only the currency table is emptied here, because the ACC_A rows
                                ' are still being looped over.
                                DS.Tables("ACC_Y").Clear()
                            End If
                            ' A new row is inserted below only while more accounts remain, and the
                            ' current cell follows it so the next account lands there.
                            If ic < DS.Tables("ACC_A").Rows.Count Then
                                Row += 1
                                .Rows.Insert(Row)
                                .CurrentCell = .Rows(Row).Cells(.CurrentCell.ColumnIndex)
                            End If
                        End With
                    End If

                    Application.DoEvents()
                Next ic
                DS.Clear()
                Call SumNumbers(False)
            ElseIf i = 1 Then
                i = 0
                For Each R In Frm.DG.SelectedRows
                    If DatabaseType Then
                        ' The Number from the picker cell is placed directly into the SQL text.
                        Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Number] = " & Frm.DG.Item(0, R.Index).Value, GSQLConnection)
                        Adapt.Fill(DS, "ACC_A")
                        ' i counts the picked rows processed so far and decides below whether
                        ' another grid row is needed.
                        i += 1
                    Else
                        AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Number] = " & Frm.DG.Item(0, R.Index).Value, AccessConnection)
                        AAdapt.Fill(DS, "ACC_A")
                        i += 1
                    End If
                    If DS.Tables("ACC_A").Rows.Count > 0 Then
                        If Not DS.Tables("ACC_A").Rows.Item(0).Item("NoName").ToString Then
                            With DG
                                .Item(2, Row).Value = DS.Tables("ACC_A").Rows.Item(0).Item("Code").ToString
                                .Item(3, Row).Value = DS.Tables("ACC_A").Rows.Item(0).Item("Name").ToString
                                If DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString <> SMoney.Text Then
                                    If DatabaseType Then
                                        Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                                        Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString)
                                        Adapt.Fill(DS, "ACC_Y")
                                    Else
                                        AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                                        AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows.Item(0).Item("Money").ToString)
                                        AAdapt.Fill(DS, "ACC_Y")
                                    End If
                                    If DS.Tables("ACC_Y").Rows.Count > 0 Then
                                        .Item(5, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("Money").ToString
                                        .Item(6, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("SolM").ToString
                                        .Item(7, Row).Value = DS.Tables("ACC_Y").Rows.Item(0).Item("RMoney").ToString
                                    End If
                                    DS.Tables("ACC_Y").Clear()
                                End If

                                ' With three picked rows, rows are inserted after the first and
                                ' second but not after the third.
                                If i < Frm.DG.SelectedRows.Count Then
                                    Row += 1
                                    .Rows.Insert(Row)
                                    .CurrentCell = .Rows(Row).Cells(.CurrentCell.ColumnIndex)
                                End If
                            End With
                        End If
                        Application.DoEvents()
                    End If
                    ' DS is emptied after each picked row, so Rows.Item(0) above is always the
                    ' account just loaded.
                    DS.Clear()
                    Call SumNumbers(False)
                Next
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            Frm.Dispose()
        End If
    End Sub
End Class
