' Shows and updates which stock stage the parcels of one shipment invoice belong to. The city
' picks a warehouse row whose five stage names fill Stock1 to Stock5, and the invoice list and the
' Stock combo (Stock3 or Stock4) then pick which Ship_E_F rows Ref loads into the grid. Values
' typed into the first two columns go through Check_Wafa, which appends matching parcels that are
' held elsewhere. S_Save writes the header fields and stamps every grid row with the current
' stock. Every query shares the one DataSet DS, so each table is cleared after use to stop the
' next Fill from adding to old rows.
Imports System.Data.OleDb
Imports System.Data.sqlClient
Public Class FrmEA4
    ''' <summary>
    ''' DS holds the tables "Ship_A", "Ship_E_F" and "ACC_W" in turn; Ok is set to True just before
    ''' Cmd_Exit closes the form.
    ''' </summary>
    Dim Ok As Boolean, DS As New DataSet
    ''' <summary>
    ''' Created in code and filled by Read_NumErs alongside NumErs and Text10_List, so the same
    ''' index in all three refers to the same invoice.
    ''' </summary>
    Dim NumInv As New ComboBox
    ''' <summary>
    ''' Stage dates read from the Ship_A header; S_Save fills an empty one with today's date the
    ''' first time the invoice is saved under Stock3 or Stock4.
    ''' </summary>
    Dim Stage3 As String, Stage4 As String
    Dim Text10_List As New ListBox
    ''' <summary>
    ''' Places the form 20 px from the corner and sizes it to fill the main window minus a 20 px
    ''' margin on each side.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub
    ''' <summary>
    ''' Xi first holds the old group box width and then the change in width. Right-hand controls
    ''' move by the full change and middle controls by half of it. For example, if the form grows by
    ''' 100 px, City moves 100 px and Txt02 moves 50 px.
    ''' </summary>
    Private Sub FrmEA4_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label2.Left = Label2.Left + Xi
        City.Left = City.Left + Xi
        Label6.Left = Label6.Left + Xi
        NumErs.Left = NumErs.Left + Xi
        Text10.Left = Text10.Left + Xi
        Label8.Left = Label8.Left + Xi
        Stock.Left = Stock.Left + Xi
        Label3.Left = Label3.Left + Xi / 2
        Txt02.Left = Txt02.Left + Xi / 2
        Label9.Left = Label9.Left + Xi / 2
        Txt12.Left = Txt12.Left + Xi / 2
        Label10.Left = Label10.Left + Xi / 2
        Txt13.Left = Txt13.Left + Xi / 2
        SubTotal.Width = SubTotal.Width + Xi
        ' The grid takes whatever height the tool strip, group box and totals strip leave, less a
        ' fixed 62 px.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        ' The two total labels each take a third of the totals strip width.
        TQty.Width = SubTotal.Width / 3
        KgAll.Width = SubTotal.Width / 3
    End Sub
    ''' <summary>
    ''' The action buttons can only be used once an invoice and a stock are chosen. Val turns an
    ''' empty or non-numeric invoice into 0, which disables them, and even then each button also
    ''' needs its own Users_CheckL permission.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        If Val(NumInv.Text) <> 0 And Stock.Text <> "" Then
            P02.Enabled = Users_CheckL(102)
            P07.Enabled = Users_CheckL(102)
            P10.Enabled = Users_CheckL(103)
            P12.Enabled = Users_CheckL(104)
            P09.Enabled = Users_CheckL(104)
        Else
            P02.Enabled = False
            P07.Enabled = False
            P10.Enabled = False
            P12.Enabled = False
            P09.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Sets fixed widths on columns 0–8, except column 3, which fills the rest of the row. Columns
    ''' 9–11 keep their designer widths.
    ''' </summary>
    Private Sub DG_Size()
        On Error Resume Next
        With DG
            .Columns(0).Width = 60
            .Columns(1).Width = 60
            .Columns(2).Width = 60
            .Columns(4).Width = 70
            .Columns(5).Width = 60
            .Columns(6).Width = 70
            .Columns(7).Width = 150
            .Columns(8).Width = 150

            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the screen for the chosen invoice and stock. It empties the grid, loads the header
    ''' from the first Ship_A row only, and then lists the Ship_E_F parcels held in the current
    ''' stock.
    ''' </summary>
    Private Sub Ref()
        On Error Resume Next
        With DG
            Dim I As Integer, K As Integer
            Me.Cursor = Cursors.WaitCursor
            ' Rows are always removed at index 0, so the loop runs once per original row no matter
            ' how the indices shift.
            For I = 0 To .RowCount - 1
                .Rows.RemoveAt(0)
            Next I

            If DatabaseType = True Then
                ' The invoice number is built into the query through Val, so text such as "12a"
                ' looks up 12 and empty text looks up 0.
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), GSQLConnection)
                Adapt.Fill(DS, "Ship_A")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), AccessConnection)
                AAdapt.Fill(DS, "Ship_A")
            End If
            If DS.Tables("Ship_A").Rows.Count > 0 Then
                Stage3 = DS.Tables("Ship_A").Rows(0).Item("Stage3").ToString
                Stage4 = DS.Tables("Ship_A").Rows(0).Item("Stage4").ToString
                Txt02.Text = DS.Tables("Ship_A").Rows(0).Item("Txt02").ToString
                Txt07.Text = DS.Tables("Ship_A").Rows(0).Item("Txt07").ToString
                Txt09.Text = DS.Tables("Ship_A").Rows(0).Item("Txt09").ToString
                Txt12.Text = DS.Tables("Ship_A").Rows(0).Item("Txt12").ToString
                Txt13.Text = DS.Tables("Ship_A").Rows(0).Item("Txt13").ToString
                Txt18.Text = DS.Tables("Ship_A").Rows(0).Item("Txt18").ToString
            Else
                Txt02.Text = ""
                Txt07.Text = ""
                Txt18.Text = ""

                Stage3 = ""
                Txt12.Text = ""
                Txt13.Text = ""
                Txt09.Text = ""
                Stage4 = ""
            End If
            DS.Tables("Ship_A").Clear()
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = @Stock Order By [FromTard], [NumP]", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock.Text)
                Adapt.Fill(DS, "Ship_E_F")
                DG_Size()
            Else
                ' OleDb matches "?" placeholders by position, not by name, so the order of
                ' AddWithValue calls must follow the order of the placeholders.
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = ? Order By [FromTard], [NumP]", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock.Text)
                AAdapt.Fill(DS, "Ship_E_F")
                DG_Size()
            End If
            ' Grid column map: 0 FrmTrd, 1 ToTrd, 2 NumTrd, 3 DescA, 4 SNum, 5 TypeA, 6 SKgOne, 7
            ' FNameA, 8 TNameA, 9 First, 10 Number, 11 NumP. S_Save and the F8 handler read
            ' columns 0, 10 and 11 back as record keys.
            For K = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                .RowCount += 1
                DG.Item(0, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("FrmTrd").ToString
                DG.Item(1, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("ToTrd").ToString
                DG.Item(2, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("NumTrd").ToString
                DG.Item(3, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("DescA").ToString
                DG.Item(4, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("SNum").ToString
                DG.Item(5, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("TypeA").ToString
                DG.Item(6, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("SKgOne").ToString
                DG.Item(7, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("FNameA").ToString
                DG.Item(8, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("TNameA").ToString
                DG.Item(9, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("First").ToString
                DG.Item(10, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("Number").ToString
                DG.Item(11, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("NumP").ToString
            Next K
            DS.Tables("Ship_E_F").Clear()
            ' Leaves one blank row at the end where the next parcel number can be typed.
            .RowCount += 1
            SumNumbers()
            S_Enabled()
            Me.Cursor = Cursors.Default
        End With
    End Sub
    ''' <summary>
    ''' Looks up a value typed into column 0 or 1 as a parcel number. It finds Ship_E_F rows of this
    ''' invoice whose FrmTrd..ToTrd range contains the number and whose stock is neither the current
    ''' one, Stock1 nor Stock5. Parcels already in the current stock are therefore rejected.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        Dim k As Integer
        With DG
            If Col < 2 And TextValue <> "" And Stock.Text <> "" Then
                If DatabaseType = True Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> @Stock And [Stock] <> @Stock1 And [Stock] <> @Stock5 And ([FrmTrd] <= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & ") Order By [NumP]", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock.Text)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Stock1", Stock1)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Stock5", Stock5)
                    Adapt.Fill(DS, "Ship_E_F")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> ? And [Stock] <> ? And [Stock] <> ? And ([FrmTrd] <= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & ") Order By [NumP]", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock.Text)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@Stock1", Stock1)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@Stock5", Stock5)
                    AAdapt.Fill(DS, "Ship_E_F")
                End If
                ' Each match overwrites grid row Row, then adds a row and moves down. For example,
                ' two matches entered at row 5 fill rows 5 and 6 and leave the cursor on row 7,
                ' column 0.
                If DS.Tables("Ship_E_F").Rows.Count > 0 Then
                    For k = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                        .Item(0, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("FrmTrd").ToString
                        .Item(1, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("ToTrd").ToString
                        .Item(2, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("NumTrd").ToString
                        .Item(3, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("DescA").ToString
                        .Item(4, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("SNum").ToString
                        .Item(5, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("TypeA").ToString
                        .Item(6, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("SKgOne").ToString
                        .Item(7, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("FNameA").ToString
                        .Item(8, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("TNameA").ToString
                        .Item(9, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("First").ToString
                        .Item(10, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("Number").ToString
                        .Item(11, Row).Value = DS.Tables("Ship_E_F").Rows(k).Item("NumP").ToString
                        .RowCount += 1
                        Row += 1
                        DG.CurrentCell = DG.Rows(Row).Cells(0)
                    Next k
                    SumNumbers()
                Else
                    ' The warning says the parcel is refused because it is not in the shipment or
                    ' belongs to another shipment. Nothing is written to the grid in that case.
                    MsgBox("هذا الطرد مرفوض ، إما غير موجود بالإرسالية ، أو أنه لإرسالية أخرى", MsgBoxStyle.Exclamation, STitle)
                End If
                ' Clears every table in DS, not only Ship_E_F.
                DS.Clear()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Commits the overlay editor: the lookup runs only while Text1 is visible, that is, while an
    ''' edit is open. The edit flag is released either way.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            If Text1.Visible = True Then
                Check_Wafa(Text1.Text, Col, Row)
                Text1.Visible = False
            End If

            bDoNotEdit = False
        End With
    End Sub
    ''' <summary>
    ''' Records the cell being edited in LastRow and LastCol for the later commit. When A is 2, it
    ''' lays the Text1 box over that cell.
    ''' </summary>
    Private Sub Activation_Item(ByVal A As Byte)
        On Error Resume Next
        bDoNotEdit = True
        LastRow = DG.CurrentCell.RowIndex
        LastCol = DG.CurrentCell.ColumnIndex
        If A = 2 Then
            Dim d As DataGridViewCell, r As Rectangle
            d = DG.CurrentCell
            r = DG.GetCellDisplayRectangle(d.ColumnIndex, d.RowIndex, True)
            Text1.Size = DG.CurrentCell.Size
            ' Mirrors the cell's horizontal position inside the grid. With a grid 800 px wide and
            ' a cell at left 100 that is 60 px wide, Text1 sits at 640 px from the grid's left
            ' edge.
            Text1.Left = DG.Width - r.Width - r.Left + DG.Left
            Text1.Top = r.Top + DG.Top
            Text1.BackColor = DG.CurrentCell.Style.BackColor
            Text1.ForeColor = DG.CurrentCell.Style.ForeColor
            Text1.Visible = True
            Text1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Set only while DG_KeyDown handles F2. It tells the real F2 key (code 113) apart from a typed
    ''' character with the same code, "q", arriving through KeyPress.
    ''' </summary>
    Dim bF2Key As Boolean
    ''' <summary>
    ''' Starts editing only in columns 0 and 1. Enter (13) and Escape (27) never open the editor.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        If Col > 1 Then Exit Sub
        With DG
            If Asc(KeyCode) <> 13 And Asc(KeyCode) <> 27 Then
                ' F2 edits the existing value with the caret at the end.
                If Asc(KeyCode) = 113 And bF2Key Then
                    Activation_Item(2)
                    Text1.Text = .Item(Col, Row).Value
                    SendKeys.Send("{End}")
                Else
                    ' Any other key starts a fresh value: the key is sent again through SendKeys
                    ' so that it lands in the now focused Text1.
                    Activation_Item(2)
                    Text1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                    SendKeys.Send("{End}")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the invoice. It updates the Ship_A header, then sets the Ship_F stock of every grid
    ''' row to the current stock, and finally reloads through Ref.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        With DG
            Dim i As Integer
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            'Ship_A
            If Stage3 = "" And Stock.Text = Stock3 Then Stage3 = Format(Now.Date, "dd/MM/yyyy")
            If Stage4 = "" And Stock.Text = Stock4 Then Stage4 = Format(Now.Date, "dd/MM/yyyy")
            ' Single quotes are doubled because the values are built into the SQL text.
            ' Text1_KeyPress also stops them being typed in these boxes.
            Data_UpDate("Ship_A", "[Txt02] = '" & Replace(Txt02.Text, "'", "''") & "', [Txt07] = '" & Replace(Txt07.Text, "'", "''") & "', [Txt09] = '" & Replace(Txt09.Text, "'", "''") & "', [Txt12] = '" & Replace(Txt12.Text, "'", "''") & "', [Txt13] = '" & Replace(Txt13.Text, "'", "''") & "', [Txt18] = '" & Replace(Txt18.Text, "'", "''") & "', [Stage3] = '" & Stage3 & "', [Stage4] = '" & Stage4 & "'", " Where [Number] = " & Val(NumInv.Text))
            'Ship_F
            For i = 0 To .RowCount - 1
                ' Each row is keyed by Number (column 10), FrmTrd (column 0) and NumP (column 11).
                ' The blank last row gives Val("") = 0 for all three.
                Data_UpDate("Ship_F", "[Stock] = '" & Replace(Stock.Text, "'", "''") & "'", " Where [Number] = " & Val(.Item(10, i).Value) & " And [FrmTrd] = " & Val(.Item(0, i).Value) & " And [NumP] = " & Val(.Item(11, i).Value))
            Next i
            Me.Cursor = Cursors.Default
            Close_Net()
            Ref()
        End With
    End Sub
    ''' <summary>
    ''' Parcel count is the sum of NumTrd × First over all rows, and weight is the sum of SKgOne
    ''' rounded to 2 decimals. For example, rows (3, 1) and (2, 0) give 3 parcels, and an empty grid
    ''' shows 0 for both.
    ''' </summary>
    Private Sub SumNumbers()
        On Error Resume Next
        With DG
            Dim i As Integer
            TQty.Text = 0
            KgAll.Text = 0
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    TQty.Text = Val(TQty.Text) + Val(.Item(2, i).Value) * Val(.Item(9, i).Value)
                    KgAll.Text = Val(KgAll.Text) + Val(.Item(6, i).Value)
                Next i
                ' The labels read "number of parcels =" and "total weight =" followed by the
                ' value.
                TQty.Text = "عدد الطرود = " & TQty.Text
                KgAll.Text = "الوزن الإجمالي = " & System.Math.Round(Val(KgAll.Text), 2)
            Else
                TQty.Text = "عدد الطرود = " & TQty.Text
                KgAll.Text = "الوزن الإجمالي = " & System.Math.Round(Val(KgAll.Text), 2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets all five stage names, then reads them from the first ACC_W row of the chosen city.
    ''' Only Stage3 and Stage4 are offered in the Stock combo. Stock1 and Stock5 exclude parcels in
    ''' Check_Wafa, and Stock2 is where cancelled parcels are sent.
    ''' </summary>
    Private Sub Read_Stock()
        On Error Resume Next
        Stock.Items.Clear()
        Stock.Text = ""
        Stock1 = ""
        Stock2 = ""
        Stock3 = ""
        Stock4 = ""
        Stock5 = ""
        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
            Adapt.Fill(DS, "ACC_W")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
            AAdapt.Fill(DS, "ACC_W")
        End If
        If DS.Tables("ACC_W").Rows.Count > 0 Then
            Stock1 = DS.Tables("ACC_W").Rows(0).Item("Stage1").ToString
            Stock2 = DS.Tables("ACC_W").Rows(0).Item("Stage2").ToString
            Stock3 = DS.Tables("ACC_W").Rows(0).Item("Stage3").ToString
            Stock4 = DS.Tables("ACC_W").Rows(0).Item("Stage4").ToString
            Stock5 = DS.Tables("ACC_W").Rows(0).Item("Stage5").ToString
            Stock.Items.Add(Stock3)
            Stock.Items.Add(Stock4)
        End If
        ' Emptying the table keeps the next city's Fill from adding its rows after the old city's
        ' rows.
        DS.Tables("ACC_W").Clear()
    End Sub

    Private Sub FrmEA4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F10 saves only while the save button is enabled, and F12 closes the form with the same
        ' prompt as the exit button.
        If e.KeyCode = Keys.F10 And P02.Enabled = True Then
            S_Save()
        ElseIf e.KeyCode = Keys.F12 Then
            Cmd_Exit()
        End If
    End Sub

    ''' <summary>
    ''' Is_SP is False while the city list and the current city are set, so City_TextChanged does
    ''' not reload during this step. The invoice lists and stages are then read, and a single Ref
    ''' fills the screen.
    ''' </summary>
    Private Sub FrmEA4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Text(Txt09, "Ship_A", "Txt09")
        Read_Text(Txt18, "Ship_A", "Txt18")
        Is_SP = False
        Read_Text(City, "ACC_W", "City")
        Auto_Size()
        City.Text = Users_City
        Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        Read_Stock()
        Is_SP = True
        Ref()
    End Sub
    ''' <summary>
    ''' Asks about saving only when saving is enabled and Users_Check(3) passes. Cancel keeps the
    ''' form open, Yes saves and closes, and No closes without saving.
    ''' </summary>
    Private Sub Cmd_Exit()
        Dim Reply As Integer
        If P02.Enabled = True And Users_Check(3) = True Then
            Reply = MsgBox("هل تريد حفظ الجدول قبل الإغلاق ؟", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, STitle)
            If Reply = MsgBoxResult.Cancel Then
                Exit Sub
            Else
                Ok = True
                Me.Cursor = Cursors.WaitCursor
                If Reply = MsgBoxResult.Yes Then
                    S_Save()
                End If
                Me.Cursor = Cursors.Default
                If Ok = True Then Me.Close()
            End If

        Else
            Me.Close()
        End If
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Cmd_Exit()
    End Sub

    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        Call S_Save()
    End Sub

    ''' <summary>
    ''' After confirmation, moves every Ship_F record of this invoice that is in the current stock
    ''' back to Stock2, then reloads.
    ''' </summary>
    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
        On Error Resume Next
        If MsgBox("هل أنت متأكد من إلغاء الحركة ؟", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, STitle) = MsgBoxResult.No Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Open_Net()
        Data_UpDate("Ship_F", "[Stock] = '" & Replace(Stock2, "'", "''") & "'", " Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = '" & Replace(Stock.Text, "'", "''") & "'")
        Me.Cursor = Cursors.Default
        Close_Net()
        Ref()
    End Sub

    ''' <summary>
    ''' Loads the header and the current stock's parcels into DS for report 68. DS is then cleared
    ''' so the tables do not stack up on the next print.
    ''' </summary>
    Private Sub P12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P12.Click
        On Error Resume Next
        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = @Stock Order By [FromTard], [NumP]", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock.Text)
            Adapt.Fill(DS, "Ship_E_F")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = ? Order By [FromTard], [NumP]", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock.Text)
            AAdapt.Fill(DS, "Ship_E_F")
        End If
        ClassReport.Print_Crystal(DS, 68, True)
        DS.Clear()
    End Sub

    ''' <summary>
    ''' Lists the parcels of the preceding stage instead of the current one: Stock2 when viewing
    ''' Stock3, otherwise Stock3. S_Save writes the current stock onto every grid row, so saving
    ''' after this view moves all listed parcels into the current stock.
    ''' </summary>
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        On Error Resume Next
        With DG
            Dim I As Integer, K As Integer
            Me.Cursor = Cursors.WaitCursor
            For I = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next I
            If DatabaseType = True Then
                If Stock.Text = Stock3 Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = @Stock Order By [FromTard], [NumP]", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock2)
                    Adapt.Fill(DS, "Ship_E_F")
                    DG_Size()
                Else
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = @Stock Order By [FromTard], [NumP]", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock3)
                    Adapt.Fill(DS, "Ship_E_F")
                    DG_Size()
                End If
            Else
                If Stock.Text = Stock3 Then
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = ? Order By [FromTard], [NumP]", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock2)
                    AAdapt.Fill(DS, "Ship_E_F")
                    DG_Size()
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = ? Order By [FromTard], [NumP]", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock3)
                    AAdapt.Fill(DS, "Ship_E_F")
                    DG_Size()
                End If
            End If
            For K = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                .RowCount += 1
                DG.Item(0, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("FrmTrd").ToString
                DG.Item(1, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("ToTrd").ToString
                DG.Item(2, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("NumTrd").ToString
                DG.Item(3, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("DescA").ToString
                DG.Item(4, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("SNum").ToString
                DG.Item(5, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("TypeA").ToString
                DG.Item(6, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("SKgOne").ToString
                DG.Item(7, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("FNameA").ToString
                DG.Item(8, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("TNameA").ToString
                DG.Item(9, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("First").ToString
                DG.Item(10, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("Number").ToString
                DG.Item(11, K).Value = DS.Tables("Ship_E_F").Rows(K).Item("NumP").ToString
            Next K
            DS.Tables("Ship_E_F").Clear()
            .RowCount += 1
            SumNumbers()
            S_Enabled()
            Me.Cursor = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' The dialog's file name is cleared first, so cancelling leaves it empty and no file is
    ''' written. FilterIndex 1 picks .xlsx and 2 picks .xls.
    ''' </summary>
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' A new city reloads the invoice lists and the stage names, then refreshes the grid.
    ''' </summary>
    Private Sub City_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles City.TextChanged
        If Is_SP = False Then Exit Sub
        Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        Text10.Text = Text10_List.Text
        Read_Stock()
        Ref()
    End Sub

    ''' <summary>
    ''' Keeps the hidden invoice list and the Text10 list on the same index as the visible NumErs
    ''' choice.
    ''' </summary>
    Private Sub NumErs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged
        NumInv.SelectedIndex = NumErs.SelectedIndex
        Text10_List.SelectedIndex = NumErs.SelectedIndex
        Text10.Text = Text10_List.Text
        Ref()
    End Sub
    ''' <summary>
    ''' Read_Stock empties Stock.Text while resetting, so a refresh only runs once a stock is
    ''' actually chosen.
    ''' </summary>
    Private Sub Stock_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Stock.SelectedIndexChanged
        If Stock.Text <> "" Then Ref()
    End Sub
    Private Sub City_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles City.KeyDown, NumErs.KeyDown, Txt02.KeyDown, Txt09.KeyDown, Txt07.KeyDown, Txt13.KeyDown, Txt12.KeyDown, Txt18.KeyDown, Stock.KeyDown
        ' Enter moves to the next control as Tab does.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Enter, Up and Down commit the overlay value through Check_Wafa before moving, while Escape
    ''' closes it without a lookup.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                Call PSetCellValue(LastCol, LastRow)
                DG.Focus()
                ' After a value typed in column 1, the cursor goes back to column 0 of the current
                ' row.
                If LastCol = 1 Then
                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(0)
                End If
            Case Keys.Escape
                bDoNotEdit = False
                Text1.Visible = False
                DG.Focus()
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
    ''' Grid keys work only when the grid has rows.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        With DG
            If .RowCount > 0 Then
                If e.KeyCode = Keys.F2 Then
                    ' The flag is set only for this call, so pEditGrid treats code 113 as F2 and
                    ' not as a typed "q".
                    bF2Key = True : Call pEditGrid(Chr(e.KeyCode), DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex) : bF2Key = False
                ElseIf e.KeyCode = Keys.F8 And Users_CheckL(43) = True Then
                    If MsgBox("هل أنت متأكد من الإلغاء ؟", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, STitle) = MsgBoxResult.No Then Exit Sub
                    ' F8 cancels the current row's parcel by moving it back to Stock2. The Stock
                    ' condition limits the change to a record still in the current stock.
                    Data_UpDate("Ship_F", "[Stock] = '" & Replace(Stock2, "'", "''") & "'", " Where [Number] = " & Val(DG.Item(10, DG.CurrentRow.Index).Value) & " And [FrmTrd] = " & Val(DG.Item(0, DG.CurrentRow.Index).Value) & " And [NumP] = " & Val(DG.Item(11, DG.CurrentRow.Index).Value) & " And [Stock] = '" & Replace(Stock.Text, "'", "''") & "'")
                    DG.Rows.RemoveAt(DG.CurrentRow.Index)
                    SumNumbers()
                ElseIf e.KeyCode = Keys.Enter Then
                    ' Enter is suppressed so the grid's own move down does not happen; the moves
                    ' below replace it.
                    e.SuppressKeyPress = True
                    ' From column 0, Enter jumps to the next visible column. If none is found, it
                    ' goes to column 0 of the next row.
                    If DG.CurrentCell.ColumnIndex < 1 Then
                        i = DG.CurrentCell.ColumnIndex
                        Do While i < DG.ColumnCount - 1
                            i = i + 1
                            If DG.Columns.Item(i).Visible = True Then
                                DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                                Exit Do
                            End If
                        Loop
                        If i = DG.ColumnCount - 1 Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        End If
                    Else
                        ' From any other column, Enter goes to column 0 of the next row unless the
                        ' cursor is already on the last row.
                        If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        End If
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Clicking another cell while the overlay is open commits the typed value first.
    ''' </summary>
    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        If bDoNotEdit = True Then Call PSetCellValue(LastCol, LastRow)
    End Sub
    ''' <summary>
    ''' A typed character opens the overlay editor on the current cell.
    ''' </summary>
    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        Call pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub
    ''' <summary>
    ''' Sets alternating pink and white row backgrounds. This runs on every cell formatting event.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Pink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Blocks single quotes in the overlay editor and the header text boxes.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress, Txt13.KeyPress, Txt12.KeyPress, Txt09.KeyPress, Txt18.KeyPress, Txt07.KeyPress, Txt02.KeyPress
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
    ''' <summary>
    ''' True while the Text1 overlay edit is open; the commit paths set it back to False.
    ''' </summary>
    Private bDoNotEdit As Boolean = False
    Dim AAdapt As New OleDbDataAdapter
    Dim Adapt As New sqlClient.SqlDataAdapter
    Private LastCol As Integer
    Private LastRow As Integer
    ''' <summary>
    ''' i is shared with DG_KeyDown's column search, and Xi holds the width change in
    ''' FrmEA4_SizeChanged.
    ''' </summary>
    Private i As Integer, j As Integer, Xi As Integer
    ''' <summary>
    ''' Stage names from ACC_W, read by Read_Stock: 1 and 5 are excluded from lookups, 2 receives
    ''' cancelled parcels, and 3 and 4 are the stocks the form works in.
    ''' </summary>
    Dim Stock1 As String
    Dim Stock2 As String
    Dim Stock3 As String
    Dim Stock4 As String
    Dim Stock5 As String
End Class
