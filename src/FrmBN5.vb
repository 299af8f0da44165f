''' <summary>
''' A form that edits one record identified by NumRec: header fields come from Items1, and two grids
''' come from Items2 (DG1) and Items3 (DG2), using the SQL Server adapter when DatabaseType is True
''' and the OleDb adapter otherwise. Fill_Card loads the header and then calls Ref once per grid.
''' Saving deletes the record's existing Items2 and Items3 rows and inserts each non-empty grid row
''' again, renumbering Num from 1. Grid cells are never edited in place: a keypress, F2, F4 or a
''' double-click places a floating TextBox (Text1, Text2 or City) over the current cell and stores
''' its position in LastCol and LastRow. Enter, an arrow key or a click then writes the value back
''' through PSetCellValue, while bDoNotEdit marks an open overlay. The one DataSet DS is shared by
''' every read and is cleared after each one.
''' </summary>
Public Class FrmBN5
    ''' <summary>
    ''' Result of the latest save attempt. S_Save sets it True before SS_Save, and it becomes False
    ''' when Desc is empty or when SS_Save reaches its error handler. CmdNew and CmdExit read it to
    ''' decide whether to continue.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' Shared by every query in the form. Fill appends rows to an existing table of the same name,
    ''' so each reader calls DS.Clear afterwards; otherwise the next load would add to the previous
    ''' rows.
    ''' </summary>
    Dim DS As New DataSet()
    ''' <summary>
    ''' Key of the record being edited. 0 means the record has not been saved yet, and the first
    ''' save replaces it with the value returned by Add_Rec_Empty.
    ''' </summary>
    Dim NumRec As Integer
    ''' <summary>
    ''' Column scan index used by the Enter handlers. Ref declares its own i and j, which hide these
    ''' fields.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Running Num counter in SS_Save, restarted at 1 for each grid.
    ''' </summary>
    Dim j As Integer
    ''' <summary>
    ''' Replaced by a new adapter on every SQL Server query. AAdapt plays the same role on the OleDb
    ''' side.
    ''' </summary>
    Dim Adapt As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' The cell an overlay was opened for, recorded by Activation_Item. PSetCellValue writes to
    ''' this cell rather than to the current cell, because a click may already have moved the
    ''' current cell before the commit runs.
    ''' </summary>
    Dim LastCol As Integer
    Dim LastRow As Integer
    ''' <summary>
    ''' True while an overlay editor is open. Activation_Item sets it; PSetCellValue and the Escape
    ''' handlers clear it. The CellClick handlers commit a pending edit only while it is set.
    ''' </summary>
    Dim bDoNotEdit As Boolean = False
    ''' <summary>
    ''' True only while a grid's F2 key is being handled, since F2 and a typed q share one code.
    ''' </summary>
    Dim bF2Key As Boolean = False
    Dim AAdapt As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Sets fixed column widths and lets DG1 column 2 or DG2 column 0 take the remaining width. If
    ''' a column index does not exist, the error is skipped and the following lines still run.
    ''' </summary>
    Private Sub DG_Size(ByVal Index As Byte)
        On Error Resume Next
        If Index = 1 Then
            With DG1
                .Columns(0).Width = 80
                .Columns(1).Width = 60
                .Columns(3).Width = 200
                .Columns(4).Width = 60
                .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
        ElseIf Index = 2 Then
            With DG2
                .Columns(1).Width = 60
                .Columns(2).Width = 55
                .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds one grid from the database for NumRec: it empties the grid, fills DS, copies each
    ''' row into the cells and then adds blank rows for new entry.
    ''' </summary>
    Private Sub Ref(ByVal Index As Byte)
        On Error Resume Next
        Dim i As Integer
        Dim z As Integer
        Dim j As Integer
        Dim C As Integer
        If Index = 1 Then
            With DG1
                ' Removing index 0 RowCount times empties the grid, because each removal shifts
                ' the remaining rows up. The upper bound is evaluated once, before the loop
                ' starts.
                For i = 0 To .RowCount - 1
                    .Rows.RemoveAt(0)
                Next
                If DatabaseType Then
                    ' Rows are ordered by Num, which SS_Save writes as 1, 2, 3 in grid order, so a
                    ' reload shows the lines in their saved order.
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Items2] Where [Number] = " & NumRec &
                           " Order By [Num]", GSQLConnection)
                    Adapt.Fill(DS, "Items2")
                    DG_Size(1)
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items2] Where [Number] = " & NumRec &
                           " Order By [Num]", AccessConnection)
                    AAdapt.Fill(DS, "Items2")
                    DG_Size(1)
                End If
                ' Each pass grows RowCount by one and then fills that row. The columns are 0 Code,
                ' 1 Type, 2 Item, 3 ItemE and 4 Price, the same order SS_Save reads back.
                For z = 0 To DS.Tables("Items2").Rows.Count - 1
                    .RowCount += 1
                    .Item(0, z).Value = DS.Tables("Items2").Rows(z).Item("Code").ToString()
                    .Item(1, z).Value = DS.Tables("Items2").Rows(z).Item("Type").ToString()
                    .Item(2, z).Value = DS.Tables("Items2").Rows(z).Item("Item").ToString()
                    .Item(3, z).Value = DS.Tables("Items2").Rows(z).Item("ItemE").ToString()
                    .Item(4, z).Value = DS.Tables("Items2").Rows(z).Item("Price").ToString()
                    Application.DoEvents()
                Next
                ' Adds 50 spare rows for typing. SS_Save skips any row whose column 2 is empty, so
                ' for example 3 stored lines give 53 rows, but only 3 are saved.
                .RowCount += 50
                ' Empties the Items2 table so the next Fill of "Items2" does not append to these
                ' rows.
                DS.Clear()
            End With
        ElseIf Index = 2 Then
            With DG2
                For j = 0 To .RowCount - 1
                    .Rows.RemoveAt(0)
                Next
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Items3] Where [Number] = " & NumRec &
                           " Order By [Num]", GSQLConnection)
                    Adapt.Fill(DS, "Items3")
                    DG_Size(2)
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items3] Where [Number] = " & NumRec &
                           " Order By [Num]", AccessConnection)
                    AAdapt.Fill(DS, "Items3")
                    DG_Size(2)
                End If
                ' DG2 columns are 0 City, 1 Price and 2 Type. The 20 spare rows that follow are
                ' skipped on save while column 0 is empty.
                For C = 0 To DS.Tables("Items3").Rows.Count - 1
                    .RowCount += 1
                    .Item(0, C).Value = DS.Tables("Items3").Rows(C).Item("City").ToString()
                    .Item(1, C).Value = DS.Tables("Items3").Rows(C).Item("Price").ToString()
                    .Item(2, C).Value = DS.Tables("Items3").Rows(C).Item("Type").ToString()
                    Application.DoEvents()
                Next
                .RowCount += 20
                DS.Clear()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Writes overlay text into a cell. For DG1 the text is written as it is. For DG2, only a
    ''' non-empty value in column 0 is handled: it is looked up in ACC_W and written only if a match
    ''' exists, so an unknown city leaves the cell's previous value. Other DG2 columns are not
    ''' written here.
    ''' </summary>
    Private Sub Check_Wafa(ByVal Index As Byte, ByVal TextValue As String, ByVal Col As Integer,
                           ByVal Row As Integer)
        On Error Resume Next
        If Index = 1 Then
            DG1.Item(Col, Row).Value = TextValue
        ElseIf Index = 2 Then
            With DG2
                If Col = 0 And TextValue <> "" Then
                    If DatabaseType Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
                        Adapt.SelectCommand.Parameters.AddWithValue("@City", TextValue)
                        Adapt.Fill(DS, "ACC_W")
                    Else
                        ' OleDb binds parameters by position at each ?, so the name passed to
                        ' AddWithValue only serves as a label.
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
                        AAdapt.SelectCommand.Parameters.AddWithValue("@City", TextValue)
                        AAdapt.Fill(DS, "ACC_W")
                    End If
                    ' The stored City value is written, not the typed text, so the cell always
                    ' holds a value that exists in ACC_W.
                    If DS.Tables("ACC_W").Rows.Count > 0 Then .Item(0, Row).Value = DS.Tables("ACC_W").Rows(0).Item("City").ToString()
                    DS.Clear()
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Commits whichever overlay is visible into cell (Col, Row), hides it and clears bDoNotEdit.
    ''' If no overlay is visible, only the flag is cleared.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Index As Byte, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        If Index = 1 Then
            With DG1
                If Text1.Visible = True Then
                    If Col = 4 Then
                        ' The price column is stored as a number through Val, so "12abc" becomes
                        ' 12 and an empty box becomes 0.
                        .Item(Col, Row).Value = Val(Text1.Text)
                    Else
                        Check_Wafa(1, Text1.Text, Col, Row)
                    End If
                    Text1.Visible = False
                End If
                bDoNotEdit = False
            End With
        ElseIf Index = 2 Then
            With DG2
                ' Text2 is checked before City. The City text only reaches the cell through the
                ' ACC_W lookup in Check_Wafa.
                If Text2.Visible = True Then
                    If Col = 1 Then
                        .Item(Col, Row).Value = Val(Text2.Text)
                    Else
                        .Item(Col, Row).Value = Text2.Text
                    End If
                    Text2.Visible = False
                Else
                    If City.Visible = True Then
                        Check_Wafa(2, City.Text, Col, Row)
                        City.Visible = False
                    End If
                End If
                bDoNotEdit = False
            End With
        End If
    End Sub
    ''' <summary>
    ''' Index picks the grid and A picks the editor: DG1 with A=2 uses Text1, DG2 with A=1 uses
    ''' City, and DG2 with A=2 uses Text2. LastRow and LastCol are always recorded first, whatever
    ''' the value of A.
    ''' </summary>
    Private Sub Activation_Item(ByVal Index As Byte, ByVal A As Byte)
        On Error Resume Next
        bDoNotEdit = True
        If Index = 1 Then
            LastRow = DG1.CurrentCell.RowIndex
            LastCol = DG1.CurrentCell.ColumnIndex
            If A = 2 Then
                Dim Rect As Rectangle
                With DG1.CurrentCell
                    Rect = DG1.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, True)
                End With
                ' Length limits per column: 15 characters for columns 0 and 1, 12 for price column
                ' 4, and 255 for the rest.
                If LastCol = 0 Or LastCol = 1 Then
                    Text1.MaxLength = 15
                ElseIf LastCol = 4 Then
                    Text1.MaxLength = 12
                Else
                    Text1.MaxLength = 255
                End If
                Text1.Size = DG1.CurrentCell.Size
                ' Mirrors the cell's horizontal offset across the grid width. For example, with a
                ' grid 500 wide and a cell at Left 100 and Width 80, the overlay lands 320 pixels
                ' from the grid's left edge.
                Text1.Left = DG1.Width - Rect.Width - Rect.Left + DG1.Left
                Text1.Top = Rect.Top + DG1.Top
                Text1.BackColor = DG1.CurrentCell.Style.BackColor()
                Text1.ForeColor = DG1.CurrentCell.Style.ForeColor()
                Text1.Visible = True
                Text1.Focus()
            End If
        ElseIf Index = 2 Then
            LastRow = DG2.CurrentCell.RowIndex
            LastCol = DG2.CurrentCell.ColumnIndex
            If A = 1 Then
                Dim Rect As Rectangle
                With DG2.CurrentCell
                    Rect = DG2.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, True)
                End With
                ' MaxLength is set only for column 0. Any other column keeps whatever limit City
                ' already had.
                If LastCol = 0 Then City.MaxLength = 50
                City.Size = DG2.CurrentCell.Size
                City.Left = DG2.Width - Rect.Width - Rect.Left + DG2.Left
                City.Top = Rect.Top + DG2.Top
                City.BackColor = DG2.CurrentCell.Style.BackColor()
                City.ForeColor = DG2.CurrentCell.Style.ForeColor()
                City.Visible = True
                City.Focus()
            ElseIf A = 2 Then
                Dim Rect As Rectangle
                With DG2.CurrentCell
                    Rect = DG2.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, True)
                End With
                ' Price allows 5 characters and Type allows 10. Column 0 keeps the previous limit,
                ' but column 0 uses City rather than Text2.
                If LastCol = 1 Then
                    Text2.MaxLength = 5
                ElseIf LastCol = 2 Then
                    Text2.MaxLength = 10
                End If
                Text2.Size = DG2.CurrentCell.Size
                Text2.Left = DG2.Width - Rect.Width - Rect.Left + DG2.Left
                Text2.Top = Rect.Top + DG2.Top
                Text2.BackColor = DG2.CurrentCell.Style.BackColor()
                Text2.ForeColor = DG2.CurrentCell.Style.ForeColor()
                Text2.Visible = True
                Text2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens an overlay from a grid key. The F2 path loads the cell's current text and moves the
    ''' caret to the end. A typed character opens an empty overlay and resends that key so it lands
    ''' in the box. Enter (13) and Escape (27) are ignored here.
    ''' </summary>
    Private Sub pEditGrid(ByVal Index As Byte, ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        If Index = 1 Then
            If Asc(KeyCode) <> Keys.Enter And Asc(KeyCode) <> Keys.Escape Then
                If bF2Key Then
                    Activation_Item(1, 2)
                    Text1.Text = DG1.Item(Col, Row).Value
                    SendKeys.Send("{End}")
                Else
                    Activation_Item(1, 2)
                    Text1.Text = ""
                    ' Focus has just moved to Text1, so the resent key is typed into the overlay
                    ' rather than into the grid.
                    SendKeys.Send(SendKeyText(KeyCode))
                    SendKeys.Send("{End}")
                End If
            End If
        ElseIf Index = 2 Then
            If Asc(KeyCode) <> Keys.Enter And Asc(KeyCode) <> Keys.Escape Then
                If bF2Key Then
                    If Col = 0 Then
                        Read_Text(City, "ACC_W", "City")
                        Activation_Item(2, 1)
                        City.Text = DG2.Item(Col, Row).Value
                    Else
                        Activation_Item(2, 2)
                        Text2.Text = DG2.Item(Col, Row).Value
                    End If
                    SendKeys.Send("{End}")
                Else
                    ' For DG2 column 0 the City editor is used, and Read_Text is called before it
                    ' is shown. The typed path here sends no {End}.
                    If Col = 0 Then
                        Read_Text(City, "ACC_W", "City")
                        Activation_Item(2, 1)
                        City.Text = ""
                        SendKeys.Send(SendKeyText(KeyCode))
                    Else
                        Activation_Item(2, 2)
                        Text2.Text = ""
                        SendKeys.Send(SendKeyText(KeyCode))
                        SendKeys.Send("{End}")
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the header fields, loads the Items1 row for NumRec and sets one of two captions
    ''' depending on whether a row was found. It then refreshes button state and reloads both grids.
    ''' When no row is found, the fields stay blank and Price stays 0.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next
        SCode.Text = ""
        Price.Text = 0
        Desc.Text = ""
        DescE.Text = ""
        If DatabaseType Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Items1] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Items1")
            Adapt.Dispose()
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items1] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Items1")
            AAdapt.Dispose()
        End If
        If DS.Tables("Items1").Rows.Count > 0 Then
            SCode.Text = DS.Tables("Items1").Rows(0).Item("Code").ToString()
            Price.Text = DS.Tables("Items1").Rows(0).Item("Price").ToString()
            Desc.Text = DS.Tables("Items1").Rows(0).Item("Desc").ToString()
            DescE.Text = DS.Tables("Items1").Rows(0).Item("DescE").ToString()
            Text = "بطاقة الأصناف التجارية ..."
        Else
            Text = "بطاقة الأصناف التجارية - جديدة"
        End If
        ' DS is cleared before Ref so the Items1 rows are gone before the grid tables are filled.
        DS.Clear()
        Majed()
        Ref(1)
        Ref(2)
    End Sub
    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a '...' SQL literal; for example, it's
    ''' becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal Value As Object) As String
        Return Replace(CStr(Value) & "", "'", "''")
    End Function
    ''' <summary>
    ''' Writes the whole card. It deletes the record's old Items2 and Items3 rows, creates the
    ''' Items1 row if NumRec is 0, updates the header, inserts the grid rows again with dense Num
    ''' values, and finally reloads the grids from the database.
    ''' </summary>
    Private Sub SS_Save()
        On Error Resume Next
        Cursor = Cursors.WaitCursor
        j = 1
        Open_Net()
        If NumRec > 0 Then
            ' The deletes run before the error handler switches to SaveError, so a failure at this
            ' step is passed over and the save continues.
            Data_Delete("Items2", " Where [Number] = " & NumRec)
            Data_Delete("Items3", " Where [Number] = " & NumRec)
        End If
        On Error GoTo SaveError
        ' A new record gets its key here. Everything after this line uses that key.
        If NumRec = 0 Then NumRec = Add_Rec_Empty(3, "Items1")
        Dim x As Integer
        Dim y As Integer
        ' The text fields are quoted through SqlText. Price goes through Val and is written
        ' unquoted, so an empty Price is saved as 0.
        Data_UpDate("Items1", "[Code] = '" & SqlText(SCode.Text) & "', [Desc] = '" & SqlText(Desc.Text) & "', [DescE] = '" &
                    SqlText(DescE.Text) & "', [Price] = " & Val(Price.Text), " Where [Number] = " & NumRec)
        With DG1
            For x = 0 To .RowCount - 1
                ' Only rows with a non-empty Item (column 2) are saved, and the spare rows are
                ' unset, so they are skipped. Num counts only saved rows: if rows 0 and 3 are
                ' filled, they get Num 1 and 2.
                If .Item(2, x).Value <> "" Then
                    Data_Insert("Items2", "[Number], [Num], [Code], [Item], [ItemE], [Price], [Type]",
                                NumRec & ", " & j & ", '" & SqlText(.Item(0, x).Value) & "', '" & SqlText(.Item(2, x).Value) & "', '" &
                                SqlText(.Item(3, x).Value) & "', " & Val(.Item(4, x).Value) & ", '" & SqlText(.Item(1, x).Value) & "'")
                    j = j + 1
                End If
            Next
        End With
        ' j is still 1 when no grid row was inserted. In that case one Items2 line is built from
        ' the header's Desc, DescE and Price, with empty Code and Type, so the record always has
        ' at least one Items2 line.
        If j = 1 Then
            Data_Insert("Items2", "[Number], [Num], [Code], [Item], [ItemE], [Price], [Type]", NumRec & ", " & j & ", " &
                        "'', '" & SqlText(Desc.Text) & "', '" & SqlText(DescE.Text) & "', " & Val(Price.Text) & ", ''")
        End If
        With DG2
            ' Items3 numbering restarts at 1, and a DG2 row is saved only when its City in column
            ' 0 is non-empty.
            j = 1
            For y = 0 To .RowCount - 1
                If .Item(0, y).Value <> "" Then
                    Data_Insert("Items3", "[Number], [Num], [City], [Price], [Type]", NumRec & ", " & j & ", '" &
                                SqlText(.Item(0, y).Value) & "', " & Val(.Item(1, y).Value) & ", '" & SqlText(.Item(2, y).Value) & "'")
                    j = j + 1
                End If
            Next
        End With
        On Error Resume Next
        Close_Net()
        ' Reloading shows the renumbered lines and drops the spare rows the user filled or left
        ' blank. This step is not reached when the error path is taken.
        Ref(1)
        Ref(2)
        Cursor = Cursors.Default
        Exit Sub
SaveError:
        ' Setting Ok to False tells S_Save, CmdNew and CmdExit that the save did not complete.
        Ok = False
        Cursor = Cursors.Default
        MsgBox(Err.Description, 0 + vbExclamation, STitle)
        Close_Net()
    End Sub
    ''' <summary>
    ''' Refuses to save without Desc; in that case it shows a message, moves focus to Desc and sets
    ''' Ok to False. Otherwise it sets Ok to True before SS_Save, so that only a failure inside can
    ''' turn it off, and it sets Is_Save(8) on success.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        If Desc.Text = "" Then
            MsgBox("لا تستطيع الحفظ دون إدخال نوع البضاعة", 0 + vbExclamation, STitle)
            Desc.Focus()
            Ok = False
        Else
            Ok = True
            SS_Save()
            If Ok Then Is_Save(8) = True
            SCode.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Called from Fill_Card, so the Save and New buttons are refreshed on every load and every new
    ''' card. CmdNew sets New_Edit(8) before calling Fill_Card, and this line reads it back.
    ''' </summary>
    Private Sub Majed()
        CmdSave.Enabled = New_Edit(8)
        CmdNew.Enabled = Users_CheckL(73)
    End Sub
    ''' <summary>
    ''' Offers to save first only when Save is enabled and Users_Check(0) passes. MsgBox style 3+32
    ''' is Yes/No/Cancel with a question icon. The result 2 (Cancel) aborts; 6 (Yes) saves, and a
    ''' failed save leaves Ok False so the card is not reset; 7 (No) continues without saving.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNew.Click
        Ok = True
        If CmdSave.Enabled = True And Users_Check(0) Then
            Dim f As New Integer
            f = MsgBox("هل تريد الحفظ قبل إنشاء بطاقة جديدة ؟", 3 + 32, STitle)
            If f = 2 Then Exit Sub
            Cursor = Cursors.WaitCursor
            If f = 6 Then S_Save()
        End If
        If Ok Then
            ' NumRec 0 makes Fill_Card find no Items1 row and show an empty card, and the next
            ' save creates a new record.
            New_Edit(8) = True
            NumRec = 0
            Fill_Card()
            SCode.Focus()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        ' Same prompt as CmdNew, gated by Users_Check(3). The form closes only if the user did not
        ' cancel and any chosen save succeeded.
        If CmdSave.Enabled = True And Users_Check(3) Then
            Dim f As New Integer
            f = MsgBox("هل تريد الحفظ قبل الإغلاق ؟", 3 + 32, STitle)
            If f = 2 Then Exit Sub
            Ok = True
            Cursor = Cursors.WaitCursor
            If f = 6 Then S_Save()
            Cursor = Cursors.Default
            If Ok Then Close()
        Else
            Close()
        End If
    End Sub
    ''' <summary>
    ''' F9, F10 and F12 focus the New, Save or Exit button and send Enter, which raises that
    ''' button's click. F9 and F10 work only while their button is enabled.
    ''' </summary>
    Private Sub FrmBN5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F9 And CmdNew.Enabled = True Then
            CmdNew.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F12 Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub
    Private Sub FrmBN5_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The record to open comes from T_NumRec. The value 0 opens an empty card.
        NumRec = T_NumRec
        Fill_Card()
    End Sub
    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SCode.KeyDown, Desc.KeyDown,
                              DescE.KeyDown, Price.KeyDown
        ' Enter moves to the next control in tab order.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Enter commits and moves right to the next visible column; from the last column, price
    ''' (column 4), it moves to column 0 of the next row. Escape hides Text1 without writing. Up and
    ''' Down commit and then pass the arrow to the grid.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                PSetCellValue(1, LastCol, LastRow)
                DG1.Focus()
                If LastCol < 4 Then
                    i = DG1.CurrentCell.ColumnIndex
                    ' Scans for the next visible column. If none is found, the current cell stays
                    ' where it is.
                    While i < DG1.ColumnCount - 1
                        i = i + 1
                        If DG1.Columns(i).Visible = True Then
                            DG1.CurrentCell = DG1.Rows(DG1.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                Else
                    ' On the last row there is no next row, so the selection stays put.
                    If DG1.CurrentRow.Index + 1 <> DG1.RowCount Then _
                        DG1.CurrentCell = DG1.Rows(DG1.CurrentRow.Index + 1).Cells(0)
                End If
            Case Keys.Escape
                bDoNotEdit = False
                Text1.Visible = False
                DG1.Focus()
            Case Keys.Up
                PSetCellValue(1, LastCol, LastRow)
                DG1.Focus()
                SendKeys.Send("{Up}")
            Case Keys.Down
                PSetCellValue(1, LastCol, LastRow)
                DG1.Focus()
                SendKeys.Send("{Down}")
        End Select
    End Sub
    ''' <summary>
    ''' Same key handling as Text1_KeyDown, but DG2's last column is 2, so the column wrap happens
    ''' at index 2.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                PSetCellValue(2, LastCol, LastRow)
                DG2.Focus()
                If LastCol < 2 Then
                    i = DG2.CurrentCell.ColumnIndex
                    While i < DG2.ColumnCount - 1
                        i = i + 1
                        If DG2.Columns(i).Visible = True Then
                            DG2.CurrentCell = DG2.Rows(DG2.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                Else
                    If DG2.CurrentRow.Index + 1 <> DG2.RowCount Then _
                        DG2.CurrentCell = DG2.Rows(DG2.CurrentRow.Index + 1).Cells(0)
                End If
            Case Keys.Escape
                bDoNotEdit = False
                Text2.Visible = False
                DG2.Focus()
            Case Keys.Up
                PSetCellValue(2, LastCol, LastRow)
                DG2.Focus()
                SendKeys.Send("{Up}")
            Case Keys.Down
                PSetCellValue(2, LastCol, LastRow)
                DG2.Focus()
                SendKeys.Send("{Down}")
        End Select
    End Sub
    ''' <summary>
    ''' Enter and Escape behave as in Text2_KeyDown. Up and Down are not intercepted, so they stay
    ''' inside City.
    ''' </summary>
    Private Sub City_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles City.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                PSetCellValue(2, LastCol, LastRow)
                DG2.Focus()
                If LastCol < 2 Then
                    i = DG2.CurrentCell.ColumnIndex
                    While i < DG2.ColumnCount - 1
                        i = i + 1
                        If DG2.Columns(i).Visible = True Then
                            DG2.CurrentCell = DG2.Rows(DG2.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                Else
                    If DG2.CurrentRow.Index + 1 <> DG2.RowCount Then _
                        DG2.CurrentCell = DG2.Rows(DG2.CurrentRow.Index + 1).Cells(0)
                End If
            Case Keys.Escape
                bDoNotEdit = False
                City.Visible = False
                DG2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Grid shortcuts for DG1. F2 edits the existing value; F3 copies the cell above (only below
    ''' the first row); F5 copies the row into the CardG_ variables; F6 copies the row and then
    ''' blanks it; F7 pastes it back; F8 removes the row. Enter moves the selection the same way the
    ''' overlays do.
    ''' </summary>
    Private Sub DG1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DG1.KeyDown
        On Error Resume Next
        If DG1.RowCount > 0 Then
            If e.KeyCode = Keys.F2 Then
                bF2Key = True
                ' Chr(Keys.F2) is the character q, so bF2Key stays True only around this call; a
                ' typed q arrives through KeyPress with bF2Key False.
                pEditGrid(1, Chr(e.KeyCode), DG1.CurrentCell.ColumnIndex, DG1.CurrentCell.RowIndex)
                bF2Key = False
            ElseIf e.KeyCode = Keys.F3 And DG1.CurrentCell.RowIndex > 0 Then
                DG1.Item(DG1.CurrentCell.ColumnIndex, DG1.CurrentRow.Index).Value =
                    DG1.Item(DG1.CurrentCell.ColumnIndex, DG1.CurrentRow.Index - 1).Value
            ElseIf e.KeyCode = Keys.F5 Then
                CardG_Lines = DG1.Item(0, DG1.CurrentRow.Index).Value
                CardG_Money = DG1.Item(1, DG1.CurrentRow.Index).Value
                CardG_Name = DG1.Item(2, DG1.CurrentRow.Index).Value
                CardG_Code = DG1.Item(3, DG1.CurrentRow.Index).Value
                ' Column 4 is stored as a number through Val, so pasting an empty price gives 0.
                CardG_Maden = Val(DG1.Item(4, DG1.CurrentRow.Index).Value)
            ElseIf e.KeyCode = Keys.F6 Then
                CardG_Lines = DG1.Item(0, DG1.CurrentRow.Index).Value
                CardG_Money = DG1.Item(1, DG1.CurrentRow.Index).Value
                CardG_Name = DG1.Item(2, DG1.CurrentRow.Index).Value
                CardG_Code = DG1.Item(3, DG1.CurrentRow.Index).Value
                CardG_Maden = Val(DG1.Item(4, DG1.CurrentRow.Index).Value)
                DG1.Item(0, DG1.CurrentRow.Index).Value = ""
                DG1.Item(1, DG1.CurrentRow.Index).Value = ""
                DG1.Item(2, DG1.CurrentRow.Index).Value = ""
                DG1.Item(3, DG1.CurrentRow.Index).Value = ""
                DG1.Item(4, DG1.CurrentRow.Index).Value = ""
            ElseIf e.KeyCode = Keys.F7 Then
                DG1.Item(0, DG1.CurrentRow.Index).Value = CardG_Lines
                DG1.Item(1, DG1.CurrentRow.Index).Value = CardG_Money
                DG1.Item(2, DG1.CurrentRow.Index).Value = CardG_Name
                DG1.Item(3, DG1.CurrentRow.Index).Value = CardG_Code
                DG1.Item(4, DG1.CurrentRow.Index).Value = CardG_Maden
            ElseIf e.KeyCode = Keys.F8 Then
                ' The removed row is gone only on screen until the next save, which rewrites the
                ' lines from the grid.
                DG1.Rows.RemoveAt(DG1.CurrentRow.Index)
            ElseIf e.KeyCode = Keys.Enter Then
                ' Suppressing the key stops the grid's own Enter handling, so only the movement
                ' below happens.
                e.SuppressKeyPress = True
                If DG1.CurrentCell.ColumnIndex < 4 Then
                    i = DG1.CurrentCell.ColumnIndex
                    While i < DG1.ColumnCount - 1
                        i = i + 1
                        If DG1.Columns(i).Visible = True Then
                            DG1.CurrentCell = DG1.Rows(DG1.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                Else
                    If DG1.CurrentRow.Index + 1 <> DG1.RowCount Then _
                        DG1.CurrentCell = DG1.Rows(DG1.CurrentRow.Index + 1).Cells(0)
                End If
                Application.DoEvents()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same shortcuts as DG1_KeyDown, plus F4 on column 0, which opens the City editor just as a
    ''' double-click does. DG2 uses its own CardG_ variables, so copying in one grid never
    ''' overwrites the other grid's copy.
    ''' </summary>
    Private Sub DG2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DG2.KeyDown
        On Error Resume Next
        If DG2.RowCount > 0 Then
            If e.KeyCode = Keys.F2 Then
                bF2Key = True
                pEditGrid(2, Chr(e.KeyCode), DG2.CurrentCell.ColumnIndex, DG2.CurrentCell.RowIndex)
                bF2Key = False
            ElseIf e.KeyCode = Keys.F3 And DG2.CurrentCell.RowIndex > 0 Then
                DG2.Item(DG2.CurrentCell.ColumnIndex, DG2.CurrentRow.Index).Value =
                    DG2.Item(DG2.CurrentCell.ColumnIndex, DG2.CurrentRow.Index - 1).Value
            ElseIf e.KeyCode = Keys.F4 And DG2.CurrentCell.ColumnIndex = 0 Then
                Read_Text(City, "ACC_W", "City")
                Activation_Item(2, 1)
                City.Text = DG2.Item(0, DG2.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F5 Then
                CardG_Note = DG2.Item(0, DG2.CurrentRow.Index).Value
                CardG_Daen = Val(DG2.Item(1, DG2.CurrentRow.Index).Value)
                CardG_RMoney = DG2.Item(2, DG2.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F6 Then
                CardG_Note = DG2.Item(0, DG2.CurrentRow.Index).Value
                CardG_Daen = Val(DG2.Item(1, DG2.CurrentRow.Index).Value)
                CardG_RMoney = DG2.Item(2, DG2.CurrentRow.Index).Value
                DG2.Item(0, DG2.CurrentRow.Index).Value = ""
                DG2.Item(1, DG2.CurrentRow.Index).Value = ""
                DG2.Item(2, DG2.CurrentRow.Index).Value = ""
            ElseIf e.KeyCode = Keys.F7 Then
                DG2.Item(0, DG2.CurrentRow.Index).Value = CardG_Note
                DG2.Item(1, DG2.CurrentRow.Index).Value = CardG_Daen
                DG2.Item(2, DG2.CurrentRow.Index).Value = CardG_RMoney
            ElseIf e.KeyCode = Keys.F8 Then
                DG2.Rows.RemoveAt(DG2.CurrentRow.Index)
            ElseIf e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If DG2.CurrentCell.ColumnIndex < 2 Then
                    i = DG2.CurrentCell.ColumnIndex
                    While i < DG2.ColumnCount - 1
                        i = i + 1
                        If DG2.Columns(i).Visible = True Then
                            DG2.CurrentCell = DG2.Rows(DG2.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                Else
                    If DG2.CurrentRow.Index + 1 <> DG2.RowCount Then _
                        DG2.CurrentCell = DG2.Rows(DG2.CurrentRow.Index + 1).Cells(0)
                End If
                Application.DoEvents()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A double-click on column 0 opens the City editor loaded with the cell's current value.
    ''' </summary>
    Private Sub DG2_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
        Handles DG2.CellDoubleClick
        If DG2.CurrentCell.ColumnIndex = 0 Then
            Read_Text(City, "ACC_W", "City")
            Activation_Item(2, 1)
            City.Text = DG2.Item(0, DG2.CurrentRow.Index).Value
        End If
    End Sub
    ''' <summary>
    ''' Clicking another cell while an overlay is open commits the overlay to the cell where editing
    ''' began.
    ''' </summary>
    Private Sub DG1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DG1.CellClick
        If bDoNotEdit = True Then PSetCellValue(1, LastCol, LastRow)
    End Sub
    Private Sub DG2_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DG2.CellClick
        If bDoNotEdit = True Then PSetCellValue(2, LastCol, LastRow)
    End Sub
    ''' <summary>
    ''' Every character typed on the grid goes to pEditGrid, which opens an overlay rather than
    ''' letting the grid edit the cell.
    ''' </summary>
    Private Sub DG1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DG1.KeyPress
        pEditGrid(1, e.KeyChar, DG1.CurrentCell.ColumnIndex, DG1.CurrentCell.RowIndex)
    End Sub
    Private Sub DG2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DG2.KeyPress
        pEditGrid(2, e.KeyChar, DG2.CurrentCell.ColumnIndex, DG2.CurrentCell.RowIndex)
    End Sub
    ''' <summary>
    ''' The same colors are assigned on every formatting call, giving cyan rows alternating with
    ''' white ones in both grids.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) _
        Handles DG1.CellFormatting, DG2.CellFormatting
        DG1.DefaultCellStyle.BackColor = Color.Cyan
        DG1.AlternatingRowsDefaultCellStyle.BackColor = Color.White
        DG2.DefaultCellStyle.BackColor = Color.Cyan
        DG2.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Drops the apostrophe key in the text inputs. SqlText still doubles any quote that reaches a
    ''' SQL literal by another route.
    ''' </summary>
    Private Sub SCode_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles SCode.KeyPress,
                               Desc.KeyPress, DescE.KeyPress, Text1.KeyPress, Text2.KeyPress, City.KeyPress
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Allows only Backspace (8), minus (45), period (46) and the digits 48 to 57. More than one
    ''' period can still be typed, and Val reads "1.2.3" as 1.2.
    ''' </summary>
    Private Sub Price_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Price.KeyPress
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or
           (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class
