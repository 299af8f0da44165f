Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Form that loads one Ship_A header row, chosen by NumRec, into the text boxes, and that row's
''' Ship_D lines, also filtered by Type_Code, into DG. It lets the user edit the lines through the
''' Text1 overlay, then writes everything back or prints it. Every database step branches on
''' DatabaseType between the SqlClient and OleDb adapters.
''' </summary>
Public Class FrmBM3
    ''' <summary>
    ''' Set True by CmdExit_Click before saving and set False by SS_Save's error handler, so the
    ''' form closes only after a save that raised no error. The find routines also overwrite it with
    ''' their match result.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' Last search text, kept between searches so that F11 can repeat it without asking again.
    ''' </summary>
    Dim SFind As String
    ''' <summary>
    ''' Shared by every loader in the form. Adapter Fill appends rows to an existing table, so each
    ''' routine clears the tables it filled once it has copied the data out.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Header number of the record being edited, copied from T_NumRec on load, and used as the
    ''' [Number] filter in every Ship_A, Ship_D, Ship_B and Temp query.
    ''' </summary>
    Dim NumRec As Integer

    ''' <summary>
    ''' Adapt (SqlClient) and AAdapt (OleDb) are replaced by a new adapter for each query;
    ''' DatabaseType decides which of the two is used.
    ''' </summary>
    Dim Adapt As New SqlDataAdapter
    ''' <summary>
    ''' True from the moment Activation_Item opens the Text1 overlay until PSetCellValue commits it
    ''' or Escape cancels it, so a click elsewhere in DG first commits the pending edit.
    ''' </summary>
    Dim bDoNotEdit As Boolean = False
    Dim AAdapt As New OleDbDataAdapter
    ''' <summary>
    ''' Cell that the Text1 overlay is editing, recorded when the overlay opens, so the commit
    ''' writes to that cell even if DG's current cell has since moved.
    ''' </summary>
    Dim LastCol, LastRow As Integer
    ''' <summary>
    ''' Form-level counter: it holds the dialog result in Activation_FrmOL3 and the column being
    ''' stepped through in the Enter-key navigation handlers.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Running NumP value that SS_Save assigns to each saved Ship_D line.
    ''' </summary>
    Dim j As Integer
    ''' <summary>
    ''' Fits the form to FrmMain, then shifts and stretches controls by how much DG and the form
    ''' grew. It must run after Fill_Card, because it works from the current sizes.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next

        Dim WW As Integer
        Dim HH As Integer

        Me.Top = 40
        Me.Left = 100

        ' The old DG width and form height are captured first, so that after resizing the
        ' subtractions below turn them into growth amounts.
        WW = DG.Width
        HH = Me.Height

        Me.Width = FrmMain.ToolStrip1.Width - 200
        Me.Height = FrmMain.Height - 80

        DG.Width = Me.Width - 40
        ' Example: if DG was 800 wide and the form becomes 1200 wide, DG becomes 1160, so WW = 360
        ' and HH is the height gained in the same way.
        WW = DG.Width - WW
        HH = Me.Height - HH

        ' Half of the width gain goes to each of the two upper group boxes. WW / 2 is a Double,
        ' and it is rounded when stored back into an Integer position or size.
        GroupBox4.Left = GroupBox4.Left + (WW / 2)
        GroupBox4.Width = GroupBox4.Width + (WW / 2)

        Label4.Left = Label4.Left + (WW / 2)
        Txt03.Left = Txt03.Left + (WW / 2)

        Label2.Left = Label2.Left + (WW / 2)
        Txt04.Left = Txt04.Left + (WW / 2)

        Label6.Left = Label6.Left + (WW / 2)
        Txt05.Left = Txt05.Left + (WW / 2)

        GroupBox1.Width = GroupBox1.Width + (WW / 2)
        Label1.Left = Label1.Left + (WW / 2)
        Txt01.Width = Txt01.Width + (WW / 2)

        Label5.Left = Label5.Left + (WW / 2)
        Txt02.Width = Txt02.Width + (WW / 2)

        Label11.Left = Label11.Left + (WW / 2)
        Txt09.Width = Txt09.Width + (WW / 2)


        STxt05.Width = STxt05.Width + (WW / 2)

        '----------- DG

        DG.Height = DG.Height + HH

        ' The bottom command buttons move down by the full height gain and, below, right by the
        ' full width gain, so they stay anchored to the enlarged DG's bottom-right corner.
        CmdFind.Top = CmdFind.Top + HH
        CmdDel.Top = CmdDel.Top + HH
        CmdPast.Top = CmdPast.Top + HH
        CmdCut.Top = CmdCut.Top + HH
        CmdCopy.Top = CmdCopy.Top + HH
        CmdInsert.Top = CmdInsert.Top + HH

        CmdFind.Left = CmdFind.Left + WW
        CmdDel.Left = CmdDel.Left + WW
        CmdPast.Left = CmdPast.Left + WW
        CmdCut.Left = CmdCut.Left + WW
        CmdCopy.Left = CmdCopy.Left + WW
        CmdInsert.Left = CmdInsert.Left + WW


        NumTard.Top = NumTard.Top + HH
        KgAll.Top = KgAll.Top + HH

        ' GroupBox3 is sized absolutely to the form width rather than grown by WW, so it always
        ' matches DG's width of Me.Width - 40.
        GroupBox3.Top = GroupBox3.Top + HH
        GroupBox3.Width = Me.Width - 40
        Note4.Width = Note4.Width + WW

        CmdPrint.Top = CmdPrint.Top + HH
        CmdSave.Top = CmdSave.Top + HH
        CmdImp2.Top = CmdImp2.Top + HH
        CmdImp1.Top = CmdImp1.Top + HH
        CmdExit.Top = CmdExit.Top + HH

        ' CmdExit only moves down; its Left is left unchanged.
        CmdPrint.Left = CmdPrint.Left + WW
        CmdSave.Left = CmdSave.Left + WW
        CmdImp2.Left = CmdImp2.Left + WW
        CmdImp1.Left = CmdImp1.Left + WW
    End Sub
    ''' <summary>
    ''' Column 4 holds the description in the second language and is hidden. Column 3 takes whatever
    ''' width remains. On Error Resume Next covers the case where fewer columns exist yet.
    ''' </summary>
    Private Sub DG_Size()

        On Error Resume Next

        With DG
            .Columns.Item(0).Width = 350
            .Columns.Item(1).Width = 100
            .Columns.Item(2).Width = 100
            .Columns.Item(4).Visible = False

            .Columns.Item(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds DG from the saved Ship_D lines of this record and Type_Code. It sets up the
    ''' five-column layout, empties the grid, loads the rows in NumP order and then appends blank
    ''' entry rows.
    ''' </summary>
    Private Sub Ref()
        On Error Resume Next

        Dim i As Integer
        Dim X As Integer
        With DG
            ' Is_Eng True gives a left-to-right grid with English headers; otherwise the grid is
            ' right-to-left with Arabic headers.
            .RightToLeft = Not Is_Eng
            ' Fixed layout relied on by every routine: 0 = description in the UI language, 1 = box
            ' count, 2 = gross weight, 3 = notes, 4 = the hidden description in the other
            ' language.
            .ColumnCount = 5
            If Is_Eng = True Then
                .Columns.Item(0).HeaderText = "Description"
                .Columns.Item(1).HeaderText = "Boxs"
                .Columns.Item(2).HeaderText = "Gross Weight"
                .Columns.Item(3).HeaderText = "Notes"
            Else
                .Columns.Item(0).HeaderText = "نوع البضاعة"
                .Columns.Item(1).HeaderText = "عدد الطرود"
                .Columns.Item(2).HeaderText = "الوزن القائم"
                .Columns.Item(3).HeaderText = "ملاحظات"
            End If

            .Columns.Item(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(3).SortMode = DataGridViewColumnSortMode.NotSortable

            ' The upper bound is evaluated once, so removing row 0 that many times empties the
            ' grid whatever its size.
            For i = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next

            ' True selects the SqlClient adapter on GSQLConnection; False selects OleDb on
            ' AccessConnection. Both run the same query.
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_D] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", GSQLConnection)
                Adapt.Fill(DS, "Ship_D")
                DG_Size()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_D] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", AccessConnection)
                AAdapt.Fill(DS, "Ship_D")
                DG_Size()
            End If

            ' DescE and DescA are swapped between columns 0 and 4 according to Is_Eng, so column 0
            ' always shows the UI language. SS_Save swaps them back.
            For X = 0 To DS.Tables("Ship_D").Rows.Count - 1
                .RowCount = .RowCount + 1
                If Is_Eng = True Then
                    .Item(0, X).Value = DS.Tables("Ship_D").Rows(X)("DescE").ToString
                    .Item(4, X).Value = DS.Tables("Ship_D").Rows(X)("DescA").ToString
                Else
                    .Item(0, X).Value = DS.Tables("Ship_D").Rows(X)("DescA").ToString
                    .Item(4, X).Value = DS.Tables("Ship_D").Rows(X)("DescE").ToString
                End If
                .Item(1, X).Value = DS.Tables("Ship_D").Rows(X)("NumTrd").ToString
                .Item(2, X).Value = DS.Tables("Ship_D").Rows(X)("KgAll").ToString
                .Item(3, X).Value = DS.Tables("Ship_D").Rows(X)("Note").ToString
                Application.DoEvents()
            Next
            ' Fifty empty rows follow the loaded lines for new entry. SumNumbers and SS_Save skip
            ' them because they are blank.
            .RowCount = .RowCount + 50
            ' Only Ship_D is cleared here, so a Ship_A row loaded earlier by Fill_Card is still
            ' readable after Ref returns.
            DS.Tables("Ship_D").Clear()
        End With

    End Sub
    ''' <summary>
    ''' Writes a committed overlay value into DG. For a non-empty description in column 0, it also
    ''' looks up the matching item and puts its other-language name into hidden column 4.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next

        With DG
            ' Empty text, or any column other than 0, goes straight to the else branch and is
            ' stored as typed.
            If Col = 0 And TextValue <> "" Then
                .Item(0, Row).Value = TextValue
                ' Type_Code 3 looks items up in Items2 (Item/ItemE); every other code uses Items1
                ' (Desc/DescE). The lookup matches the column for the UI language and returns the
                ' opposite one.
                If Type_Code = 3 Then
                    If DatabaseType = True Then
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
                        AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)
                        AAdapt.Fill(DS, "Items2")
                    End If
                    ' Only the first match is used. With no match, column 4 is blanked so it does
                    ' not keep the previous item's translation.
                    If DS.Tables("Items2").Rows.Count > 0 Then
                        If Is_Eng = True Then
                            .Item(4, Row).Value = DS.Tables("Items2").Rows(0)("Item").ToString
                        Else
                            .Item(4, Row).Value = DS.Tables("Items2").Rows(0)("ItemE").ToString
                        End If
                    Else
                        .Item(4, Row).Value = ""
                    End If
                Else
                    If DatabaseType = True Then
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
                        AAdapt.SelectCommand.Parameters.AddWithValue("?", TextValue)

                        AAdapt.Fill(DS, "Items1")
                    End If
                    If DS.Tables("Items1").Rows.Count > 0 Then
                        If Is_Eng = True Then
                            .Item(4, Row).Value = DS.Tables("Items1").Rows(0)("Desc").ToString
                        Else
                            .Item(4, Row).Value = DS.Tables("Items1").Rows(0)("DescE").ToString
                        End If
                    Else
                        .Item(4, Row).Value = ""
                    End If
                End If
                ' Clears every table in DS, not just the lookup table.
                DS.Clear()
            Else
                .Item(Col, Row).Value = TextValue
            End If
        End With

    End Sub
    ''' <summary>
    ''' Commits the Text1 overlay into the cell at Col/Row and hides it. It does nothing if the
    ''' overlay is not showing, but it always releases the bDoNotEdit lock.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next

        With DG
            If Text1.Visible = True Then
                If Col = 1 Or Col = 2 Then
                    ' Box and weight columns store Val of the text: "12abc" becomes 12 and
                    ' non-numeric text becomes 0. The totals are then recomputed.
                    .Item(Col, Row).Value = Val(Text1.Text)
                    SumNumbers()
                Else
                    Check_Wafa(Text1.Text, Col, Row)
                End If
                Text1.Visible = False
            End If
            bDoNotEdit = False
        End With
    End Sub

    ''' <summary>
    ''' Opens the edit overlay over DG's current cell and remembers that cell in LastRow/LastCol.
    ''' Only A = 2 shows the box; other values just record the cell and set the lock.
    ''' </summary>
    Private Sub Activation_Item(ByVal A As Byte)
        On Error Resume Next

        bDoNotEdit = True
        LastRow = DG.CurrentCell.RowIndex
        LastCol = DG.CurrentCell.ColumnIndex
        If A = 2 Then
            Dim a1 As DataGridViewCell = DG.CurrentCell
            Dim rect = DG.GetCellDisplayRectangle(a1.ColumnIndex, a1.RowIndex, True)

            ' Length limits: 80 for the description, 100 for notes, 12 for the numeric columns.
            If LastCol = 0 Then
                Text1.MaxLength = 80
            ElseIf LastCol = 3 Then
                Text1.MaxLength = 100
            Else
                Text1.MaxLength = 12
            End If

            Text1.Size = DG.CurrentCell.Size
            ' Mirrors the cell's horizontal position across DG's width. Example: DG.Width 1000,
            ' rect.Left 100 and rect.Width 200 place the box 700 from DG's left edge.
            Text1.Left = DG.Width - rect.Width - rect.Left + DG.Left
            Text1.RightToLeft = Not Is_Eng
            Text1.Top = rect.Top + DG.Top
            Text1.BackColor = DG.CurrentCell.Style.BackColor
            Text1.ForeColor = DG.CurrentCell.Style.ForeColor
            Text1.Visible = True

            Text1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens the FrmBL5 item picker after the Users_CheckL(71) permission check. On an accepted
    ''' choice it fills the current row's description columns from the chosen item, in both
    ''' languages.
    ''' </summary>
    Private Sub Activation_FrmOL3(ByVal tItem As String, ByVal Row As Integer)

        On Error Resume Next

        If Users_CheckL(71) = True Then
            Dim FRM As New FrmBL5

            ' tCode is assigned before ShowDialog, so the picker can read tItem from it.
            tCode = tItem
            i = FRM.ShowDialog(Me)

            ' The Row argument is overwritten here, so the target is always DG's current row
            ' whatever the caller passed.
            Row = DG.CurrentRow.Index

            ' ShowDialog results 6 and 1 are DialogResult.Yes and DialogResult.OK; any other
            ' result leaves the row untouched.
            If (i = 6) Or (i = 1) Then
                With DG
                    If Type_Code = 3 Then
                        If DatabaseType = True Then
                            ' For Items2, the picker grid's columns 0 and 1 give [Number] and
                            ' [Num] of its current row; the Items1 branch matches on [Number]
                            ' alone.
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items2] Where [Number] = " & FRM.DG.Item(0, FRM.DG.CurrentRow.Index).Value & " And [Num] = " & FRM.DG.Item(1, FRM.DG.CurrentRow.Index).Value, GSQLConnection)
                            Adapt.Fill(DS, "Items2")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items2] Where [Number] = " & FRM.DG.Item(0, FRM.DG.CurrentRow.Index).Value & " And [Num] = " & FRM.DG.Item(1, FRM.DG.CurrentRow.Index).Value, AccessConnection)
                            AAdapt.Fill(DS, "Items2")
                        End If
                        If Is_Eng = True Then
                            .Item(0, Row).Value = DS.Tables("Items2").Rows(0)("ItemE").ToString
                            .Item(4, Row).Value = DS.Tables("Items2").Rows(0)("Item").ToString
                        Else
                            .Item(0, Row).Value = DS.Tables("Items2").Rows(0)("Item").ToString
                            .Item(4, Row).Value = DS.Tables("Items2").Rows(0)("ItemE").ToString
                        End If
                    Else
                        If DatabaseType = True Then
                            Adapt = New SqlDataAdapter("SELECT * FROM [Items1] Where [Number] = " & FRM.DG.Item(0, FRM.DG.CurrentRow.Index).Value, GSQLConnection)
                            Adapt.Fill(DS, "Items1")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [Items1] Where [Number] = " & FRM.DG.Item(0, FRM.DG.CurrentRow.Index).Value, AccessConnection)
                            AAdapt.Fill(DS, "Items1")
                        End If
                        If Is_Eng = True Then
                            .Item(0, Row).Value = DS.Tables("Items1").Rows(0)("DescE").ToString
                            .Item(4, Row).Value = DS.Tables("Items1").Rows(0)("Desc").ToString
                        Else
                            .Item(0, Row).Value = DS.Tables("Items1").Rows(0)("Desc").ToString
                            .Item(4, Row).Value = DS.Tables("Items1").Rows(0)("DescE").ToString
                        End If
                    End If
                    DS.Clear()

                End With
            End If
            ' The picker is disposed only after its DG has been read, since the queries above take
            ' their keys from it.
            FRM.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Starts overlay editing from a key typed in DG. Enter (13) and Escape (27) are ignored here
    ''' because the key handlers deal with them.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next

        If Asc(KeyCode) <> 13 And Asc(KeyCode) <> 27 Then
            ' Chr(0) is the value DG_KeyDown passes for F2: the overlay opens with the cell's
            ' current text and the caret at the end.
            If Asc(KeyCode) = 0 Then  ' F2
                Activation_Item(2)
                Text1.Text = DG.Item(Col, Row).Value
                SendKeys.Send("{End}")
            Else
                ' For a printable key the overlay opens empty, and the key is replayed through
                ' SendKeys so that the typed character becomes the first one in Text1.
                Activation_Item(2)
                Text1.Text = ""
                SendKeys.Send(SendKeyText(KeyCode))
                SendKeys.Send("{End}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the header fields and title, sets button permissions, rebuilds the grid and totals,
    ''' then restores the saved totals.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next

        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt.Dispose()
        End If
        ' No Ship_A row leaves the text boxes as they are; the grid is still loaded below.
        If DS.Tables("Ship_A").Rows.Count > 0 Then
            Txt01.Text = DS.Tables("Ship_A").Rows(0)("Txt01").ToString
            Txt02.Text = DS.Tables("Ship_A").Rows(0)("Txt02").ToString
            Txt03.Text = DS.Tables("Ship_A").Rows(0)("Txt03").ToString
            Txt04.Text = DS.Tables("Ship_A").Rows(0)("Txt04").ToString
            Txt05.Text = DS.Tables("Ship_A").Rows(0)("Txt05").ToString
            Txt06.Text = DS.Tables("Ship_A").Rows(0)("Txt06").ToString
            Txt07.Text = DS.Tables("Ship_A").Rows(0)("Txt07").ToString
            Txt09.Text = DS.Tables("Ship_A").Rows(0)("Txt09").ToString
            Note4.Text = DS.Tables("Ship_A").Rows(0)("Note4").ToString
            ' The title joins a fixed Arabic caption, Type_Code and the header's UserName.
            Me.Text = "شهادة المنشأ - نموذج " & Type_Code & " / " & DS.Tables("Ship_A").Rows(0)("UserName").ToString
        End If
        ' Order matters: SumNumbers overwrites NumTard and KgAll from the grid, so the saved
        ' header totals are written after it and take precedence. This works because Ref clears
        ' only the Ship_D table.
        Garsarex()
        Ref()
        SumNumbers()
        If DS.Tables("Ship_A").Rows.Count > 0 Then
            NumTard.Text = DS.Tables("Ship_A").Rows(0)("NumTard").ToString
            KgAll.Text = DS.Tables("Ship_A").Rows(0)("KgAll").ToString
        End If
        ' Removes the Ship_A rows so that the next Fill into DS starts empty.
        DS.Clear()
    End Sub
    ''' <summary>
    ''' Saves by replacing rather than diffing: it deletes all Ship_D lines for this record and
    ''' code, updates the Ship_A header, then inserts every non-blank grid row again.
    ''' </summary>
    Private Sub SS_Save()

        On Error GoTo SaveError

        ' NumP restarts at 1, so saved lines are numbered without gaps. Example: rows 0 and 2
        ' filled with row 1 blank are saved as NumP 1 and 2.
        j = 1
        Open_Net()
        Me.Cursor = Cursors.WaitCursor

        Call Data_Delete("Ship_D", " Where [Number] = " & NumRec & " And [Code] = " & Type_Code)
        ' The header totals come from the NumTard and KgAll boxes, which may have been typed over
        ' rather than computed, and not from the grid.
        Call Data_UpDate("Ship_A", "[Txt01] = '" & SqlStr(Txt01.Text) & "', [Txt02] = '" & SqlStr(Txt02.Text) & _
                                  "', [Txt03] = '" & SqlStr(Txt03.Text) & "', [Txt04] = '" & SqlStr(Txt04.Text) & _
                                  "', [Txt05] = '" & SqlStr(Txt05.Text) & "', [Txt06] = '" & SqlStr(Txt06.Text) & "', [Txt07] = '" & SqlStr(Txt07.Text) & _
                                  "', [Txt09] = '" & SqlStr(Txt09.Text) & "', [NumTard] = " & Val(NumTard.Text) & _
                                  ", [KgAll] = " & Val(KgAll.Text) & ", [Note4] = '" & SqlStr(Note4.Text) & "'", " Where [Number] = " & NumRec)

        Dim i As Integer
        With DG
            For i = 0 To .RowCount - 1
                ' A row is kept if either description column has text; rows holding only numbers
                ' or notes are dropped.
                If .Item(0, i).Value <> "" Or .Item(4, i).Value <> "" Then
                    ' Columns 0 and 4 are swapped back so that DescA always receives the Arabic
                    ' side, whichever language the grid shows.
                    If Is_Eng Then
                        Call Data_Insert("Ship_D", "[Number], [NumP], [Code], [DescA], [DescE], [NumTrd], [KgAll], [Note]", NumRec & ", " & j & ", " & Type_Code & ", '" & SqlStr(.Item(4, i).Value) & "', '" & SqlStr(.Item(0, i).Value) & "', " & Val(.Item(1, i).Value) & ", " & Val(.Item(2, i).Value) & ", '" & SqlStr(.Item(3, i).Value) & "'")
                    Else
                        Call Data_Insert("Ship_D", "[Number], [NumP], [Code], [DescA], [DescE], [NumTrd], [KgAll], [Note]", NumRec & ", " & j & ", " & Type_Code & ", '" & SqlStr(.Item(0, i).Value) & "', '" & SqlStr(.Item(4, i).Value) & "', " & Val(.Item(1, i).Value) & ", " & Val(.Item(2, i).Value) & ", '" & SqlStr(.Item(3, i).Value) & "'")
                    End If
                    j = j + 1
                End If
            Next
        End With

        Close_Net()
        Me.Cursor = Cursors.Default
        Exit Sub
' Any failure during the save lands here. Ok = False tells CmdExit_Click to keep the form open,
' and the connection is closed on this path as well.
SaveError:
        Ok = False
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        Close_Net()
    End Sub
    ''' <summary>
    ''' Doubles single quotes for SQL literals, e.g. O'Neil becomes O''Neil. Convert.ToString turns
    ''' Nothing into an empty string, so empty cells save as ''.
    ''' </summary>
    Private Function SqlStr(ByVal V As Object) As String
        Return Convert.ToString(V).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Saves, then returns focus to the first header field.
    ''' </summary>
    Private Sub S_Save()
        SS_Save()
        Txt01.Focus()
    End Sub
    ''' <summary>
    ''' CmdSave follows New_Edit(2) and CmdPrint follows Users_CheckL(55). CmdExit_Click uses
    ''' CmdSave.Enabled to decide whether to offer a save.
    ''' </summary>
    Private Sub Garsarex()
        CmdSave.Enabled = New_Edit(2)
        CmdPrint.Enabled = Users_CheckL(55)
    End Sub
    ''' <summary>
    ''' Recomputes both totals from every grid row: column 2 into KgAll and column 1 into NumTard.
    ''' Blank padding rows add 0 through Val.
    ''' </summary>
    Private Sub SumNumbers()

        On Error Resume Next

        Dim i As Integer

        KgAll.Text = 0
        NumTard.Text = 0
        If DG.RowCount > 0 Then
            With DG
                For i = 0 To .RowCount - 1
                    ' Each step reparses the running total from the text box. Example: weights
                    ' 10.25 and 4.5 give KgAll 14.75.
                    KgAll.Text = Val(KgAll.Text) + (Val(.Item(2, i).Value))
                    NumTard.Text = Val(NumTard.Text) + (Val(.Item(1, i).Value))
                Next
                ' Only the weight is rounded, to Users_Digits places; box counts are summed as
                ' they stand.
                KgAll.Text = Math.Round(Val(KgAll.Text), Users_Digits)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Inserts an empty row below the current one and moves to it in the same column; an empty grid
    ''' gets row 0.
    ''' </summary>
    Private Sub CmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInsert.Click

        On Error Resume Next

        If DG.RowCount = 0 Then
            DG.Rows.Insert(0)
            DG.CurrentCell = DG.Rows.Item(0).Cells(0)
        Else
            DG.Rows.Insert(DG.CurrentRow.Index + 1)
            DG.CurrentCell = DG.Rows.Item(DG.CurrentRow.Index + 1).Cells(DG.CurrentCell.ColumnIndex)
        End If
    End Sub
    ''' <summary>
    ''' Copies the current row into the shared CardG_ fields that CmdPast and F7 read. Boxes and
    ''' weight are stored as numbers through Val.
    ''' </summary>
    Private Sub CmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCopy.Click

        On Error Resume Next

        If DG.RowCount = 0 Then Exit Sub

        With DG
            CardG_Desc = .Item(0, .CurrentRow.Index).Value
            CardG_Tard = Val(.Item(1, .CurrentRow.Index).Value)
            CardG_Kg1 = Val(.Item(2, .CurrentRow.Index).Value)
            CardG_Note = .Item(3, .CurrentRow.Index).Value
            CardG_Name = .Item(4, .CurrentRow.Index).Value
        End With
    End Sub
    ''' <summary>
    ''' Same copy as CmdCopy, then blanks all five cells and recomputes the totals.
    ''' </summary>
    Private Sub CmdCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCut.Click

        On Error Resume Next

        If DG.RowCount = 0 Then Exit Sub

        With DG
            CardG_Desc = .Item(0, .CurrentRow.Index).Value
            CardG_Tard = Val(.Item(1, .CurrentRow.Index).Value)
            CardG_Kg1 = Val(.Item(2, .CurrentRow.Index).Value)
            CardG_Note = .Item(3, .CurrentRow.Index).Value
            CardG_Name = .Item(4, .CurrentRow.Index).Value
            .Item(0, .CurrentRow.Index).Value = ""
            .Item(1, .CurrentRow.Index).Value = ""
            .Item(2, .CurrentRow.Index).Value = ""
            .Item(3, .CurrentRow.Index).Value = ""
            .Item(4, .CurrentRow.Index).Value = ""
        End With
        SumNumbers()
    End Sub
    ''' <summary>
    ''' Overwrites every column of the current row from the CardG_ fields, including the hidden
    ''' other-language name.
    ''' </summary>
    Private Sub CmdPast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPast.Click

        On Error Resume Next

        If DG.RowCount = 0 Then Exit Sub

        With DG
            .Item(0, .CurrentRow.Index).Value = CardG_Desc
            .Item(1, .CurrentRow.Index).Value = CardG_Tard
            .Item(2, .CurrentRow.Index).Value = CardG_Kg1
            .Item(3, .CurrentRow.Index).Value = CardG_Note
            .Item(4, .CurrentRow.Index).Value = CardG_Name
        End With
        SumNumbers()
    End Sub
    ''' <summary>
    ''' Deletes the current row only after a Yes answer to the prompt; F8 in DG_KeyDown deletes
    ''' without asking.
    ''' </summary>
    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If DG.RowCount = 0 Then Exit Sub

        If MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            DG.Rows.RemoveAt(DG.CurrentRow.Index)
            SumNumbers()
            DG.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Searches forward from the cell after the current one to the end of DG, skipping hidden
    ''' columns. It stops at the first cell whose formatted text contains SFind and does not wrap to
    ''' the top.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        Dim i As Integer
        Dim J As Integer

        If DG.RowCount = 0 Then Exit Sub

        ' The previous search text is offered as the default, and an empty answer cancels.
        SFind = InputBox("... أدخل الجملة المطلوبة", STitle, SFind)

        If SFind <> "" Then
            ' Example: from row 3, column 1, the search checks row 3 columns 2 and 3, then columns
            ' 0 to 3 of every later row.
            i = (DG.CurrentCell.ColumnIndex) + 1

            For J = DG.CurrentRow.Index To DG.RowCount - 1          ' one row
                For i = i To DG.ColumnCount - 1         'cell by cell
                    If DG.Columns.Item(i).Visible = False Then
                        Continue For
                    End If
                    ' InStr returns the match position, or 0 for no match, so CBool turns any
                    ' position into True.
                    Ok = CBool(InStr(CStr(DG.Rows.Item(J).Cells(i).FormattedValue), SFind))
                    If Ok = True Then
                        DG.CurrentCell = DG.Rows.Item(J).Cells(i)
                        DG.Rows.Item(J).Cells(i).Selected = True
                        DG.Focus()
                        Exit Sub
                    End If
                Next
                ' After the first row, each row is scanned from column 0.
                i = 0
                System.Windows.Forms.Application.DoEvents()
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds the amount-in-words lines in the Temp table, then loads Ship_A, Ship_D and Temp for
    ''' this record and prints report 56. The lines come from the database, so grid edits appear
    ''' only after saving.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click

        On Error Resume Next

        Dim TxtNameLine1 As String = ""
        Dim TxtNameLine2 As String = ""
        Dim TxtAddLine1 As String = ""
        Dim TxtAddLine2 As String = ""

        ' Empties Temp before inserting this record's row.
        Call Data_Delete("Temp", "")

        ' A weight with a decimal point is written as kilograms plus grams: "12.5" gives 12 kg and
        ' Val(".5") * 1000 = 500 g.
        If KgAll.Text.Contains(".") Then
            TxtNameLine1 = NumberToArWord(KgAll.Text.Substring(0, KgAll.Text.IndexOf(".")), True) & " كغ" & " و"
            TxtNameLine1 = TxtNameLine1 & NumberToArWord(Val(KgAll.Text.Substring(KgAll.Text.IndexOf("."))) * 1000, True) & " غرام"
            TxtNameLine2 = NumberToEnWord(KgAll.Text.Substring(0, KgAll.Text.IndexOf(".")), True) & " K.G, "
            TxtNameLine2 = TxtNameLine2 & NumberToEnWord(Val(KgAll.Text.Substring(KgAll.Text.IndexOf("."))) * 1000, True) & " G."
        ElseIf Val(KgAll.Text) <> 0 Then
            ' A whole non-zero weight is written as kilograms only; zero leaves both weight lines
            ' empty.
            TxtNameLine1 = NumberToArWord(KgAll.Text, True) & " كغ"
            TxtNameLine2 = NumberToEnWord(KgAll.Text, True) & " K.G"
        End If

        If Val(NumTard.Text) <> 0 Then
            TxtAddLine1 = NumberToArWord(NumTard.Text, True) & " طرد"
            TxtAddLine2 = NumberToEnWord(NumTard.Text, True) & " Boxs"
        End If

        ' The Arabic and English weight lines go to Text01 and Text05, the box-count lines to
        ' Text03 and Text07, and STxt05 to Text09.
        Call Data_Insert("Temp", "[Number], [Total1], [Total2], [Money1], [Money2], [Text01], [Text02], [Text03], [Text04], [Text05], [Text06], [Text07], [Text08], [Text09], [Text10]", NumRec & ", '', '', '', '', '" & TxtNameLine1 & "', '', '" & TxtAddLine1 & "', '', '" & TxtNameLine2 & "', '', '" & TxtAddLine2 & "', '', '" & STxt05.Text & "' ,''")

        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_D] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", GSQLConnection)
            Adapt.Fill(DS, "Ship_D")
            Adapt = New SqlDataAdapter("SELECT * FROM [Temp] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Temp")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_D] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", AccessConnection)
            AAdapt.Fill(DS, "Ship_D")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Temp] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Temp")
        End If
        ' Report 56 is printed from DS, which is cleared afterwards.
        ClassReport.Print_Crystal(DS, 56, True) ' هذا اسم الريبورت 
        DS.Clear()

    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub
    ''' <summary>
    ''' Replaces the grid with the Ship_B lines for this record and Type_Code; notes (column 3) are
    ''' not imported and stay empty.
    ''' </summary>
    Private Sub CmdImp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImp1.Click

        On Error Resume Next

        Dim i As Integer
        Dim X As Integer

        With DG
            ' Empties the grid, with the same single-evaluation RemoveAt(0) loop as Ref.
            For i = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", GSQLConnection)
                Adapt.Fill(DS, "Ship_B")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", AccessConnection)
                AAdapt.Fill(DS, "Ship_B")
            End If
            For X = 0 To DS.Tables("Ship_B").Rows.Count - 1
                .RowCount = .RowCount + 1
                If Is_Eng = True Then
                    .Item(0, X).Value = DS.Tables("Ship_B").Rows(X)("DescE").ToString
                    .Item(4, X).Value = DS.Tables("Ship_B").Rows(X)("DescA").ToString
                Else
                    .Item(0, X).Value = DS.Tables("Ship_B").Rows(X)("DescA").ToString
                    .Item(4, X).Value = DS.Tables("Ship_B").Rows(X)("DescE").ToString
                End If
                .Item(1, X).Value = DS.Tables("Ship_B").Rows(X)("NumTrd").ToString
                .Item(2, X).Value = DS.Tables("Ship_B").Rows(X)("KgAll").ToString
                Application.DoEvents()
            Next
            ' The same 50 padding rows as Ref. Totals are recomputed afterwards because the rows
            ' now come from Ship_B.
            .RowCount = .RowCount + 50
            DS.Clear()
        End With
        SumNumbers()
    End Sub

    ''' <summary>
    ''' Collapses all Ship_B lines for this record and code into one summary row carrying fixed
    ''' attached-invoice wording in both languages and the summed boxes and weight.
    ''' </summary>
    Private Sub CmdImp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImp2.Click

        On Error Resume Next

        Dim i As Integer
        Dim X As Integer

        With DG
            For i = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next

            ' Both totals are reset before the loop, because the loop adds to whatever the boxes
            ' hold.
            KgAll.Text = 0
            NumTard.Text = 0
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", GSQLConnection)
                Adapt.Fill(DS, "Ship_B")
                ' Adds row 0 for the summary line before the Ship_B rows are summed.
                .RowCount = .RowCount + 1
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", AccessConnection)
                AAdapt.Fill(DS, "Ship_B")
                .RowCount = .RowCount + 1
            End If
            ' Example: Ship_B lines of 3 boxes/10.5 kg and 2 boxes/4.25 kg put 5 and 14.75 in row
            ' 0.
            For X = 0 To DS.Tables("Ship_B").Rows.Count - 1
                KgAll.Text = Val(KgAll.Text) + Val(DS.Tables("Ship_B").Rows(X)("KgAll").ToString)
                NumTard.Text = Val(NumTard.Text) + Val(DS.Tables("Ship_B").Rows(X)("NumTrd").ToString)
            Next
            If Is_Eng = True Then
                .Item(0, 0).Value = "As The Invoice Attached With"
                .Item(4, 0).Value = "حسب محتويات الفاتورة المرفقة"
            Else
                .Item(0, 0).Value = "حسب محتويات الفاتورة المرفقة"
                .Item(4, 0).Value = "As The Invoice Attached With"
            End If
            ' The cell weight is rounded to Users_Digits, while the KgAll box keeps the unrounded
            ' sum.
            .Item(1, 0).Value = NumTard.Text
            .Item(2, 0).Value = Math.Round(Val(KgAll.Text), Users_Digits)
            .RowCount = .RowCount + 50
            DS.Clear()
        End With
    End Sub
    ''' <summary>
    ''' When saving is allowed and Users_Check(3) passes, asks whether to save first: Cancel stays,
    ''' Yes saves and closes only if the save succeeded, No closes without saving.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Dim i As Integer
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            i = MsgBox("هل تريد حفظ الفاتورة قبل الإغلاق ؟", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, STitle)
            If i = MsgBoxResult.Cancel Then Exit Sub

            ' Ok is set True before the save so that only SS_Save's error handler can stop the
            ' close.
            Ok = True
            Me.Cursor = Cursors.WaitCursor
            If i = MsgBoxResult.Yes Then Call S_Save()
            Me.Cursor = Cursors.Default
            If Ok = True Then Me.Close()
        Else
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' F10 presses Save, F11 repeats the last search and F12 presses Exit, each simulated through
    ''' focus and an Enter keystroke.
    ''' </summary>
    Private Sub FrmBM3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim i As Integer
        Dim J As Integer

        If e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F11 And SFind <> "" Then
            i = (DG.CurrentCell.ColumnIndex) + 1

            For J = DG.CurrentRow.Index To DG.RowCount - 1          ' one row
                For i = i To DG.ColumnCount - 1         'cell by cell
                    If DG.Columns.Item(i).Visible = False Then
                        Continue For
                    End If
                    Ok = CBool(InStr(CStr(DG.Rows.Item(J).Cells(i).FormattedValue), SFind))
                    If Ok = True Then
                        DG.CurrentCell = DG.Rows.Item(J).Cells(i)
                        DG.Rows.Item(J).Cells(i).Selected = True
                        DG.Focus()
                        Exit Sub
                    End If
                Next
                i = 0
            Next
        ElseIf e.KeyCode = Keys.F12 Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub
    ''' <summary>
    ''' NumRec must be set before Fill_Card, since all its queries filter on it. Auto_Size runs last
    ''' so that it measures the sizes after loading.
    ''' </summary>
    Private Sub FrmBM3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumRec = T_NumRec
        SFind = ""


        ' Read_Text runs on Txt09 before Fill_Card, which then overwrites Txt09 if a header row
        ' exists.
        Read_Text(Txt09, "Ship_A", "Txt09")
        Call Fill_Card()
        Auto_Size()
    End Sub
    ''' <summary>
    ''' Txt05 is kept as Txt03 minus Txt04, e.g. 1500 - 200 = 1300. Setting it raises
    ''' Txt05_TextChanged, which updates the wording.
    ''' </summary>
    Private Sub Txt03_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt03.TextChanged, Txt04.TextChanged
        Txt05.Text = Val(Txt03.Text) - Val(Txt04.Text)
    End Sub

    ''' <summary>
    ''' Writes Txt05's value in Arabic words with a fixed currency suffix into STxt05; zero or
    ''' non-numeric text clears it instead.
    ''' </summary>
    Private Sub Txt05_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt05.TextChanged
        If Val(Txt05.Text) = 0 Then
            STxt05.Text = ""
            Exit Sub
        End If

        STxt05.Text = NumberToArWord(Txt05.Text, True) & " جنيه مصري"
    End Sub

    ''' <summary>
    ''' Enter moves to the next control by sending Tab.
    ''' </summary>
    Private Sub Txt01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt01.KeyDown, Txt02.KeyDown, Txt05.KeyDown, Txt09.KeyDown, Txt03.KeyDown, Txt04.KeyDown, Txt06.KeyDown, Txt07.KeyDown, STxt05.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Keys inside the edit overlay: Enter commits and moves on, Escape discards, and Up/Down
    ''' commit and then move DG's selection.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next

        Select Case e.KeyCode
            Case Keys.Enter
                ' The commit goes to LastCol/LastRow, the cell that was active when the overlay
                ' opened.
                Call PSetCellValue(LastCol, LastRow)
                DG.Focus()
                ' After columns 0 to 2 the selection moves to the next visible column in the same
                ' row; after column 3 it moves to column 0 of the next row, unless this is the
                ' last row.
                If LastCol < 3 Then
                    i = DG.CurrentCell.ColumnIndex
                    While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                    End If
                ElseIf Not DG.CurrentRow.Index + 1 = DG.RowCount Then

                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                End If
            ' Escape hides the overlay without writing, but still releases the lock so that DG
            ' clicks no longer commit.
            Case Keys.Escape
                bDoNotEdit = False
                Text1.Visible = False
                DG.Focus()
            ' The arrow key is sent again after focus returns to DG, so DG moves its own
            ' selection.
            Case Keys.Up
                Call PSetCellValue(LastCol, LastRow)
                DG.Focus()
                SendKeys.Send("{Up}")
            Case Keys.Down
                Call PSetCellValue(LastCol, LastRow)
                DG.Focus()
                SendKeys.Send("{Down}")
        End Select
    End Sub

    ''' <summary>
    ''' Function-key shortcuts on DG, all ignored when the grid has no rows.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next

        If DG.RowCount > 0 Then
            ' F2 passes Chr(0), the sentinel pEditGrid uses to keep the cell's current text.
            If e.KeyCode = Keys.F2 Then
                Call pEditGrid(Chr(0), DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
            ElseIf e.KeyCode = Keys.F3 And DG.CurrentCell.RowIndex > 0 Then
                DG.Item(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index).Value = DG.Item(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index - 1).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 0 Then
                Call Activation_FrmOL3(DG.Item(1, DG.CurrentRow.Index).Value, 0)
            ElseIf e.KeyCode = Keys.F5 Then
                CardG_Desc = DG.Item(0, DG.CurrentRow.Index).Value
                CardG_Tard = Val(DG.Item(1, DG.CurrentRow.Index).Value)
                CardG_Kg1 = Val(DG.Item(2, DG.CurrentRow.Index).Value)
                CardG_Note = DG.Item(3, DG.CurrentRow.Index).Value
                CardG_Name = DG.Item(4, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F6 Then
                CardG_Desc = DG.Item(0, DG.CurrentRow.Index).Value
                CardG_Tard = Val(DG.Item(1, DG.CurrentRow.Index).Value)
                CardG_Kg1 = Val(DG.Item(2, DG.CurrentRow.Index).Value)
                CardG_Note = DG.Item(3, DG.CurrentRow.Index).Value
                CardG_Name = DG.Item(4, DG.CurrentRow.Index).Value
                DG.Item(0, DG.CurrentRow.Index).Value = ""
                DG.Item(1, DG.CurrentRow.Index).Value = ""
                DG.Item(2, DG.CurrentRow.Index).Value = ""
                DG.Item(3, DG.CurrentRow.Index).Value = ""
                DG.Item(4, DG.CurrentRow.Index).Value = ""
                SumNumbers()
            ElseIf e.KeyCode = Keys.F7 Then
                DG.Item(0, DG.CurrentRow.Index).Value = CardG_Desc
                DG.Item(1, DG.CurrentRow.Index).Value = CardG_Tard
                DG.Item(2, DG.CurrentRow.Index).Value = CardG_Kg1
                DG.Item(3, DG.CurrentRow.Index).Value = CardG_Note
                DG.Item(4, DG.CurrentRow.Index).Value = CardG_Name
                SumNumbers()
            ElseIf e.KeyCode = Keys.F8 Then
                DG.Rows.RemoveAt(DG.CurrentRow.Index)
                SumNumbers()
            ElseIf e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If DG.CurrentCell.ColumnIndex < 3 Then
                    i = DG.CurrentCell.ColumnIndex
                    While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                    End If
                ElseIf Not DG.CurrentRow.Index + 1 = DG.RowCount Then

                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                End If
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking in the description column opens the item picker, like F4.
    ''' </summary>
    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If DG.CurrentCell.ColumnIndex = 0 Then
            Call Activation_FrmOL3(DG.Item(1, DG.CurrentRow.Index).Value, 0)
        End If
    End Sub


    ''' <summary>
    ''' A click while an overlay edit is pending first commits it to the remembered cell, not to the
    ''' clicked one.
    ''' </summary>
    Private Sub DG_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        If bDoNotEdit Then Call PSetCellValue(LastCol, LastRow)
    End Sub

    ''' <summary>
    ''' Every character typed in DG starts an overlay edit; pEditGrid itself filters out Enter and
    ''' Escape.
    ''' </summary>
    Private Sub DG_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        Call pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub

    ''' <summary>
    ''' Runs for each cell DG formats and sets DG-wide pink rows with white alternating rows each
    ''' time.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Pink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Apostrophes are blocked in every text input, the overlay included.
    ''' </summary>
    Private Sub Txt01_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt01.KeyPress, Txt02.KeyPress, Txt05.KeyPress, Txt09.KeyPress, Txt03.KeyPress, Txt04.KeyPress, Note4.KeyPress, Txt06.KeyPress, Txt07.KeyPress, STxt05.KeyPress, Text1.KeyPress
        If e.KeyChar = "'" Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Accepts only backspace (8), minus (45) and the digits 0 to 9 (48 to 57).
    ''' </summary>
    Private Sub NumTard_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumTard.KeyPress
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as NumTard, plus the decimal point (46) for fractional weights.
    ''' </summary>
    Private Sub KgAll_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KgAll.KeyPress
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

End Class
