' Row-level editing commands for the grid DG: copy, cut, paste, delete, text search, bulk
' recalculation, row insertion, Excel import and export, and column-caption reload. Copy and Cut
' save the current row's 14 cells in the form's CardG_ fields, and Paste writes them back, so
' those fields act as a one-row clipboard shared by the three handlers. The recalculation handlers
' store a code (1, 2 or 3) in T_NumRec before opening InvoiceOptions, then read its controls only
' if it returns OK. Every handler that changes cell values ends with SumNumbers, so the totals
' follow each edit.
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class FrmBN2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies cells 0–13 of the current row into the CardG_ fields. Columns 0, 4, 6, 7, 8 and 9
    ''' pass through Val, so they are stored as numbers (Val("12.5kg") gives 12.5, and text with no
    ''' leading digits gives 0). The other columns keep their raw cell values. Under On Error Resume
    ''' Next, a read that fails is skipped, and that field keeps whatever an earlier copy left in
    ''' it.
    ''' </summary>
    Private Sub CmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCopy.Click
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        CardG_Total = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        CardG_Name = DG.Item(1, DG.CurrentRow.Index).Value
        CardG_Money = DG.Item(2, DG.CurrentRow.Index).Value
        CardG_RMoney = DG.Item(3, DG.CurrentRow.Index).Value
        CardG_Maden = Val(DG.Item(4, DG.CurrentRow.Index).Value)
        CardG_Code = DG.Item(5, DG.CurrentRow.Index).Value
        CardG_Kg1 = Val(DG.Item(6, DG.CurrentRow.Index).Value)
        CardG_Kg2 = Val(DG.Item(7, DG.CurrentRow.Index).Value)
        CardG_SolM = Val(DG.Item(8, DG.CurrentRow.Index).Value)
        CardG_Tard = Val(DG.Item(9, DG.CurrentRow.Index).Value)
        CardG_Lines = DG.Item(10, DG.CurrentRow.Index).Value
        CardG_Note = DG.Item(11, DG.CurrentRow.Index).Value
        CardG_Desc = DG.Item(12, DG.CurrentRow.Index).Value
        CardG_Type = DG.Item(13, DG.CurrentRow.Index).Value
    End Sub

    ''' <summary>
    ''' Takes the same snapshot as CmdCopy, then blanks all 14 cells. The row stays in the grid, so
    ''' the row count and the positions of the other rows do not change.
    ''' </summary>
    Private Sub CmdCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCut.Click
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        CardG_Total = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        CardG_Name = DG.Item(1, DG.CurrentRow.Index).Value
        CardG_Money = DG.Item(2, DG.CurrentRow.Index).Value
        CardG_RMoney = DG.Item(3, DG.CurrentRow.Index).Value
        CardG_Maden = Val(DG.Item(4, DG.CurrentRow.Index).Value)
        CardG_Code = DG.Item(5, DG.CurrentRow.Index).Value
        CardG_Kg1 = Val(DG.Item(6, DG.CurrentRow.Index).Value)
        CardG_Kg2 = Val(DG.Item(7, DG.CurrentRow.Index).Value)
        CardG_SolM = Val(DG.Item(8, DG.CurrentRow.Index).Value)
        CardG_Tard = Val(DG.Item(9, DG.CurrentRow.Index).Value)
        CardG_Lines = DG.Item(10, DG.CurrentRow.Index).Value
        CardG_Note = DG.Item(11, DG.CurrentRow.Index).Value
        CardG_Desc = DG.Item(12, DG.CurrentRow.Index).Value
        CardG_Type = DG.Item(13, DG.CurrentRow.Index).Value
        ' Blanking happens after every CardG_ field is filled, so the saved values are the ones
        ' the row held before the cut.
        DG.Item(0, DG.CurrentRow.Index).Value = ""
        DG.Item(1, DG.CurrentRow.Index).Value = ""
        DG.Item(2, DG.CurrentRow.Index).Value = ""
        DG.Item(3, DG.CurrentRow.Index).Value = ""
        DG.Item(4, DG.CurrentRow.Index).Value = ""
        DG.Item(5, DG.CurrentRow.Index).Value = ""
        DG.Item(6, DG.CurrentRow.Index).Value = ""
        DG.Item(7, DG.CurrentRow.Index).Value = ""
        DG.Item(8, DG.CurrentRow.Index).Value = ""
        DG.Item(9, DG.CurrentRow.Index).Value = ""
        DG.Item(10, DG.CurrentRow.Index).Value = ""
        DG.Item(11, DG.CurrentRow.Index).Value = ""
        DG.Item(12, DG.CurrentRow.Index).Value = ""
        DG.Item(13, DG.CurrentRow.Index).Value = ""
        Call SumNumbers()
    End Sub

    ''' <summary>
    ''' Overwrites all 14 cells of the current row with the CardG_ values. Nothing checks that a
    ''' copy or cut came first, so whatever the fields currently hold is written.
    ''' </summary>
    Private Sub CmdPast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPast.Click
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        DG.Item(0, DG.CurrentRow.Index).Value = CardG_Total
        DG.Item(1, DG.CurrentRow.Index).Value = CardG_Name
        DG.Item(2, DG.CurrentRow.Index).Value = CardG_Money
        DG.Item(3, DG.CurrentRow.Index).Value = CardG_RMoney
        DG.Item(4, DG.CurrentRow.Index).Value = CardG_Maden
        DG.Item(5, DG.CurrentRow.Index).Value = CardG_Code
        DG.Item(6, DG.CurrentRow.Index).Value = CardG_Kg1
        DG.Item(7, DG.CurrentRow.Index).Value = CardG_Kg2
        DG.Item(8, DG.CurrentRow.Index).Value = CardG_SolM
        DG.Item(9, DG.CurrentRow.Index).Value = CardG_Tard
        DG.Item(10, DG.CurrentRow.Index).Value = CardG_Lines
        DG.Item(11, DG.CurrentRow.Index).Value = CardG_Note
        DG.Item(12, DG.CurrentRow.Index).Value = CardG_Desc
        DG.Item(13, DG.CurrentRow.Index).Value = CardG_Type
        Call SumNumbers()
    End Sub

    ''' <summary>
    ''' Asks for a Yes/No confirmation, then removes the current row, recalculates the totals and
    ''' returns focus to the grid.
    ''' </summary>
    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If DG.RowCount = 0 Then Exit Sub
        If MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            DG.Rows.RemoveAt(DG.CurrentRow.Index)
            Call SumNumbers()
            DG.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Finds the next cell whose displayed text contains the search phrase. The search runs forward
    ''' from the current cell to the end of the grid and does not wrap to the top. SFind keeps the
    ''' last phrase as the prompt's default, so pressing OK again jumps to the following match.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If DG.RowCount = 0 Then Exit Sub
        SFind = InputBox("... أدخل الجملة المطلوبة", STitle, SFind)
        If SFind <> "" Then
            Dim StartColName, StartRowName As Integer
            ' Starting one column to the right of the current cell keeps a cell that has just
            ' matched from matching again on a repeated search.
            StartColName = DG.CurrentCell.ColumnIndex + 1
            For StartRowName = DG.CurrentRow.Index To DG.RowCount - 1
                ' The loop reuses the column variable, so only the first row scanned starts
                ' mid-row. Hidden columns are skipped, and matching uses FormattedValue, the text
                ' the user sees.
                For StartColName = StartColName To DG.ColumnCount - 1
                    If DG.Columns.Item(StartColName).Visible = False Then Continue For
                    Ok = InStr(DG.Item(StartColName, StartRowName).FormattedValue, SFind) <> 0
                    If Ok Then
                        DG.CurrentCell = DG.Rows(StartRowName).Cells(StartColName)
                        DG.Rows(StartRowName).Cells(StartColName).Selected = True
                        DG.Focus()
                        Exit Sub
                    End If
                Next
                ' Every row after the first is scanned from column 0. DoEvents keeps the form
                ' responsive while a long grid is searched.
                StartColName = 0
                Application.DoEvents()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets column 0 to Int_Rod of column 8 times column 4 when Option1 is checked, and to Int_Rod
    ''' of column 8 times column 7 otherwise. Example: column 8 = 2.5 and column 4 = 40 give
    ''' Int_Rod(100). Check1 applies this to every row; otherwise only the current row changes.
    ''' </summary>
    Private Sub CmdSum1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSum1.Click
        On Error Resume Next
        T_NumRec = 1
        If InvoiceOptions.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim x, y As Integer
            With DG
                If InvoiceOptions.Check1.Checked = True Then
                    For x = 0 To .RowCount - 1
                        If InvoiceOptions.Option1.Checked = True Then
                            .Item(0, x).Value = Int_Rod(Val(.Item(8, x).Value) * Val(.Item(4, x).Value))
                        Else
                            .Item(0, x).Value = Int_Rod(Val(.Item(8, x).Value) * Val(.Item(7, x).Value))
                        End If
                    Next
                Else
                    y = .CurrentRow.Index
                    If InvoiceOptions.Option1.Checked = True Then
                        .Item(0, y).Value = Int_Rod(Val(.Item(8, y).Value) * Val(.Item(4, y).Value))
                    Else
                        .Item(0, y).Value = Int_Rod(Val(.Item(8, y).Value) * Val(.Item(7, y).Value))
                    End If
                End If
            End With
            Call SumNumbers()
        End If
    End Sub

    ''' <summary>
    ''' Sets column 7 to Int_Rod of column 6 times the KgNet percentage. Example: column 6 = 200 and
    ''' KgNet = 95 give Int_Rod(200 * 95 / 100) = Int_Rod(190). Check1 chooses all rows or only the
    ''' current row.
    ''' </summary>
    Private Sub CmdSum2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSum2.Click
        On Error Resume Next
        T_NumRec = 2
        If InvoiceOptions.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim x, y As Integer
            With DG
                If InvoiceOptions.Check1.Checked = True Then
                    For x = 0 To .RowCount - 1
                        .Item(7, x).Value = Int_Rod(Val(.Item(6, x).Value) * Val(InvoiceOptions.KgNet.Text) / 100)
                    Next
                Else
                    y = .CurrentRow.Index
                    .Item(7, y).Value = Int_Rod(Val(.Item(6, y).Value) * Val(InvoiceOptions.KgNet.Text) / 100)
                End If
            End With
            Call SumNumbers()
        End If
    End Sub

    ''' <summary>
    ''' Only rows whose column 5 equals OldType are changed: they get NewType. Option3 divides
    ''' column 4 by Text1; otherwise column 4 is multiplied by Text2. Results are rounded to
    ''' Users_Digits. With Check2 checked, column 8 is scaled the other way and column 0 is
    ''' recomputed, so their product stays about the same. Example: column 4 = 100, column 8 = 3 and
    ''' Text1 = 4 give 25, 12 and Int_Rod(300).
    ''' </summary>
    Private Sub CmdType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdType.Click
        On Error Resume Next
        T_NumRec = 3
        If InvoiceOptions.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim x, y As Integer
            Dim Sham, Dren As Double
            With DG
                If InvoiceOptions.Check1.Checked = True Then
                    For x = 0 To .RowCount - 1
                        ' Rows with another type in column 5 are left untouched. A factor of 0 in
                        ' Text1 or Text2 makes the Double division give an infinite or NaN value
                        ' rather than raise an error.
                        If .Item(5, x).Value = InvoiceOptions.OldType.Text Then
                            .Item(5, x).Value = InvoiceOptions.NewType.Text
                            If InvoiceOptions.Option3.Checked = True Then
                                Sham = Math.Round(Val(.Item(4, x).Value) / Val(InvoiceOptions.Text1.Text), Users_Digits)
                                .Item(4, x).Value = Sham
                                If InvoiceOptions.Check2.Checked = True Then
                                    Dren = Math.Round(Val(.Item(8, x).Value) * Val(InvoiceOptions.Text1.Text), Users_Digits)
                                    .Item(8, x).Value = Dren
                                    .Item(0, x).Value = Int_Rod(Dren * Sham)
                                End If
                            Else
                                Sham = Math.Round(Val(.Item(4, x).Value) * Val(InvoiceOptions.Text2.Text), Users_Digits)
                                .Item(4, x).Value = Sham
                                If InvoiceOptions.Check2.Checked = True Then
                                    Dren = Math.Round(Val(.Item(8, x).Value) / Val(InvoiceOptions.Text2.Text), Users_Digits)
                                    .Item(8, x).Value = Dren
                                    .Item(0, x).Value = Int_Rod(Dren * Sham)
                                End If
                            End If
                        End If
                    Next
                Else
                    y = .CurrentRow.Index
                    If .Item(5, y).Value = InvoiceOptions.OldType.Text Then
                        .Item(5, y).Value = InvoiceOptions.NewType.Text
                        If InvoiceOptions.Option3.Checked = True Then
                            Sham = Math.Round(Val(.Item(4, y).Value) / Val(InvoiceOptions.Text1.Text), Users_Digits)
                            .Item(4, y).Value = Sham
                            If InvoiceOptions.Check2.Checked = True Then
                                Dren = Math.Round(Val(.Item(8, y).Value) * Val(InvoiceOptions.Text1.Text), Users_Digits)
                                .Item(8, y).Value = Dren
                                .Item(0, y).Value = Int_Rod(Dren * Sham)
                            End If
                        Else
                            Sham = Math.Round(Val(.Item(4, y).Value) * Val(InvoiceOptions.Text2.Text), Users_Digits)
                            .Item(4, y).Value = Sham
                            If InvoiceOptions.Check2.Checked = True Then
                                Dren = Math.Round(Val(.Item(8, y).Value) / Val(InvoiceOptions.Text2.Text), Users_Digits)
                                .Item(8, y).Value = Dren
                                .Item(0, y).Value = Int_Rod(Dren * Sham)
                            End If
                        End If
                    End If
                End If
            End With
            Call SumNumbers()
        End If
    End Sub

    ''' <summary>
    ''' Runs Ref with Type_Code forced to 1, then puts the previous value back. Code that reads
    ''' Type_Code after this handler still sees the value it had before.
    ''' </summary>
    Private Sub CmdIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdIns.Click
        Dim MySave As Byte = Type_Code
        Type_Code = 1
        Call Ref()
        Type_Code = MySave
        Call SumNumbers()
    End Sub

    ''' <summary>
    ''' Inserts the rows of the FrmExcel grid after the current row, in order, or from index 0 if DG
    ''' is empty. The import only runs when the dialog returns Yes.
    ''' </summary>
    Private Sub CmdXls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXls.Click
        On Error Resume Next
        Dim FrmXls_ImportX As New FrmExcel
        If FrmXls_ImportX.ShowDialog(Me) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Cursor = Cursors.WaitCursor
        If DG.RowCount = 0 Then
            i = 0
        Else
            i = DG.CurrentRow.Index
        End If
        Dim x, y As Integer
        For x = 0 To FrmXls_ImportX.DG.RowCount - 1
            ' On an empty grid the first row goes in at index 0. Each later row goes at i + 1, so
            ' the imported rows keep their source order.
            If DG.RowCount = 0 Then
                DG.Rows.Insert(0)
            Else
                i = i + 1
                DG.Rows.Insert(i)
            End If
            ' Only visible DG columns are filled, each from the next source column in turn.
            ' Example: if column 2 is hidden, source columns 0, 1 and 2 go into DG columns 0, 1
            ' and 3.
            j = 0
            For y = 0 To DG.ColumnCount - 1
                If DG.Columns.Item(y).Visible = True Then
                    ' If a source cell's value cannot be turned into text, Resume Next skips the
                    ' assignment, but j still advances, so the following cells stay paired with
                    ' the right columns.
                    DG.Item(y, i).Value = FrmXls_ImportX.DG.Item(j, x).Value.ToString
                    j = j + 1
                End If
            Next
            Application.DoEvents()
        Next
        Call SumNumbers()
        Cursor = Cursors.Default
    End Sub

    Private Sub CmdXls1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXls1.Click
        ' Filter index 1 means .xlsx and index 2 means .xls. The chosen index is passed to
        ' Create_Excel_File with the grid.
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' Clearing FileName before showing the dialog means a cancelled dialog leaves it empty, so
        ' no file is written.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then
            Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens FrmFixed with T_NumRec set to 4 when Is_Eng is set and 3 otherwise. If PassGo is then
    ''' set, it reloads the fields and column sizes. Only columns 0–11 take new header text from
    ''' Caption2_List; columns 12 and 13 keep their captions.
    ''' </summary>
    Private Sub CmdFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFields.Click
        Dim x As Integer
        If Is_Eng = True Then
            T_NumRec = 4
            FrmFixed.ShowDialog(Me)
        Else
            T_NumRec = 3
            FrmFixed.ShowDialog(Me)
        End If
        If PassGo = True Then
            Call Get_Fields()
            Call DG_Size()
            For x = 0 To 11
                DG.Columns(x).HeaderText = Caption2_List.Items(x)
            Next
        End If
    End Sub

End Class
