''' <summary>
''' Lets the user pick a city and a numbered entry, then lists the Ship_E_F rows of that entry whose
''' Stock differs from Stock1 and fills the header text boxes from Ship_A. Stock1 and Stock2 come
''' from the city's ACC_W row (Stage1, Stage2). Typing a number into column 0 or 1 of the grid opens
''' the overlay box Text1; committing it looks up Stock1 rows whose FrmTrd..ToTrd range holds that
''' number and appends them to the grid. Saving writes the header to Ship_A and moves each listed
''' Ship_F row from Stock1 to Stock2, after which Ref reloads the grid. F8 and P10 move rows from
''' Stock2 back to Stock1, for one row or for the whole entry.
''' </summary>
Public Class FrmEA3

    Dim Ok As Boolean
    ''' <summary>
    ''' Shared by every query in the form. DataAdapter.Fill appends to an existing table, so each
    ''' table is cleared after use to keep the next Fill from stacking old rows.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Hidden list of entry numbers kept in step with NumErs by index; Val(NumInv.Text) is the key
    ''' in every Ship_A, Ship_E_F and Ship_F query.
    ''' </summary>
    Dim NumInv As New ComboBox
    ''' <summary>
    ''' Read from the city's ACC_W row in Ref: Stock1 is the Stock value rows hold before saving,
    ''' Stock2 the value saving gives them.
    ''' </summary>
    Dim Stock1, Stock2 As String
  
    ''' <summary>
    ''' Hidden list parallel to NumErs; its selected text is copied into Text10.
    ''' </summary>
    Dim Text10_List As New ListBox

#Region "Size Form"
    Private Sub Auto_Size()
        '================
        On Error Resume Next
        '================

        Me.Top = 20
        Me.Left = 20
        ' Sized against the main form so the child fills its client area with a 20 pixel margin.
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub
    Dim Xi As Integer
    Private Sub FrmEA3_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        '================
        On Error Resume Next
        '================

        Xi = GroupBox1.Width
        ' Xi holds how much GroupBox1 grew or shrank, and the controls below move by that amount.
        ' Example: if the box widens from 900 to 1000, Xi = 100, so the right-hand labels and
        ' boxes move 100 right and the middle column moves 50.
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi

        '========
        Label2.Left = Label2.Left + Xi
        ' These controls sit on the far edge and shift by the full change.
        City.Left = City.Left + Xi
        Label6.Left = Label6.Left + Xi
        NumErs.Left = NumErs.Left + Xi
        Text10.Left = Text10.Left + Xi
        Label8.Left = Label8.Left + Xi
        Txt11.Left = Txt11.Left + Xi

        ' The middle controls shift by half the change; the half is converted back to an Integer,
        ' so an odd Xi rounds.
        Label3.Left = Label3.Left + (Xi / 2)
        Txt02.Left = Txt02.Left + (Xi / 2)

        Label9.Left = Label9.Left + (Xi / 2)
        Txt12.Left = Txt12.Left + (Xi / 2)

        Label10.Left = Label10.Left + (Xi / 2)
        Txt13.Left = Txt13.Left + (Xi / 2)
        '========

        SubTotal.Width = SubTotal.Width + Xi

        ' The grid takes the height left after the tool strip, group box and totals panel, less 62
        ' pixels of margin.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62

        ' The two total labels each take one third of the totals panel.
        TQty.Width = SubTotal.Width / 3
        KgAll.Width = SubTotal.Width / 3

    End Sub
#End Region

#Region "S_Enabled Saving"
    Private Sub S_Enabled()
        '================
        On Error Resume Next
        '================

        If Val(NumInv.Text) <> 0 Then
            ' The buttons are enabled only when an entry number is selected, and then each follows
            ' its own Users_CheckL code; with a NumInv of 0 every one is off.
            P02.Enabled = Users_CheckL(92)
            P07.Enabled = Users_CheckL(92)
            P10.Enabled = Users_CheckL(93)
            P12.Enabled = Users_CheckL(94)
            P09.Enabled = Users_CheckL(94)
        Else
            P02.Enabled = False
            P07.Enabled = False
            P10.Enabled = False
            P12.Enabled = False
            P09.Enabled = False
        End If

    End Sub
#End Region
    Private Sub DG_Size()
        '====================
        On Error Resume Next
        '====================

        With DG
            ' Fixed widths for columns 0-2 and 4-8; column 3 then fills whatever width remains.
            ' Columns 9-11 keep their designer widths.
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
    Private Sub Ref()
        '================
        On Error Resume Next
        '================
        Dim I As Integer
        With DG
            Me.Cursor = Cursors.WaitCursor
            ' Row 0 is removed RowCount times, which empties the grid, since each removal shifts
            ' the rest up.
            For I = 0 To .RowCount - 1
                .Rows.RemoveAt(0)
            Next

            If DatabaseType = True Then
                ' Loads the city's ACC_W row to get Stock1 and Stock2. With no row for the city,
                ' both keep their previous values.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                Adapt.Fill(DS, "ACC_W")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                AAdapt.Fill(DS, "ACC_W")
            End If
            If DS.Tables("ACC_W").Rows.Count > 0 Then
                Stock1 = DS.Tables("ACC_W").Rows(0).Item("Stage1").ToString
                Stock2 = DS.Tables("ACC_W").Rows(0).Item("Stage2").ToString
            End If
            DS.Tables("ACC_W").Clear()

            If DatabaseType = True Then
                ' Header fields for the entry; the text boxes are blanked when the number has no
                ' Ship_A row.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), GSQLConnection)
                Adapt.Fill(DS, "Ship_A")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), AccessConnection)
                AAdapt.Fill(DS, "Ship_A")
            End If
            If DS.Tables("Ship_A").Rows.Count > 0 Then
                Txt02.Text = DS.Tables("Ship_A").Rows(0).Item("Txt02").ToString
                Txt07.Text = DS.Tables("Ship_A").Rows(0).Item("Txt07").ToString
                Txt09.Text = DS.Tables("Ship_A").Rows(0).Item("Txt09").ToString
                Txt11.Text = DS.Tables("Ship_A").Rows(0).Item("Txt11").ToString
                Txt12.Text = DS.Tables("Ship_A").Rows(0).Item("Txt12").ToString
                Txt13.Text = DS.Tables("Ship_A").Rows(0).Item("Txt13").ToString
                Txt18.Text = DS.Tables("Ship_A").Rows(0).Item("Txt18").ToString
            Else
                Txt02.Text = ""
                Txt07.Text = ""
                Txt11.Text = ""
                Txt12.Text = ""
                Txt13.Text = ""
                Txt09.Text = ""
                Txt18.Text = ""
            End If
            DS.Tables("Ship_A").Clear()

            If DatabaseType = True Then
                ' Lists the rows already moved off Stock1, ordered by FromTard then NumP. Columns
                ' 9-11 hold First, Number and NumP, which saving and F8 use to find each Ship_F
                ' row.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> @Stock Order By [FromTard], [NumP]", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
                Adapt.Fill(DS, "Ship_E_F")
                DG_Size()
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> ? Order By [FromTard], [NumP]", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
                AAdapt.Fill(DS, "Ship_E_F")
                DG_Size()
            End If
            For I = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                .RowCount = .RowCount + 1
                .Item(0, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("FrmTrd").ToString
                .Item(1, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("ToTrd").ToString
                .Item(2, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("NumTrd").ToString
                .Item(3, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("DescA").ToString
                .Item(4, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("SNum").ToString
                .Item(5, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("TypeA").ToString
                .Item(6, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("SKgOne").ToString
                .Item(7, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("FNameA").ToString
                .Item(8, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("TNameA").ToString
                .Item(9, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("First").ToString
                .Item(10, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("Number").ToString
                .Item(11, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("NumP").ToString
            Next
            DS.Tables("Ship_E_F").Clear()
            ' One empty row is always left at the end so the user can type the next number into
            ' it.
            .RowCount = .RowCount + 1

            Call SumNumbers()
            Call S_Enabled()
            Me.Cursor = Cursors.Default
        End With
    End Sub
    ''' <summary>
    ''' Looks up rows still at Stock1 whose FrmTrd..ToTrd range contains the typed number; for
    ''' example 15 matches a row with FrmTrd 10 and ToTrd 20. Only columns 0 and 1 trigger a lookup,
    ''' and empty text does nothing.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        '================
        On Error Resume Next
        '================

        Dim I As Integer
        With DG
            If Col < 2 And TextValue <> "" Then
                If DatabaseType = True Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = @Stock And ([FrmTrd] <= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & ") Order By [NumP]", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
                    Adapt.Fill(DS, "Ship_E_F")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = ? And ([FrmTrd] <= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & ") Order By [NumP]", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
                    AAdapt.Fill(DS, "Ship_E_F")
                End If
                If DS.Tables("Ship_E_F").Rows.Count > 0 Then
                    For I = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                        ' Each match overwrites grid row Row, then a new row is added and Row
                        ' advances. The first match replaces the row being edited, and a blank row
                        ' stays after the last match.
                        .Item(0, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("FrmTrd").ToString
                        .Item(1, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("ToTrd").ToString
                        .Item(2, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("NumTrd").ToString
                        .Item(3, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("DescA").ToString
                        .Item(4, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("SNum").ToString
                        .Item(5, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("TypeA").ToString
                        .Item(6, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("SKgOne").ToString
                        .Item(7, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("FNameA").ToString
                        .Item(8, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("TNameA").ToString
                        .Item(9, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("First").ToString
                        .Item(10, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("Number").ToString
                        .Item(11, Row).Value = DS.Tables("Ship_E_F").Rows(I).Item("NumP").ToString
                        .RowCount = .RowCount + 1
                        Row = Row + 1
                        DG.CurrentCell = DG.Rows(Row).Cells(0)
                    Next
                    Call SumNumbers()
                Else
                    ' No match: warns that the parcel is rejected because it is either not in this
                    ' entry or belongs to another.
                    MsgBox("هذا الطرد مرفوض ، إما غير موجود بالإرسالية ، أو أنه لإرسالية أخرى", vbExclamation, STitle)
                End If
                ' Clears every table in DS, not just Ship_E_F.
                DS.Clear()
            End If
        End With
    End Sub
#Region "Save Search"
    ''' <summary>
    ''' Commits the overlay text only while Text1 is shown, so a click after Escape or a second
    ''' commit does not repeat the lookup.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        '================
        On Error Resume Next
        '================

        With DG
            If Text1.Visible = True Then
                Call Check_Wafa(Text1.Text, Col, Row)
                Text1.Visible = False
            End If
            bDoNotEdit = False
        End With
    End Sub
    ''' <summary>
    ''' Records the cell being edited in LastRow/LastCol and sets bDoNotEdit until the value is
    ''' committed or cancelled. With A = 2 it lays Text1 over that cell.
    ''' </summary>
    Private Sub Activation_Item(ByVal A As Byte)
        '================
        On Error Resume Next
        '================
        Dim C As DataGridViewCell, R As Rectangle

        'return to the old position
        bDoNotEdit = True

        'new position
        LastRow = DG.CurrentCell.RowIndex
        LastCol = DG.CurrentCell.ColumnIndex

        If A = 2 Then

            C = DG.CurrentCell
            R = DG.GetCellDisplayRectangle(C.ColumnIndex, C.RowIndex, True)

            Text1.Size = DG.CurrentCell.Size
            ' The horizontal position is mirrored across the grid's width. Example: grid width
            ' 800, cell Left 100, cell Width 60 gives Text1.Left = 640 + DG.Left.
            Text1.Left = (DG.Width - R.Width - R.Left) + DG.Left
            Text1.Top = R.Top + DG.Top
            Text1.BackColor = DG.CurrentCell.Style.BackColor
            Text1.ForeColor = DG.CurrentCell.Style.ForeColor

            Text1.Visible = True
            Text1.Focus()

        End If

    End Sub
    ''' <summary>
    ''' Set only while DG_KeyDown handles F2, so F2 (key code 113) can be told apart from a typed
    ''' character that also has code 113.
    ''' </summary>
    Dim bF2Key As Boolean
    ''' <summary>
    ''' Only columns 0 and 1 are editable. Enter (13) and Escape (27) never open the editor.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        '================
        On Error Resume Next
        '================

        If Col > 1 Then Exit Sub
        If Asc(KeyCode) <> 13 And Asc(KeyCode) <> 27 Then
            ' F2 opens the editor with the cell's current value and puts the caret at the end.
            If Asc(KeyCode) = 113 And bF2Key Then
                Call Activation_Item(2)
                Text1.Text = DG.Item(Col, Row).Value
                'append to the end
                SendKeys.Send("{End}")
            Else
                ' Any other key opens an empty editor and replays the typed character into it
                ' through SendKeys.
                Call Activation_Item(2)
                Text1.Text = ""
                'diplay the current character
                SendKeys.Send(SendKeyText(KeyCode))
                'append to the end
                SendKeys.Send("{End}")
            End If
        End If

    End Sub
#End Region
    Private Function SqlText(ByVal Value As String) As String
        ' Doubles single quotes so the value can sit inside a quoted SQL string literal.
        Return Replace(Value, "'", "''")
    End Function
    Private Sub S_Save()
        '================
        On Error Resume Next
        '================

        Dim I As Integer
        With DG
            Me.Cursor = Cursors.WaitCursor
            Call Open_Net()

            ' The value written to Stage2 is Txt11, or today's date as dd/MM/yyyy when Txt11 is
            ' empty.
            If Txt11.Text = "" Then
                gStr = Format(Now.Date, "dd/MM/yyyy")
            Else
                gStr = Txt11.Text
            End If

            Call Data_UpDate("Ship_A", "[Txt02] = '" & SqlText(Txt02.Text) & "', [Txt07] = '" & SqlText(Txt07.Text) & "', [Txt09] = '" & SqlText(Txt09.Text) & "', [Txt11] = '" & SqlText(Txt11.Text) & "', [Txt12] = '" & SqlText(Txt12.Text) & "', [Txt13] = '" & SqlText(Txt13.Text) & "', [Txt18] = '" & SqlText(Txt18.Text) & "', [Stage2] = '" & SqlText(gStr) & "'", " Where [Number] = " & Val(NumInv.Text))

            ' Every grid row, including the blank trailing row, goes through this update. A Ship_F
            ' row is matched by Number, FrmTrd and NumP and changes only if it still holds Stock1,
            ' so rows Ref already listed at another stock stay unchanged.
            For I = 0 To .RowCount - 1
                Call Data_UpDate("Ship_F", "[Stock] = '" & SqlText(Stock2) & "'", " Where [Number] = " & Val(.Item(10, I).Value) & " And [FrmTrd] = " & Val(.Item(0, I).Value) & " And [NumP] = " & Val(.Item(11, I).Value) & " And [Stock] = '" & SqlText(Stock1) & "'")
            Next
            Me.Cursor = Cursors.Default
            Call Close_Net()
            ' Reloads from the database so the grid shows what was saved.
            Call Ref()
        End With
    End Sub
    Private Sub SumNumbers()
        '================
        On Error Resume Next
        '================

        Dim I As Integer

        TQty.Text = 0
        KgAll.Text = 0
        If DG.RowCount > 0 Then
            For I = 0 To DG.RowCount - 1
                ' TQty adds column 2 times column 9 for each row, and KgAll adds column 6.
                ' Example: rows (2, 3, 1.5) and (1, 1, 2.25) give 2*3 + 1*1 = 7 parcels and 3.75
                ' in weight. Empty cells count as 0.
                TQty.Text = Val(TQty.Text) + Val(DG.Item(2, I).Value) * Val(DG.Item(9, I).Value)
                KgAll.Text = Val(KgAll.Text) + Val(DG.Item(6, I).Value)
            Next
            ' Labels read "number of parcels =" and "total weight =", with the weight rounded to
            ' two decimals.
            TQty.Text = "عدد الطرود = " & TQty.Text
            KgAll.Text = "الوزن الإجمالي = " & Math.Round(Val(KgAll.Text), 2)
        Else
            TQty.Text = "عدد الطرود = " & TQty.Text
            KgAll.Text = "الوزن الإجمالي = " & Math.Round(Val(KgAll.Text), 2)
        End If

    End Sub
    Private Sub FrmEA3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '================
        If e.KeyCode = Keys.F10 And P02.Enabled = True Then S_Save() : Exit Sub
        If e.KeyCode = Keys.F12 Then Cmd_Exit() : Exit Sub
    End Sub
    Private Sub FrmEA3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '================

        Call Read_Text(Txt09, "Ship_A", "Txt09") : Stock1 = ""
        ' Stock1 and Stock2 start empty, and Ref fills them from ACC_W.
        Call Read_Text(Txt18, "Ship_A", "Txt18") : Stock2 = ""

        ' Is_SP stays False while City is filled and set, so City_TextChanged returns early and
        ' the list and grid load only once, below.
        Is_SP = False

        Call Read_Text(City, "ACC_W", "City")

        Auto_Size()

        City.Text = Users_City

        Call Read_NumErs(NumErs, NumInv, Text10_List, City.Text)

        Is_SP = True

        Call Ref()
    End Sub
    Private Sub Cmd_Exit()
        Dim Answer As Integer
        ' Asks about saving only when saving is possible and Users_Check(3) passes. Cancel keeps
        ' the form open, Yes saves before closing, and No closes without saving.
        If P02.Enabled = True And Users_Check(3) = True Then
            Answer = MsgBox("هل تريد حفظ الجدول قبل الإغلاق ؟", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, STitle)
            If Answer = vbCancel Then Exit Sub
            Ok = True
            Me.Cursor = Cursors.WaitCursor
            If Answer = vbYes Then Call S_Save()
            Me.Cursor = Cursors.Default
            If Ok = True Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        '================
        Call Cmd_Exit()
    End Sub
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        '================
        Call S_Save()
    End Sub
    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
        '================
        On Error Resume Next
        '================

        If MsgBox("هل أنت متأكد من إلغاء التحميل ؟", vbCritical Or vbYesNo, STitle) = vbNo Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Call Open_Net()
        ' Moves every Ship_F row of this entry that holds Stock2 back to Stock1.
        Call Data_UpDate("Ship_F", "[Stock] = '" & SqlText(Stock1) & "'", " Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = '" & SqlText(Stock2) & "'")
        Me.Cursor = Cursors.Default
        Call Close_Net()
        Call Ref()

    End Sub
    Private Sub P12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P12.Click
        '==================
        On Error Resume Next
        '==================

        If DatabaseType = True Then
            ' Loads the header and the same rows Ref lists into DS and hands them to
            ' ClassReport.Print_Crystal with report code 67. DS is cleared afterwards so later
            ' fills start empty.
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> @Stock Order By [FromTard], [NumP]", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
            Adapt.Fill(DS, "Ship_E_F")
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> ? Order By [FromTard], [NumP]", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
            AAdapt.Fill(DS, "Ship_E_F")
        End If

        Call ClassReport.Print_Crystal(DS, 67, True)

        DS.Clear()
    End Sub
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        '==================
        On Error Resume Next
        '==================

        Dim I As Integer
        With DG
            Me.Cursor = Cursors.WaitCursor
            For I = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next

            If DatabaseType = True Then

                ' Shows the rows still at Stock1, the opposite set from Ref, using the same column
                ' layout, blank trailing row and totals.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = @Stock Order By [FromTard], [NumP]", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
                Adapt.Fill(DS, "Ship_E_F")
                DG_Size()
            Else

                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = ? Order By [FromTard], [NumP]", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Stock", Stock1)
                AAdapt.Fill(DS, "Ship_E_F")
                DG_Size()
            End If

            For I = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                .RowCount = .RowCount + 1
                .Item(0, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("FrmTrd").ToString
                .Item(1, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("ToTrd").ToString
                .Item(2, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("NumTrd").ToString
                .Item(3, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("DescA").ToString
                .Item(4, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("SNum").ToString
                .Item(5, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("TypeA").ToString
                .Item(6, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("SKgOne").ToString
                .Item(7, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("FNameA").ToString
                .Item(8, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("TNameA").ToString
                .Item(9, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("First").ToString
                .Item(10, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("Number").ToString
                .Item(11, I).Value = DS.Tables("Ship_E_F").Rows(I).Item("NumP").ToString
            Next
            DS.Tables("Ship_E_F").Clear()
            .RowCount = .RowCount + 1

            Call SumNumbers()
            Call S_Enabled()
            Me.Cursor = Cursors.Default
        End With
    End Sub
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        '================
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' FileName is blanked first, so a cancelled dialog leaves it empty and nothing is
        ' exported. FilterIndex tells Create_Excel_File whether xlsx (1) or xls (2) was chosen.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()

        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub City_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles City.TextChanged
        '================
        If Is_SP = False Then Exit Sub

        ' A new city reloads its entry lists and drops the old Stock1 and Stock2 before Ref reads
        ' the new ones.
        Call Read_NumErs(NumErs, NumInv, Text10_List, City.Text)

        Text10.Text = Text10_List.Text
        Stock1 = "" : Stock2 = ""

        Call Ref()
    End Sub
    Private Sub NumErs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged
        '================
        NumInv.SelectedIndex = NumErs.SelectedIndex
        Text10_List.SelectedIndex = NumErs.SelectedIndex
        Text10.Text = Text10_List.Text

        Call Ref()
    End Sub
    Private Sub City_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumErs.KeyDown, City.KeyDown, Txt11.KeyDown, Txt18.KeyDown, Txt02.KeyDown, Txt07.KeyDown, Txt09.KeyDown, Txt13.KeyDown, Txt12.KeyDown
        '================
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}") : Exit Sub
    End Sub
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        '====================
        On Error Resume Next
        '====================

        'Capture certain keypresses based on the keycode, then act on it
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter commits the lookup. When the edit was in column 1, the current cell
                ' returns to column 0 of the current row.
                Call PSetCellValue(LastCol, LastRow)
                DG.Focus()
                If LastCol = 1 Then DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(0)
            Case Keys.Escape
                ' Escape drops the typed text without a lookup.
                bDoNotEdit = False
                Text1.Visible = False
                DG.Focus()
            Case Keys.Up
                ' Up and Down commit, then pass the arrow key on to the grid to move the
                ' selection.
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
    ''' Scratch index for the Enter handling in DG_KeyDown.
    ''' </summary>
    Dim i As Integer = 0
    Dim j As Integer = 0
    ''' <summary>
    ''' The cell that Text1 is editing; set in Activation_Item and used when committing.
    ''' </summary>
    Dim LastCol As Integer
    Dim LastRow As Integer
    ''' <summary>
    ''' True while the Text1 overlay is open and its value is not yet committed.
    ''' </summary>
    Dim bDoNotEdit As Boolean = False

    ''' <summary>
    ''' Reassigned for each query. DatabaseType chooses the SQL Server adapter when True and the
    ''' OleDb adapter otherwise.
    ''' </summary>
    Dim AAdapt As New OleDb.OleDbDataAdapter
    Dim Adapt As New SqlClient.SqlDataAdapter

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        '================
        On Error Resume Next
        '================

        If DG.RowCount <= 0 Then Exit Sub

        If e.KeyCode = Keys.F2 Then '----------------------------------------

            ' bF2Key is raised only around this call, so pEditGrid opens with the cell's existing
            ' value.
            bF2Key = True : pEditGrid(Chr(e.KeyCode), DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex) : bF2Key = False

        ElseIf e.KeyCode = Keys.F8 And Users_CheckL(43) = True Then '--------
            If MsgBox("هل أنت متأكد من الإلغاء ؟", vbCritical Or vbYesNo, STitle) = vbNo Then Exit Sub

            ' F8, when Users_CheckL(43) passes and the user confirms, moves the current row's
            ' Ship_F record from Stock2 back to Stock1, removes it from the grid and recomputes
            ' the totals.
            Call Data_UpDate("Ship_F", "[Stock] = '" & SqlText(Stock1) & "'", " Where [Number] = " & Val(DG.Item(10, DG.CurrentRow.Index).Value) & " And [FrmTrd] = " & Val(DG.Item(0, DG.CurrentRow.Index).Value) & " And [NumP] = " & Val(DG.Item(11, DG.CurrentRow.Index).Value) & " And [Stock] = '" & SqlText(Stock2) & "'")
            DG.Rows.RemoveAt(DG.CurrentRow.Index)

            Call SumNumbers()

        ElseIf e.KeyCode = Keys.Enter Then
            ' Stops the grid's own Enter move and the following KeyPress, which would otherwise
            ' open the editor.
            e.SuppressKeyPress = True
            'Enter LeftRight-----------------------------------------------------------------------------------------------
            If DG.CurrentCell.ColumnIndex < 1 Then
                i = DG.CurrentCell.ColumnIndex
                ' From column 0, moves to the next visible column; if none is found, moves to
                ' column 0 of the next row.
                While i < DG.ColumnCount - 1
                    i = i + 1
                    If DG.Columns(i).Visible = True Then
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                        Exit While
                    End If
                End While
                If i = DG.ColumnCount - 1 Then
                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                End If
                'Enter DownUp---------------------------------------------------------------------------------------------
            Else
                ' From any other column, moves to column 0 of the next row unless the current row
                ' is the last.
                If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                End If
            End If
        End If

    End Sub
    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        ' Clicking another cell while the overlay is open commits the pending text for the cell
        ' being edited.
        If bDoNotEdit = True Then Call PSetCellValue(LastCol, LastRow)
    End Sub
    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        If DG.CurrentCell Is Nothing Then Exit Sub
        '==================
        Call pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        '================
        DG.DefaultCellStyle.BackColor = Color.Pink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White

    End Sub
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress, Txt11.KeyPress, Txt18.KeyPress, Txt02.KeyPress, Txt07.KeyPress, Txt09.KeyPress, Txt13.KeyPress, Txt12.KeyPress
        ' Apostrophes are blocked in the overlay and header boxes; SqlText also doubles them on
        ' save.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
End Class
