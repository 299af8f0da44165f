' Lists the parcels of one shipment whose Stock equals Stock5, and lets the user add more parcels
' from the same shipment by number. Ref does the loading. It reads the city's Stage3–Stage5 values
' from ACC_W, then the shipment header from Ship_A, then the matching Ship_E_F rows into DS. It
' copies those rows into DG and refreshes the totals and button states. Typing in column 0 or 1
' opens the overlay box Text1, and committing it runs Check_Wafa, which appends matching rows held
' at another stock. S_Save writes the header and stamps Stock5 on every listed row, while P10 and
' the F8 key return rows to Stock4.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.SqlClient

Public Class FrmEA5
    ''' <summary>
    ''' Cmd_Exit sets this True before the optional save and closes the form only if it is still
    ''' True afterwards.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' Scratch DataSet shared by every query. Fill appends to an existing table of the same name,
    ''' so each caller clears its table after copying the rows out.
    ''' </summary>
    Dim DS As DataSet = New DataSet
    ''' <summary>
    ''' Holds shipment numbers, kept aligned with NumErs by index in NumErs_TextChanged. Every query
    ''' reads its text through Val, so empty or non-numeric text becomes 0.
    ''' </summary>
    Dim NumInv As ComboBox = New ComboBox
    ''' <summary>
    ''' Kept aligned with NumErs by index; its selected text is copied into Text10.
    ''' </summary>
    Dim Text10_List As ListBox = New ListBox
    ''' <summary>
    ''' DatabaseType True routes every query through this SQL Server adapter; otherwise AAdapt and
    ''' AccessConnection are used.
    ''' </summary>
    Dim Adapt As SqlDataAdapter = New SqlDataAdapter
    ''' <summary>
    ''' True from the moment Activation_Item opens the editor until PSetCellValue or Escape closes
    ''' it; DG_CellClick uses it to commit a pending edit.
    ''' </summary>
    Dim bDoNotEdit As Boolean = False
    Dim AAdapt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Filled from the Stage3, Stage4 and Stage5 columns of the city's ACC_W row. Stock5 selects
    ''' the rows shown and is written on save; Stock4 is the value a row gets back when it is
    ''' removed.
    ''' </summary>
    Dim Stock3, Stock4, Stock5 As String
    ''' <summary>
    ''' Cell captured by Activation_Item when editing starts, so a commit targets that cell even
    ''' after the current cell has moved.
    ''' </summary>
    Dim LastCol, LastRow As Integer
    ''' <summary>
    ''' Xi carries the width change in FrmEA5_SizeChanged; i is the column cursor in DG_KeyDown's
    ''' Enter handling. Methods that declare their own i do not touch this one.
    ''' </summary>
    Dim i, j, Xi As Integer

    ''' <summary>
    ''' Places the form 20 px inside FrmMain, sized to the toolbar width and main height minus 40 px
    ''' each.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Top = 20 : Left = 20
        Width = FrmMain.ToolStrip1.Width - 40
        Height = FrmMain.Height - 40
    End Sub
    ''' <summary>
    ''' Xi is how much GroupBox1 grew. Right-hand controls shift by all of it, while the middle
    ''' column shifts by half to stay centred. For example, a 100 px widening moves City 100 px and
    ''' Txt02 50 px.
    ''' </summary>
    Private Sub FrmEA5_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width : GroupBox1.Width = Me.Width - 40 : Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label2.Left = Label2.Left + Xi : City.Left = City.Left + Xi
        Label6.Left = Label6.Left + Xi : NumErs.Left = NumErs.Left + Xi
        Text10.Left = Text10.Left + Xi
        Label8.Left = Label8.Left + Xi : Txt14.Left = Txt14.Left + Xi

        Label3.Left = Label3.Left + Xi / 2 : Txt02.Left = Txt02.Left + Xi / 2
        Label9.Left = Label9.Left + Xi / 2 : Txt12.Left = Txt12.Left + Xi / 2
        Label10.Left = Label10.Left + Xi / 2 : Txt13.Left = Txt13.Left + Xi / 2
        SubTotal.Width = SubTotal.Width + Xi

        ' DG takes the height left after the toolbar, the group box and the totals strip, with a
        ' fixed 62 px allowance.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62

        ' Each total label takes a third of SubTotal's width.
        TQty.Width = SubTotal.Width / 3 : KgAll.Width = SubTotal.Width / 3
    End Sub
    ''' <summary>
    ''' Without a shipment (Val of NumInv is 0, which includes empty text), every action button is
    ''' disabled. Otherwise save and pending view share one permission check, undo has its own, and
    ''' print and Excel export share a third.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        If Val(NumInv.Text) = 0 Then
            P02.Enabled = False : P07.Enabled = False
            P10.Enabled = False : P12.Enabled = False
            P09.Enabled = False
            Exit Sub
        End If
        P02.Enabled = Users_CheckL(112) : P07.Enabled = Users_CheckL(112)
        P10.Enabled = Users_CheckL(113)
        P12.Enabled = Users_CheckL(114) : P09.Enabled = Users_CheckL(114)
    End Sub
    ''' <summary>
    ''' Column 3 fills whatever width the fixed columns leave; columns 9 to 11 keep their existing
    ''' widths.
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
            .Columns(7).Width = 150 : .Columns(8).Width = 150
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    ''' <summary>
    ''' Reloads everything for the current city and shipment. The ACC_W row must be read first,
    ''' because Stock5 from it filters the Ship_E_F query.
    ''' </summary>
    Private Sub Ref()
        On Error Resume Next
        Dim X, i As Integer
        With DG
            Cursor = Cursors.WaitCursor
            ' Removes the first row once per existing row, emptying DG before it is refilled; any
            ' error is absorbed by On Error Resume Next.
            For X = 0 To .RowCount - 1
                .Rows.RemoveAt(0)
            Next X
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                Adapt.Fill(DS, "ACC_W")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@City", City.Text)
                AAdapt.Fill(DS, "ACC_W")
            End If
            ' If the city has no ACC_W row, the Stock values keep what they held; Load and
            ' City_TextChanged reset them to empty beforehand.
            If DS.Tables("ACC_W").Rows.Count > 0 Then
                Stock3 = DS.Tables("ACC_W").Rows(0).Item("Stage3").ToString
                Stock4 = DS.Tables("ACC_W").Rows(0).Item("Stage4").ToString
                Stock5 = DS.Tables("ACC_W").Rows(0).Item("Stage5").ToString
            End If
            DS.Tables("ACC_W").Clear()

            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), GSQLConnection)
                Adapt.Fill(DS, "Ship_A")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), AccessConnection)
                AAdapt.Fill(DS, "Ship_A")
            End If
            ' No header row (for example a shipment number of 0) clears every header box instead
            ' of leaving the previous shipment's text.
            If DS.Tables("Ship_A").Rows.Count > 0 Then
                Txt02.Text = DS.Tables("Ship_A").Rows(0).Item("Txt02").ToString
                Txt07.Text = DS.Tables("Ship_A").Rows(0).Item("Txt07").ToString
                Txt09.Text = DS.Tables("Ship_A").Rows(0).Item("Txt09").ToString
                Txt14.Text = DS.Tables("Ship_A").Rows(0).Item("Txt14").ToString
                Txt12.Text = DS.Tables("Ship_A").Rows(0).Item("Txt12").ToString
                Txt13.Text = DS.Tables("Ship_A").Rows(0).Item("Txt13").ToString
                Txt18.Text = DS.Tables("Ship_A").Rows(0).Item("Txt18").ToString
            Else
                Txt02.Text = "" : Txt07.Text = "" : Txt14.Text = ""
                Txt12.Text = "" : Txt13.Text = "" : Txt09.Text = ""
                Txt18.Text = ""
            End If
            DS.Tables("Ship_A").Clear()

            If DatabaseType = True Then
                ' Only rows whose Stock equals Stock5 are listed, ordered by FromTard and then
                ' NumP.
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = '" & Stock5 & "' Order By [FromTard], [NumP]", GSQLConnection)
                Adapt.Fill(DS, "Ship_E_F")
                DG_Size()
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = '" & Stock5 & "' Order By [FromTard], [NumP]", AccessConnection)
                AAdapt.Fill(DS, "Ship_E_F")
                DG_Size()
            End If
            ' Columns 0, 10 and 11 (FrmTrd, Number, NumP) form the key that S_Save and the F8
            ' delete use. Columns 2 and 9 feed the parcel count, and column 6 feeds the weight.
            For i = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                .RowCount = .RowCount + 1
                .Item(0, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("FrmTrd").ToString
                .Item(1, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("ToTrd").ToString
                .Item(2, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumTrd").ToString
                .Item(3, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("DescA").ToString
                .Item(4, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("SNum").ToString
                .Item(5, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("TypeA").ToString
                .Item(6, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("SKgOne").ToString
                .Item(7, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("FNameA").ToString
                .Item(8, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("TNameA").ToString
                .Item(9, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("First").ToString
                .Item(10, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Number").ToString
                .Item(11, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumP").ToString
            Next
            DS.Tables("Ship_E_F").Clear()
            ' Leaves one empty row at the end as the entry row for the next parcel number.
            .RowCount = .RowCount + 1
            Call SumNumbers() : S_Enabled()
            Cursor = Cursors.Default
        End With
    End Sub
    ''' <summary>
    ''' Finds the typed parcel number among this shipment's rows not yet at Stock5, matching any row
    ''' whose FrmTrd..ToTrd range contains it. For example, 15 matches a row with FrmTrd 10 and
    ''' ToTrd 20. Each match overwrites the row at Row, appends a blank row and moves down, so
    ''' several matches fill consecutive rows. Nothing is written to the database until S_Save, so
    ''' typing the same number twice lists it twice.
    ''' </summary>
    Private Sub Check_Wafa(TextValue As String, Col As Integer, Row As Integer)
        On Error Resume Next : Dim i As Integer
        With DG
            ' Only the first two columns trigger a lookup, and empty text is ignored.
            If Col < 2 And TextValue <> "" Then
                If DatabaseType = True Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> '" & Stock5 & "' And ([FrmTrd] <= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & ") Order By [NumP]", GSQLConnection)
                    Adapt.Fill(DS, "Ship_E_F")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> '" & Stock5 & "' And ([FrmTrd] <= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & ") Order By [NumP]", AccessConnection)
                    AAdapt.Fill(DS, "Ship_E_F")
                End If
                If DS.Tables("Ship_E_F").Rows.Count > 0 Then
                    For i = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                        .Item(0, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("FrmTrd").ToString
                        .Item(1, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("ToTrd").ToString
                        .Item(2, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumTrd").ToString
                        .Item(3, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("DescA").ToString
                        .Item(4, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("SNum").ToString
                        .Item(5, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("TypeA").ToString
                        .Item(6, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("SKgOne").ToString
                        .Item(7, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("FNameA").ToString
                        .Item(8, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("TNameA").ToString
                        .Item(9, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("First").ToString
                        .Item(10, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("Number").ToString
                        .Item(11, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumP").ToString
                        .RowCount = .RowCount + 1
                        ' Advances the current cell to the newly added blank row, ready for the
                        ' next number.
                        Row = Row + 1 : DG.CurrentCell = DG.Rows(Row).Cells(0)
                    Next
                    Call SumNumbers()
                Else
                    ' No matching row shows a rejection message, and DG is left as it was.
                    MsgBox("هذا الطرد مرفوض ، إما غير موجود بالإرسالية ، أو أنه لإرسالية أخرى", vbExclamation, STitle)
                End If
                ' Clears every table in DS, not only Ship_E_F.
                DS.Clear()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Commits only when the editor is visible, then hides it. bDoNotEdit is cleared in every case,
    ''' so a later click does not commit again.
    ''' </summary>
    Private Sub PSetCellValue(Col As Integer, Row As Integer)
        On Error Resume Next
        With DG
            If Text1.Visible = True Then
                Call Check_Wafa(Text1.Text, Col, Row) : Text1.Visible = False
            End If
            bDoNotEdit = False
        End With
    End Sub
    ''' <summary>
    ''' Records the cell being edited. With A = 2 it lays Text1 over that cell with the cell's size
    ''' and colours and focuses it.
    ''' </summary>
    Private Sub Activation_Item(A As Byte)
        On Error Resume Next
        bDoNotEdit = True
        LastRow = DG.CurrentCell.RowIndex
        LastCol = DG.CurrentCell.ColumnIndex
        If A = 2 Then
            With DG
                Dim c As DataGridViewCell = .CurrentCell
                Dim rect As Rectangle = .GetCellDisplayRectangle(c.ColumnIndex, _
                     c.RowIndex, True)
                Text1.Size = .CurrentCell.Size
                ' Mirrors the cell's X offset across DG's width. With DG.Width 600, DG.Left 10,
                ' rect.Left 100 and rect.Width 60, Text1.Left is 600-60-100+10 = 450.
                Text1.Left = .Width - rect.Width - rect.Left + .Left
                Text1.Top = rect.Top + .Top
                Text1.BackColor = .CurrentCell.Style.BackColor
                Text1.ForeColor = .CurrentCell.Style.ForeColor
                Text1.Visible = True : Text1.Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' True only while DG_KeyDown's F2 call into pEditGrid runs.
    ''' </summary>
    Dim bF2Key As Boolean
    ''' <summary>
    ''' Only columns 0 and 1 are editable. Enter (13) and Escape (27) are left to DG_KeyDown.
    ''' </summary>
    Private Sub pEditGrid(KeyCode As Char, Col As Integer, Row As Integer)
        On Error Resume Next
        If Col > 1 Then Exit Sub
        If Asc(KeyCode) <> 13 And Asc(KeyCode) <> 27 Then
            ' DG_KeyDown passes Chr(Keys.F2), code 113, to start editing with the cell's current
            ' value. bF2Key tells it from a lowercase q typed through DG_KeyPress, which has the
            ' same code.
            If Asc(KeyCode) = Keys.F2 And bF2Key Then
                Call Activation_Item(2)
                Text1.Text = DG.Item(Col, Row).Value
                ' Puts the caret after the existing value.
                SendKeys.Send("{End}")
            Else
                ' Any other key opens an empty editor and replays the typed key into it through
                ' SendKeys, so the first character is not lost.
                Call Activation_Item(2) : Text1.Text = "" : SendKeys.Send(SendKeyText(KeyCode))
                SendKeys.Send("{End}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the header fields and Stage5 to Ship_A, then sets Stock5 on the Ship_F record of
    ''' every DG row, and finally reloads through Ref.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        Dim i As Integer
        Cursor = Cursors.WaitCursor
        Open_Net()
        ' An empty Txt14 stores today's date as dd/MM/yyyy in Stage5; otherwise Txt14's text is
        ' stored.
        If Txt14.Text = "" Then
            gStr = Format(Now.Date, "dd/MM/yyyy")
        Else
            gStr = Txt14.Text
        End If


        ' Single quotes are doubled so that typed text cannot end a SQL string literal;
        ' Text1_KeyPress also blocks typing them.
        Call Data_UpDate("Ship_A", "[Txt02] = '" & Replace(Txt02.Text, "'", "''") & "', [Txt07] = '" & Replace(Txt07.Text, "'", "''") & "', [Txt09] = '" & Replace(Txt09.Text, "'", "''") & "', [Txt14] = '" & Replace(Txt14.Text, "'", "''") & "', [Txt12] = '" & Replace(Txt12.Text, "'", "''") & "', [Txt13] = '" & Replace(Txt13.Text, "'", "''") & "', [Txt18] = '" & Replace(Txt18.Text, "'", "''") & "', [Stage5] = '" & Replace(gStr, "'", "''") & "'", " Where [Number] = " & Val(NumInv.Text))

        With DG
            ' Every DG row is sent, the blank entry row included; that row's key values evaluate
            ' to 0.
            For i = 0 To .RowCount - 1
                Call Data_UpDate("Ship_F", "[Stock] = '" & Stock5 & "'", " Where [Number] = " & Val(.Item(10, i).Value) & " And [FrmTrd] = " & Val(.Item(0, i).Value) & " And [NumP] = " & Val(.Item(11, i).Value))
            Next
        End With
        ' Ref reloads from the database, so DG afterwards lists only rows whose Stock is now
        ' Stock5.
        Cursor = Cursors.Default : Close_Net() : Call Ref()
    End Sub
    ''' <summary>
    ''' TQty sums column 2 times column 9, and KgAll sums column 6 rounded to 2 places. Rows (2, 3)
    ''' and (1, 4) give a count of 10; weights 1.234 and 2.5 give 3.73. The captions are added only
    ''' after the loop, so Val still reads plain numbers while summing.
    ''' </summary>
    Private Sub SumNumbers()
        On Error Resume Next
        Dim i As Integer
        TQty.Text = 0 : KgAll.Text = 0
        With DG
            ' Both branches build the same captions; an empty DG shows zeros.
            If DG.RowCount > 0 Then
                For i = 0 To DG.RowCount - 1
                    TQty.Text = Val(TQty.Text) + Val(.Item(2, i).Value) * Val(.Item(9, i).Value)
                    KgAll.Text = Val(KgAll.Text) + Val(.Item(6, i).Value)
                Next
                TQty.Text = "عدد الطرود = " & TQty.Text
                KgAll.Text = "الوزن الإجمالي = " & Math.Round(Val(KgAll.Text), 2)
            Else
                TQty.Text = "عدد الطرود = " & TQty.Text
                KgAll.Text = "الوزن الإجمالي = " & Math.Round(Val(KgAll.Text), 2)
            End If
        End With
    End Sub

#Region ":::::::::: ( Menu Click ) ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::"
    ''' <summary>
    ''' F10 saves only while the save button is enabled; F12 goes through the same exit prompt as
    ''' P01.
    ''' </summary>
    Private Sub FrmEA5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F10 And P02.Enabled = True Then
            S_Save()
        ElseIf e.KeyCode = Keys.F12 Then
            Call Cmd_Exit()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' City_TextChanged returns early while Is_SP is False, so assigning City here does not start a
    ''' reload. Ref runs once at the end, after Is_SP is set True.
    ''' </summary>
    Private Sub FrmEA5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Text(Txt09, "Ship_A", "Txt09") : Stock3 = ""
        Read_Text(Txt18, "Ship_A", "Txt18") : Stock4 = ""
        Is_SP = False : Read_Text(City, "ACC_W", "City") : Call Auto_Size()

        City.Text = Users_City : Stock5 = ""
        Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        Is_SP = True : Call Ref()
    End Sub

#Region ":::::::::: ( Menu Click ) ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::"
    ''' <summary>
    ''' Offers to save only when saving is enabled and Users_Check(3) passes; Cancel keeps the form
    ''' open.
    ''' </summary>
    Private Sub Cmd_Exit()
        Dim xx As Integer
        If P02.Enabled = True And Users_Check(3) = True Then
            xx = MsgBox("هل تريد حفظ الجدول قبل الإغلاق ؟", vbQuestion + vbAbortRetryIgnore + vbOKCancel, STitle)
            If xx = vbCancel Then
                Exit Sub
            Else
                ' S_Save runs only when the answer equals vbYes; any other answer closes without
                ' saving.
                Ok = True : Cursor = Cursors.WaitCursor : If xx = vbYes Then Call S_Save()
                Cursor = Cursors.Default
                If Ok = True Then Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Call Cmd_Exit()
    End Sub
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        Call S_Save()
    End Sub
    ''' <summary>
    ''' After confirmation, every Ship_F row of this shipment held at Stock5 goes back to Stock4,
    ''' then Ref reloads DG.
    ''' </summary>
    Private Sub P10_Click(sender As Object, e As EventArgs) Handles P10.Click
        On Error Resume Next
        If MsgBox("هل أنت متأكد من إلغاء التفريغ ؟", vbYesNo + vbCritical, STitle) = vbNo Then Exit Sub
        Cursor = Cursors.WaitCursor : Open_Net()
        Call Data_UpDate("Ship_F", "[Stock] = '" & Stock4 & "'", " Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = '" & Stock5 & "'")
        Cursor = Cursors.Default : Close_Net() : Call Ref()
    End Sub
    ''' <summary>
    ''' Loads the shipment header and its Stock5 rows into DS and passes them to Print_Crystal as
    ''' report 69. DS is cleared afterwards so later queries start empty.
    ''' </summary>
    Private Sub P12_Click(sender As Object, e As EventArgs) Handles P12.Click
        On Error Resume Next
        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = '" & Stock5 & "' Order By [FromTard], [NumP]", GSQLConnection)
            Adapt.Fill(DS, "Ship_E_F")
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] = '" & Stock5 & "' Order By [FromTard], [NumP]", AccessConnection)
            AAdapt.Fill(DS, "Ship_E_F")
        End If
        Call ClassReport.Print_Crystal(DS, 69, True)
        DS.Clear()
    End Sub
    ''' <summary>
    ''' Builds DG the same way as Ref, but from rows whose Stock is not Stock5, i.e. parcels not yet
    ''' recorded here. The header boxes and Stock values are not reloaded.
    ''' </summary>
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        On Error Resume Next
        Dim X, i As Integer
        With DG
            Cursor = Cursors.WaitCursor
            For X = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next X
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> '" & Stock5 & "' Order By [FromTard], [NumP]", GSQLConnection)
                Adapt.Fill(DS, "Ship_E_F")
                DG_Size()
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E_F] Where [NumInv] = " & Val(NumInv.Text) & " And [Stock] <> '" & Stock5 & "' Order By [FromTard], [NumP]", AccessConnection)
                AAdapt.Fill(DS, "Ship_E_F")
                DG_Size()
            End If
            For i = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                .RowCount = .RowCount + 1
                .Item(0, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("FrmTrd").ToString
                .Item(1, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("ToTrd").ToString
                .Item(2, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumTrd").ToString
                .Item(3, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("DescA").ToString
                .Item(4, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("SNum").ToString
                .Item(5, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("TypeA").ToString
                .Item(6, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("SKgOne").ToString
                .Item(7, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("FNameA").ToString
                .Item(8, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("TNameA").ToString
                .Item(9, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("First").ToString
                .Item(10, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Number").ToString
                .Item(11, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumP").ToString
            Next
            DS.Tables("Ship_E_F").Clear()
            .RowCount = .RowCount + 1
            Call SumNumbers() : S_Enabled()
            Cursor = Cursors.Default
        End With
    End Sub
    ''' <summary>
    ''' Exports DG to Excel. FilterIndex 1 selects .xlsx and 2 selects .xls, and both are passed
    ''' through to Create_Excel_File.
    ''' </summary>
    Private Sub P09_Click(sender As Object, e As EventArgs) Handles P09.Click
        With FrmMain.SaveFileDialog1
            .Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
            .FileName = ""
            .Title = "Save As ..."
            .InitialDirectory = ""
            .ValidateNames = False
            .ShowDialog()
        End With
        Cursor = Cursors.WaitCursor
        ' FileName is reset to empty before ShowDialog, so cancelling leaves it empty and skips
        ' the export.
        If FrmMain.SaveFileDialog1.FileName <> "" Then
            Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        End If
        Cursor = Cursors.Default
    End Sub
#End Region

    ''' <summary>
    ''' A new city needs its own shipment list and Stage values, so all three Stock values are reset
    ''' before Ref reads them again.
    ''' </summary>
    Private Sub City_TextChanged(sender As Object, e As EventArgs) Handles City.TextChanged
        If Is_SP = False Then Exit Sub
        Call Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        Text10.Text = Text10_List.Text : Stock3 = "" : Stock4 = "" : Stock5 = ""
        Call Ref()
    End Sub
    ''' <summary>
    ''' NumErs, NumInv and Text10_List must be filled in the same order, because they are kept
    ''' aligned purely by index.
    ''' </summary>
    Private Sub NumErs_TextChanged(sender As Object, e As EventArgs) Handles NumErs.TextChanged
        NumInv.SelectedIndex = NumErs.SelectedIndex
        Text10_List.SelectedIndex = NumErs.SelectedIndex
        Text10.Text = Text10_List.Text : Call Ref()
    End Sub
    Private Sub City_KeyDown(sender As Object, e As KeyEventArgs) Handles City.KeyDown, NumErs.KeyDown, Txt02.KeyDown, Txt07.KeyDown, Txt09.KeyDown, Txt12.KeyDown, Txt13.KeyDown, Txt14.KeyDown, Txt18.KeyDown
        ' Enter moves to the next control, as Tab does.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Enter commits the edit; when column 1 was edited, focus returns to column 0 of the current
    ''' row. Escape discards the edit. Up and Down commit and then pass the arrow on to DG.
    ''' </summary>
    Private Sub Text1_KeyDown(sender As Object, e As KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                Call PSetCellValue(LastCol, LastRow)
                DG.Focus()
                If LastCol = 1 Then
                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(0)
                End If
            Case Keys.Escape
                bDoNotEdit = False : Text1.Visible = False : DG.Focus()
            Case Keys.Up
                Call PSetCellValue(LastCol, LastRow) : DG.Focus()
                SendKeys.Send("{Up}")
            Case Keys.Down
                Call PSetCellValue(LastCol, LastRow) : DG.Focus()
                SendKeys.Send("{Down}")
        End Select
    End Sub
    ''' <summary>
    ''' F2 edits the current value. F8, with permission 43, returns the current row's Ship_F record
    ''' to Stock4, but only if it is at Stock5. It then drops the row from DG without reloading.
    ''' </summary>
    Private Sub DG_KeyDown(sender As Object, e As KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        With DG
            If .RowCount > 0 Then
                If e.KeyCode = Keys.F2 Then
                    bF2Key = True : Call pEditGrid(Chr(e.KeyCode), .CurrentCell.ColumnIndex, .CurrentCell.RowIndex) : bF2Key = False
                ElseIf e.KeyCode = Keys.F8 And Users_CheckL(43) = True Then
                    If MsgBox("هل أنت متأكد من الحذف ؟", vbYesNo + vbCritical, STitle) = vbNo Then Exit Sub
                    Call Data_UpDate("Ship_F", "[Stock] = '" & Stock4 & "'", " Where [Number] = " & Val(.Item(10, .CurrentRow.Index).Value) & " And [FrmTrd] = " & Val(.Item(0, .CurrentRow.Index).Value) & " And [NumP] = " & Val(.Item(11, .CurrentRow.Index).Value) & " And [Stock] = '" & Stock5 & "'")
                    DG.Rows.RemoveAt(.CurrentRow.Index) : Call SumNumbers()
                ElseIf e.KeyCode = Keys.Enter Then
                    e.SuppressKeyPress = True
                    If .CurrentCell.ColumnIndex < 1 Then
                        i = .CurrentCell.ColumnIndex
                        Do While i < .ColumnCount - 1
                            i = i + 1
                            If .Columns(i).Visible = True Then
                                DG.CurrentCell = DG.Rows(.CurrentRow.Index).Cells(i)
                                Exit Do
                            End If
                        Loop
                        If i = DG.ColumnCount - 1 Then
                            DG.CurrentCell = DG.Rows(.CurrentRow.Index + 1).Cells(0)
                        End If
                    Else
                        If .CurrentRow.Index + 1 <> .RowCount Then
                            .CurrentCell = .Rows(.CurrentRow.Index + 1).Cells(0)
                        End If
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Clicking anywhere in DG while the editor is open commits the edit to the recorded cell, not
    ''' the clicked one.
    ''' </summary>
    Private Sub DG_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        If bDoNotEdit = True Then Call PSetCellValue(LastCol, LastRow)
    End Sub
    ''' <summary>
    ''' Every character typed into DG goes to pEditGrid, which decides whether to open the editor.
    ''' </summary>
    Private Sub DG_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DG.KeyPress
        Call pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub
    ''' <summary>
    ''' Resets the pink-and-white row colours on every formatting event.
    ''' </summary>
    Private Sub DG_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Pink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub Text1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text1.KeyPress, Txt14.KeyPress, Txt02.KeyPress, Txt07.KeyPress, Txt09.KeyPress, Txt13.KeyPress, Txt12.KeyPress, Txt18.KeyPress
        ' Blocks apostrophes in the editor and the header boxes, which are later written into SQL
        ' string literals.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
End Class
