' Manages the item grid DG of FrmBN2: it sizes the form to the main window, loads one document's
' Ship_B rows into the grid, and edits cells in place through a floating Text1 text box or ACombo1
' combo box. Get_Fields fills the field, width and caption lists. Ref then uses Caption2_List, and
' DG_Size uses Width_List, so Get_Fields must run before them; Auto_Size calls it first. Editing
' runs pEditGrid, then Activation_Item, which sets bDoNotEdit and LastRow/LastCol, and later
' PSetCellValue, which commits through Check_Wafa and clears bDoNotEdit. Every query goes through
' the shared DS dataset, with DatabaseType choosing the SQL Server adapter (Adapt) or the OLE DB
' adapter (AAdapt).
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmBN2
    Inherits System.Windows.Forms.Form

#Region "Form Load and UnLoad Procedures"
    ''' <summary>
    ''' Grows the form to the main window and moves controls by how much the grid and form grew. X
    ''' is the grid's width gain and y is the form's height gain. For example, if the grid grows by
    ''' 300, each label shifts 300, and each paired field shifts 150 and widens 150, so its right
    ''' edge also moves 300.
    ''' </summary>
    Private Sub Auto_Size()
        ' With On Error Resume Next, a failing control access is skipped and the rest of the
        ' layout still runs.
        On Error Resume Next
        ' Loads the field, width and caption lists before anything else reads them.
        Get_Fields()

        Me.Top = 20
        Me.Left = 20

        ' The old sizes are captured before resizing so that X and y below become deltas, not
        ' absolute sizes.
        Dim X As Integer = DG.Width
        Dim y As Integer = Me.Height
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
        DG.Width = Me.Width - 40
        X = DG.Width - X
        y = Me.Height - y

        GroupBox1.Width = Me.Width - 40
        Label3.Left = Label3.Left + X
        NumErs.Left = NumErs.Left + X
        Label6.Left = Label6.Left + X
        SDate.Left = SDate.Left + X
        Label4.Left = Label4.Left + X
        SMoney.Left = SMoney.Left + X
        Label2.Left = Label2.Left + X
        RMoney.Left = RMoney.Left + X
        SolM.Left = SolM.Left + X
        Label1.Left = Label1.Left + X
        ' X / 2 is a Double division in Visual Basic. The sum is converted back to Integer with
        ' banker's rounding, so an odd X can leave a one-pixel difference.
        Customer.Left = Customer.Left + X / 2
        Customer.Width = Customer.Width + X / 2
        Label5.Left = Label5.Left + X
        City.Left = City.Left + X / 2
        City.Width = City.Width + X / 2
        Label9.Left = Label9.Left + X
        Txt08.Left = Txt08.Left + X / 2
        Txt08.Width = Txt08.Width + X / 2
        Label8.Left = Label8.Left + X
        Txt10.Left = Txt10.Left + X / 2
        Txt10.Width = Txt10.Width + X / 2
        Label19.Left = Label19.Left + X / 2
        Text10.Left = Text10.Left + X / 2
        Label7.Left = Label7.Left + X / 2
        Code1.Left = Code1.Left + X / 2
        Name1.Width = Name1.Width + X / 2
        Label10.Left = Label10.Left + X / 2
        Code2.Left = Code2.Left + X / 2
        Name2.Width = Name2.Width + X / 2
        GroupBox2.Width = Me.Width - 40
        Label11.Left = Label11.Left + X
        FNameA.Left = FNameA.Left + X / 2
        FNameA.Width = FNameA.Width + X / 2
        Label13.Left = Label13.Left + X
        FAddrA.Left = FAddrA.Left + X / 2
        FAddrA.Width = FAddrA.Width + X / 2
        Label14.Left = Label14.Left + X
        TNameA.Left = TNameA.Left + X / 2
        TNameA.Width = TNameA.Width + X / 2
        Label15.Left = Label15.Left + X
        TAddrA.Left = TAddrA.Left + X / 2
        TAddrA.Width = TAddrA.Width + X / 2
        FNameE.Width = FNameE.Width + X / 2
        FAddrE.Width = FAddrE.Width + X / 2
        TNameE.Width = TNameE.Width + X / 2
        TAddrE.Width = TAddrE.Width + X / 2

        ' The grid takes all of the extra height, so every control below it moves down by the same
        ' y.
        DG.Height = DG.Height + y
        CmdXls1.Top = CmdXls1.Top + y
        CmdXls.Top = CmdXls.Top + y
        CmdIns.Top = CmdIns.Top + y
        CmdType.Top = CmdType.Top + y
        CmdSum1.Top = CmdSum1.Top + y
        CmdSum2.Top = CmdSum2.Top + y
        CmdFind.Top = CmdFind.Top + y
        CmdDel.Top = CmdDel.Top + y
        CmdPast.Top = CmdPast.Top + y
        CmdCut.Top = CmdCut.Top + y
        CmdCopy.Top = CmdCopy.Top + y
        CmdInsert.Top = CmdInsert.Top + y
        CmdFields.Top = CmdFields.Top + y
        CmdXls1.Left = CmdXls1.Left + X
        CmdXls.Left = CmdXls.Left + X
        CmdIns.Left = CmdIns.Left + X
        CmdType.Left = CmdType.Left + X
        CmdSum1.Left = CmdSum1.Left + X
        CmdSum2.Left = CmdSum2.Left + X
        CmdFind.Left = CmdFind.Left + X
        CmdDel.Left = CmdDel.Left + X
        CmdPast.Left = CmdPast.Left + X
        CmdCut.Left = CmdCut.Left + X
        CmdCopy.Left = CmdCopy.Left + X
        CmdInsert.Left = CmdInsert.Left + X
        CmdFields.Left = CmdFields.Left + X
        ' The totals boxes and GroupBox3 only move down, while the note fields widen by the full
        ' X.
        SolAll.Top = SolAll.Top + y
        NumTard.Top = NumTard.Top + y
        KgAll.Top = KgAll.Top + y
        KgNet.Top = KgNet.Top + y
        GroupBox3.Top = GroupBox3.Top + y
        GroupBox3.Width = Me.Width - 40
        Note1.Width = Note1.Width + X
        Note2.Width = Note2.Width + X
        Note3.Width = Note3.Width + X
        Note4.Width = Note4.Width + X
        CmdPrint.Top = CmdPrint.Top + y
        CmdNew.Top = CmdNew.Top + y
        CmdSave.Top = CmdSave.Top + y
        CmdBM1.Top = CmdBM1.Top + y
        CmdImp.Top = CmdImp.Top + y
        CmdBM2.Top = CmdBM2.Top + y
        CmdBM3.Top = CmdBM3.Top + y
        CmdXml.Top = CmdXml.Top + y
        CmdExit.Top = CmdExit.Top + y
        CmdPrint.Left = CmdPrint.Left + X
        CmdNew.Left = CmdNew.Left + X
        CmdSave.Left = CmdSave.Left + X
        CmdBM1.Left = CmdBM1.Left + X
        CmdImp.Left = CmdImp.Left + X
        CmdBM2.Left = CmdBM2.Left + X
        CmdBM3.Left = CmdBM3.Left + X
        CmdXml.Left = CmdXml.Left + X
    End Sub
    ''' <summary>
    ''' Applies the saved column widths from Width_List, which Get_Fields fills. Index i of the list
    ''' matches grid column i.
    ''' </summary>
    Private Sub DG_Size()
        On Error Resume Next
        With DG
            .Columns(0).Width = Width_List.Items(0)
            ' A stored width of 1 is read as a flag: column 1 then fills the remaining grid width
            ' instead of taking 1 pixel.
            If Width_List.Items(1) = 1 Then
                .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                .Columns(1).Width = Width_List.Items(1)
            End If

            ' Columns 2 and 3 are shown only when Users_Check(19) is True; otherwise they stay
            ' hidden.
            If Users_Check(19) = True Then
                .Columns(2).Width = Width_List.Items(2)
                .Columns(3).Width = Width_List.Items(3)
            Else
                .Columns(2).Visible = False
                .Columns(3).Visible = False
            End If

            .Columns(4).Width = Width_List.Items(4)
            .Columns(5).Width = Width_List.Items(5)
            .Columns(6).Width = Width_List.Items(6)
            .Columns(7).Width = Width_List.Items(7)
            .Columns(8).Width = Width_List.Items(8)
            .Columns(9).Width = Width_List.Items(9)
            .Columns(10).Width = Width_List.Items(10)
            .Columns(11).Width = Width_List.Items(11)
            ' Columns 12 and 13 hold the description and type in the other language. Ref and
            ' Check_Wafa fill them, but they are never displayed.
            .Columns(12).Visible = False
            .Columns(13).Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Clears the four lists and refills them through Read_Records. The last argument is 4 when
    ''' Is_Eng is True and 3 otherwise, which selects the set of records for the current language.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        If Is_Eng = True Then
            Read_Records("", Field_List, Caption1_List, Caption2_List, Width_List, 4)
        Else
            Read_Records("", Field_List, Caption1_List, Caption2_List, Width_List, 3)
        End If
    End Sub
    ''' <summary>
    ''' Reloads the grid from the Ship_B rows of document NumRec with code Type_Code, ordered by
    ''' NumP. Afterwards the grid holds the stored rows plus 50 empty rows for new entries.
    ''' </summary>
    Private Sub Ref()
        On Error Resume Next
        Dim I, J, K As Integer
        With DG
            ' The grid runs right-to-left unless the interface is English.
            .RightToLeft = Not Is_Eng
            For I = 0 To 11
                .Columns(I).HeaderText = Caption2_List.Items(I)
            Next

            ' RemoveAt(0) runs once per existing row, so the grid is empty before refilling. On
            ' Error Resume Next skips any row that cannot be removed.
            For J = 0 To CInt(.RowCount - 1)
                .Rows.RemoveAt(0)
            Next
            If DatabaseType Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", GSQLConnection)
                Adapt.Fill(DS, "Ship_B")
                ' DG_Size runs after Fill because the columns must exist before their widths and
                ' visibility are set.
                DG_Size()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", AccessConnection)
                AAdapt.Fill(DS, "Ship_B")
                DG_Size()
            End If
            For K = 0 To DS.Tables("Ship_B").Rows.Count - 1
                .RowCount += 1
                .Item(0, K).Value = DS.Tables("Ship_B").Rows(K).Item("SolAll").ToString
                ' The current language goes into visible columns 1 and 5. The other language goes
                ' into hidden columns 12 and 13, so both versions stay with the row.
                If Is_Eng = True Then
                    .Item(1, K).Value = DS.Tables("Ship_B").Rows(K).Item("DescE").ToString
                    .Item(5, K).Value = DS.Tables("Ship_B").Rows(K).Item("TypeE").ToString
                    .Item(12, K).Value = DS.Tables("Ship_B").Rows(K).Item("DescA").ToString
                    .Item(13, K).Value = DS.Tables("Ship_B").Rows(K).Item("TypeA").ToString
                Else
                    .Item(1, K).Value = DS.Tables("Ship_B").Rows(K).Item("DescA").ToString
                    .Item(5, K).Value = DS.Tables("Ship_B").Rows(K).Item("TypeA").ToString
                    .Item(12, K).Value = DS.Tables("Ship_B").Rows(K).Item("DescE").ToString
                    .Item(13, K).Value = DS.Tables("Ship_B").Rows(K).Item("TypeE").ToString
                End If
                .Item(2, K).Value = DS.Tables("Ship_B").Rows(K).Item("Quality").ToString
                .Item(3, K).Value = DS.Tables("Ship_B").Rows(K).Item("SSize").ToString
                .Item(4, K).Value = DS.Tables("Ship_B").Rows(K).Item("Num").ToString
                .Item(6, K).Value = DS.Tables("Ship_B").Rows(K).Item("KgAll").ToString
                .Item(7, K).Value = DS.Tables("Ship_B").Rows(K).Item("KgS").ToString
                .Item(8, K).Value = DS.Tables("Ship_B").Rows(K).Item("SolOne").ToString
                .Item(9, K).Value = DS.Tables("Ship_B").Rows(K).Item("NumTrd").ToString
                .Item(10, K).Value = DS.Tables("Ship_B").Rows(K).Item("Lines").ToString
                .Item(11, K).Value = DS.Tables("Ship_B").Rows(K).Item("Gomrok").ToString
                ' DoEvents keeps the form responsive while a long document is copied row by row.
                Application.DoEvents()
            Next

            ' Adds 50 blank rows so the user can type new items without adding rows first.
            .RowCount += 50
            ' Fill appends to an existing table, so Ship_B is emptied here to keep the next Ref
            ' from duplicating rows.
            DS.Tables("Ship_B").Clear()
        End With
    End Sub
#End Region

#Region "Subs"
    ''' <summary>
    ''' Writes an edited value into the grid and fills in related cells. Column 1, a description,
    ''' triggers a price and translation lookup. Column 5, a type, gets its other-language form in
    ''' column 13. Any other column is written as is. Empty text in column 1 or 5 falls through to
    ''' the last branch, which just stores the empty string.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Col = 1 And TextValue <> "" Then
                .Item(1, CInt(Row)).Value = TextValue
                ' Type_Code 3 looks up Items2 (columns Item/ItemE). Any other code looks up Items1
                ' (columns Desc/DescE). The name column searched matches the interface language.
                If Type_Code = 3 Then
                    If DatabaseType Then
                        If Is_Eng = True Then
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items2] Where [ItemE] = @Value", GSQLConnection)
                        Else
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items2] Where [Item] = @Value", GSQLConnection)
                        End If
                        Adapt.SelectCommand.Parameters.AddWithValue("@Value", TextValue)
                        Adapt.Fill(DS, "Items2")
                    Else
                        If Is_Eng = True Then
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items2] Where [ItemE] = ?", AccessConnection)
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items2] Where [Item] = ?", AccessConnection)
                        End If
                        ' OLE DB binds parameters by position to the "?" marker, so the "@Value"
                        ' name given here has no effect.
                        AAdapt.SelectCommand.Parameters.AddWithValue("@Value", TextValue)
                        AAdapt.Fill(DS, "Items2")
                    End If
                    ' Only the first match is used. If nothing matches, the typed text stays and
                    ' price and translation are left unchanged.
                    If DS.Tables("Items2").Rows.Count > 0 Then
                        .Item(8, Row).Value = DS.Tables("Items2").Rows(0).Item("Price").ToString
                        If Is_Eng = True Then
                            .Item(12, Row).Value = DS.Tables("Items2").Rows(0).Item("Item").ToString
                            ' Column 13 is rebuilt from the row's current type in column 5, so the
                            ' hidden translation stays in step with the visible type.
                            .Item(13, Row).Value = To_Arabic(.Item(5, Row).Value)
                        Else
                            .Item(12, Row).Value = DS.Tables("Items2").Rows(0).Item("ItemE").ToString
                            .Item(13, Row).Value = To_English(.Item(5, Row).Value)
                        End If
                    End If
                Else
                    If DatabaseType Then
                        If Is_Eng = True Then
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items1] Where [DescE] = @Value", GSQLConnection)
                        Else
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items1] Where [Desc] = @Value", GSQLConnection)
                        End If
                        Adapt.SelectCommand.Parameters.AddWithValue("@Value", TextValue)
                        Adapt.Fill(DS, "Items1")
                    Else
                        If Is_Eng = True Then
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items1] Where [DescE] = ?", AccessConnection)
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items1] Where [Desc] = ?", AccessConnection)
                        End If
                        AAdapt.SelectCommand.Parameters.AddWithValue("@Value", TextValue)
                        AAdapt.Fill(DS, "Items1")
                    End If
                    If DS.Tables("Items1").Rows.Count > 0 Then
                        .Item(8, Row).Value = DS.Tables("Items1").Rows(0).Item("Price").ToString
                        If Is_Eng = True Then
                            .Item(12, Row).Value = DS.Tables("Items1").Rows(0).Item("Desc").ToString
                            .Item(13, Row).Value = To_Arabic(.Item(5, Row).Value)
                        Else
                            .Item(12, Row).Value = DS.Tables("Items1").Rows(0).Item("DescE").ToString
                            .Item(13, Row).Value = To_English(.Item(5, Row).Value)
                        End If
                    End If
                End If
                ' DS.Clear empties every table in the dataset, so the next Fill does not append to
                ' old lookup rows.
                DS.Clear()

            ElseIf Col = 5 And TextValue <> "" Then
                .Item(5, Row).Value = TextValue
                If Is_Eng = False Then
                    .Item(13, Row).Value = To_English(TextValue)
                Else
                    .Item(13, Row).Value = To_Arabic(TextValue)
                End If
            Else
                .Item(CInt(Col), CInt(Row)).Value = TextValue
            End If
        End With
    End Sub
    ''' <summary>
    ''' Commits whichever in-place editor is visible to cell (Col, Row), then hides it. Clearing
    ''' bDoNotEdit ends the editing state that Activation_Item started.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Text1.Visible = True Then
                ' Columns 0, 4, 6, 7, 8 and 9 are numeric. Val keeps only the leading number, so
                ' "12abc" stores 12 and empty text stores 0. SumNumbers then runs after each
                ' numeric change.
                If Col = 0 Or Col = 4 Or Col = 6 Or Col = 7 Or Col = 8 Or Col = 9 Then
                    .Item(CInt(Col), CInt(Row)).Value = Val(Text1.Text)
                    SumNumbers()
                Else
                    Check_Wafa(Text1.Text, Col, Row)
                End If
                Text1.Visible = False
            ElseIf ACombo1.Visible = True Then
                Check_Wafa(ACombo1.Text, Col, Row)
                ACombo1.Visible = False
            End If
            bDoNotEdit = False
        End With
    End Sub
    ''' <summary>
    ''' Places an editor over the current cell: A = 1 uses ACombo1 and A = 2 uses Text1. It records
    ''' LastRow/LastCol and sets bDoNotEdit so the grid's own editing is held off until
    ''' PSetCellValue clears it.
    ''' </summary>
    Private Sub Activation_Item(ByVal A As Byte)
        On Error Resume Next
        bDoNotEdit = True
        LastRow = DG.CurrentCell.RowIndex
        LastCol = DG.CurrentCell.ColumnIndex

        If A = 1 Then
            With ACombo1
                Dim cur As DataGridViewCell = DG.CurrentCell
                Dim rec As Rectangle = DG.GetCellDisplayRectangle(cur.ColumnIndex, cur.RowIndex, True)
                ' MaxLength depends on the column: 80 for columns 2 and 3, 10 for column 5, 100
                ' for column 11. Other columns keep whatever limit was set before.
                If LastCol = 2 Or LastCol = 3 Then
                    .MaxLength = 80
                ElseIf LastCol = 5 Then
                    .MaxLength = 10
                ElseIf LastCol = 11 Then
                    .MaxLength = 100
                End If

                .Size = DG.CurrentCell.Size
                ' The left position mirrors the cell rectangle across the grid width. With a grid
                ' 800 wide and a cell at left 100 and width 150, the editor's left edge is 550
                ' plus DG.Left.
                .Left = DG.Width - rec.Width - rec.Left + DG.Left
                .RightToLeft = Not Is_Eng
                .Top = rec.Top + DG.Top
                .BackColor = DG.CurrentCell.Style.BackColor
                .ForeColor = DG.CurrentCell.Style.ForeColor
                .Visible = True
                .Focus()
            End With

        ElseIf A = 2 Then
            With Text1
                Dim cur As DataGridViewCell = DG.CurrentCell
                Dim rec As Rectangle = DG.GetCellDisplayRectangle(cur.ColumnIndex, cur.RowIndex, True)

                ' Text1 allows 80 characters for the description column, 8 for column 10, and 12
                ' for any other column.
                If LastCol = 1 Then
                    Text1.MaxLength = 80
                ElseIf LastCol = 10 Then
                    Text1.MaxLength = 8
                Else
                    Text1.MaxLength = 12
                End If

                .Size = DG.CurrentCell.Size
                .Left = DG.Width - rec.Width - rec.Left + DG.Left
                .RightToLeft = Not Is_Eng
                .Top = rec.Top + DG.Top
                .BackColor = DG.CurrentCell.Style.BackColor
                .ForeColor = DG.CurrentCell.Style.ForeColor
                .Visible = True
                .Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmBL5 as a picker when Users_CheckL(71) allows it, passing tItem through tCode. If
    ''' the user accepts, the chosen item's price and both language names are copied into the
    ''' current grid row.
    ''' </summary>
    Private Sub Activation_FrmBL5(ByVal tItem As String, ByVal Row As Integer)
        On Error Resume Next
        If Users_CheckL(71) = True Then
            Dim NewForm As New FrmBL5
            tCode = tItem
            ' ShowDialog returns a DialogResult; 6 is Yes and 1 is OK, and any other result leaves
            ' the row unchanged.
            i = NewForm.ShowDialog(Me)
            ' The Row argument is replaced by the grid's current row, so the caller's value is not
            ' used.
            Row = DG.CurrentRow.Index
            If i = 6 Or i = 1 Then
                With DG
                    If Type_Code = 3 Then
                        If DatabaseType Then
                            ' The key comes from the picker's selected row: column 0 matches
                            ' Number, and for Items2 column 1 also matches Num. These values are
                            ' read before NewForm is disposed.
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items2] Where [Number] = " & NewForm.DG.Item(0, NewForm.DG.CurrentRow.Index).Value & " And [Num] = " & NewForm.DG.Item(1, NewForm.DG.CurrentRow.Index).Value, GSQLConnection)
                            Adapt.Fill(DS, "Items2")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items2] Where [Number] = " & NewForm.DG.Item(0, NewForm.DG.CurrentRow.Index).Value & " And [Num] = " & NewForm.DG.Item(1, NewForm.DG.CurrentRow.Index).Value, AccessConnection)
                            AAdapt.Fill(DS, "Items2")
                        End If
                        ' Rows(0) is read without checking the count. If nothing matched, On Error
                        ' Resume Next skips the failing lines and leaves those cells unchanged.
                        .Item(8, Row).Value = DS.Tables("Items2").Rows(0).Item("Price").ToString
                        If Is_Eng = True Then
                            .Item(1, Row).Value = DS.Tables("Items2").Rows(0).Item("ItemE").ToString
                            .Item(12, Row).Value = DS.Tables("Items2").Rows(0).Item("Item").ToString
                        Else
                            .Item(1, Row).Value = DS.Tables("Items2").Rows(0).Item("Item").ToString
                            .Item(12, Row).Value = DS.Tables("Items2").Rows(0).Item("ItemE").ToString
                        End If
                    Else
                        If DatabaseType Then
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items1] Where [Number] = " & NewForm.DG.Item(0, NewForm.DG.CurrentRow.Index).Value, GSQLConnection)
                            Adapt.Fill(DS, "Items1")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items1] Where [Number] = " & NewForm.DG.Item(0, NewForm.DG.CurrentRow.Index).Value, AccessConnection)
                            AAdapt.Fill(DS, "Items1")
                        End If
                        .Item(8, Row).Value = DS.Tables("Items1").Rows(0).Item("Price").ToString
                        If Is_Eng = True Then
                            .Item(1, Row).Value = DS.Tables("Items1").Rows(0).Item("DescE").ToString
                            .Item(12, Row).Value = DS.Tables("Items1").Rows(0).Item("Desc").ToString
                        Else
                            .Item(1, Row).Value = DS.Tables("Items1").Rows(0).Item("Desc").ToString
                            .Item(12, Row).Value = DS.Tables("Items1").Rows(0).Item("DescE").ToString
                        End If
                    End If
                    DS.Clear()
                End With
            End If
            NewForm.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' When set, key code 113 in pEditGrid is treated as F2, meaning edit the existing value,
    ''' rather than as the character with that code.
    ''' </summary>
    Dim bF2Key As Boolean
    ''' <summary>
    ''' Starts in-place editing from a keystroke. Enter (13) and Escape (27) are ignored. Columns 2,
    ''' 3 and 11 get a combo box filled from existing Ship_B values, column 5 gets the type list,
    ''' and all other columns get the text box.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        If Asc(KeyCode) <> 13 And Asc(KeyCode) <> 27 Then
            ' F2 keeps the cell's current value and sends {End}, so the caret lands after the
            ' existing text.
            If Asc(KeyCode) = 113 And bF2Key Then
                If Col = 2 Then
                    Read_Text(Me.ACombo1, "Ship_B", "Quality")
                    Activation_Item(1)
                    ACombo1.Text = DG.Item(Col, Row).Value
                ElseIf Col = 3 Then
                    Read_Text(Me.ACombo1, "Ship_B", "SSize")
                    Activation_Item(1)
                    ACombo1.Text = DG.Item(Col, Row).Value
                ElseIf Col = 5 Then
                    Read_Type(Me.ACombo1)
                    Activation_Item(1)
                    ACombo1.Text = DG.Item(Col, Row).Value
                ElseIf Col = 11 Then
                    Read_Text(Me.ACombo1, "Ship_B", "Gomrok")
                    Activation_Item(1)
                    ACombo1.Text = DG.Item(Col, Row).Value
                Else
                    Activation_Item(2)
                    Text1.Text = DG.Item(Col, Row).Value
                End If
                SendKeys.Send("{End}")
            Else
                ' Any other key starts with an empty editor. SendKeys then replays that key into
                ' the editor that just got focus, so the first typed character is not lost.
                If Col = 2 Then
                    Read_Text(Me.ACombo1, "Ship_B", "Quality")
                    Activation_Item(1)
                    ACombo1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                ElseIf Col = 3 Then
                    Read_Text(Me.ACombo1, "Ship_B", "SSize")
                    Activation_Item(1)
                    ACombo1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                ElseIf Col = 5 Then
                    Read_Type(Me.ACombo1)
                    Activation_Item(1)
                    ACombo1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                ElseIf Col = 11 Then
                    Read_Text(Me.ACombo1, "Ship_B", "Gomrok")
                    Activation_Item(1)
                    ACombo1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                Else
                    Activation_Item(2)
                    Text1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                    SendKeys.Send("{End}")
                End If
            End If
        End If
    End Sub
#End Region

End Class
