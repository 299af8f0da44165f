' Lists shipment receipt notices from the Ship_E table in a grid, against either SQL Server or
' Access depending on DatabaseType, and lets the user add, edit, delete, filter, print and export
' them. Reading_Record turns the date range, name, city, checkbox and NumErs controls into a WHERE
' clause. Flex_Ref appends the saved filter to that clause, reloads the shared DT table and
' rebinds DG. Get_Fields must run before the first Flex_Ref, because STable and the four parallel
' lists supply the column list and grid layout. Is_SP stays False during Load so that City changes
' made there do not trigger reloads.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmBA3
    Dim Xi As Integer
    Dim DS As New DataSet
    Dim DT As New DataTable
    Dim NumInv As New ComboBox
    Dim Width_List As New ListBox
    Dim Field_List As New ListBox
    Dim Text10_List As New ListBox
    Dim Adapt As New SqlDataAdapter
    Dim Caption1_List As New ListBox
    Dim Caption2_List As New ListBox
    Dim AAdapt As New OleDbDataAdapter
    Dim TSFilter As String
    Dim SWhere As String
    Dim STable As String

    ''' <summary>
    ''' S1 is rebuilt on every call. SQL Server gets quoted dates and Access gets #-delimited dates.
    ''' Single quotes in user text are doubled so the string literals stay closed.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next

        If DatabaseType Then
            S1 = " Where [Date] Between '" & Format(FDate.Value, R_Date) & "' And '" & Format(TDate.Value, R_Date) & "' And [FNameA] Like '%" & Replace(FNameA.Text, "'", "''") & "%' And [TNameA] Like '%" & Replace(TNameA.Text, "'", "''") & "%'"
        Else
            S1 = " Where [Date] Between #" & Format(FDate.Value, R_Date) & "# And #" & Format(TDate.Value, R_Date) & "# And [FNameA] Like '%" & Replace(FNameA.Text, "'", "''") & "%' And [TNameA] Like '%" & Replace(TNameA.Text, "'", "''") & "%'"
        End If

        ' The two checkboxes add opposite conditions on FromTard, so checking both yields no rows.
        If Check1.Checked = True Then S1 = S1 & " And [FromTard] <> 0"
        If Check2.Checked = True Then S1 = S1 & " And [FromTard] = 0"
        If City.Text <> "" Then S1 = S1 & " And [City] = '" & Replace(City.Text, "'", "''") & "'"
        If NumErs.Text <> "" Then S1 = S1 & " And [NumErs] = '" & Replace(NumErs.Text, "'", "''") & "'"
        ' While Is_SP is False, which is true for the Flex_Ref call inside Load, the result is
        ' limited to rows whose [Number] is 0.
        If Is_SP = False Then S1 = S1 & " And [Number] = 0"
    End Sub

    ''' <summary>
    ''' Index 0 of every list describes the leading [Number] column that Flex_Ref always selects
    ''' first. Width 0 and empty captions keep that column hidden. Read_Records then appends the
    ''' rest for layout 12, the same number that P02 and P08 pass through T_NumRec.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        Field_List.Items.Add("Number")
        Width_List.Items.Add("0")
        Caption1_List.Items.Add("")
        Caption2_List.Items.Add("")

        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 12)
    End Sub

    Private Sub Auto_Size()
        On Error Resume Next
        Get_Fields()

        Me.Top = 20
        Me.Left = 20
        ' The size follows FrmMain's toolstrip width and window height with a 20-pixel margin on
        ' each side, and this raises SizeChanged.
        Me.Width = My.Forms.FrmMain.ToolStrip1.Width - 40
        Me.Height = My.Forms.FrmMain.Height - 40
    End Sub

    Private Sub FrmBA3_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next

        ' Xi first holds the old group width and then the growth. For example, 900 to 1000 gives
        ' Xi = 100. DG, SubTotal and Label4/Label5 move or grow by 100, while the name, city and
        ' NumErs boxes share the growth as 50 each.
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label4.Left = Label4.Left + Xi
        FNameA.Left = FNameA.Left + (Xi / 2)
        FNameA.Width = FNameA.Width + (Xi / 2)
        Label5.Left = Label5.Left + Xi
        TNameA.Left = TNameA.Left + (Xi / 2)
        TNameA.Width = TNameA.Width + (Xi / 2)
        Label1.Left = Label1.Left + (Xi / 2)
        NumErs.Width = NumErs.Width + (Xi / 2)
        Label2.Left = Label2.Left + (Xi / 2)
        City.Width = City.Width + (Xi / 2)
        SubTotal.Width = SubTotal.Width + Xi
        ' The grid takes the height left after the toolbar, filter group and subtotal strip, with
        ' 62 pixels reserved for borders.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        TQty.Width = SubTotal.Width / 3
    End Sub

    Private Sub S_Enabled()
        On Error Resume Next

        ' New-record rights do not depend on rows. Every other button is enabled only when the
        ' grid has rows and the matching right check passes.
        P05.Enabled = Users_CheckL(63)
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(64)
            P04.Enabled = Users_CheckL(62)
            P06.Enabled = Users_CheckL(65)
            P09.Enabled = Users_CheckL(65)
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
        End If
        ' This runs after the If, so P08 always ends up following Users_CheckL(0), whatever the
        ' row count.
        P08.Enabled = Users_CheckL(0)

    End Sub

    Private Sub Flex_Ref()
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor
        Reading_Record(SWhere)

        ' The grid is fully unbound before DT.Clear, so the grid is not bound to the table while
        ' its rows are removed and refilled.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing

        DT.Clear()

        If DatabaseType Then
            ' TSFilter is appended straight after the WHERE clause, so any filter text must
            ' continue that clause. Rows are ordered by City, NumErs and NumB.
            GSQLCmd = New SqlCommand("SELECT [Number], " & STable & " FROM Ship_E" & SWhere & TSFilter & " Order By [City], [NumErs], [NumB]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader()
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()

            ' Button states are set after the reload because they depend on DG.RowCount.
            S_Enabled()
        Else
            AccessCmd = New OleDbCommand("SELECT [Number], " & STable & " FROM Ship_E" & SWhere & TSFilter & " Order By [City], [NumErs], [NumB]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()

            S_Enabled()
        End If

        ' Applies the captions and widths from Get_Fields to the new columns. This works because
        ' the lists and the SELECT share the same column order.
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)

        If DG.RowCount > 0 Then
            TQty.Text = "عدد الإشعارات : " & DG.Rows.Count

        Else
            TQty.Text = "عدد الإشعارات : 0"

        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.PaleTurquoise
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub FrmBA3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form and F5 reloads with the current criteria.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Exit Sub

        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub

    Private Sub FrmBA3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Is_SP = False

        ' The default range runs from one month before today to today. Get_Dates may replace it
        ' when Users_Check(6) is set.
        TDate.Value = Now.Date

        Read_Text(City, "ACC_W", "City")
        Auto_Size()

        City.Text = Users_City

        ' Fills NumErs with the numbers for the user's city, and fills NumInv and Text10_List in
        ' parallel by index.
        Read_NumErs(NumErs, NumInv, Text10_List, City.Text)

        FDate.Value = DateAdd("M", -1, Now.Date)
        If Users_Check(6) = True Then
            Get_Dates(FDate.Value, TDate.Value, "Ship_E")
        End If

        TSFilter = ""
        Flex_Ref()

        ' From here on, City changes reload the grid and Reading_Record no longer forces [Number]
        ' = 0.
        Is_SP = True
    End Sub

    Private Sub FrmBA3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' T_NumRec carries the screen number 12 to the shared filter dialog. PassGo reports
        ' whether the dialog was accepted and SFilter carries the chosen condition.
        T_NumRec = 12
        My.Forms.FrmFilter.ShowDialog(Me)
        If PassGo = True Then
            TSFilter = SFilter
            Flex_Ref()
        End If
    End Sub

    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        Dim Ro As DataGridViewRow
        ' T_NumRec first holds the message box result, where 6 means Yes. When no confirmation is
        ' required, 6 is assigned directly, so the deletion proceeds.
        If Users_Check(1) = True Then T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle) Else T_NumRec = 6
        If T_NumRec = 6 Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            For Each Ro In DG.SelectedRows
                ' Column 0 is the hidden [Number] key. T_NumRec is reused here to hold it for the
                ' remaining queries.
                T_NumRec = DG.Item(0, Ro.Index).Value
                If DatabaseType = True Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & T_NumRec, GSQLConnection)
                    Adapt.Fill(DS, "Ship_E")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & T_NumRec, AccessConnection)
                    AAdapt.Fill(DS, "Ship_E")
                End If
                ' Num_G links the notice to its ACC_E entry. Rows(0) is the current notice only
                ' because DS.Clear at the end of each pass empties the tables first. Without that
                ' clear, a second selected row would read the first row's data again.
                tNumInv = Val(DS.Tables("Ship_E").Rows(0)("Num_G").ToString)
                If DatabaseType = True Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & tNumInv & " Order By [Num]", GSQLConnection)
                    Adapt.Fill(DS, "ACC_E")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & tNumInv & " Order By [Num]", AccessConnection)
                    AAdapt.Fill(DS, "ACC_E")
                End If
                ' Each ACC_E line goes to Make_HR with its amount negated, Maden when it is
                ' nonzero and Daen otherwise. The flag is True for Maden, so a line with Maden 250
                ' passes -250.
                For I As Integer = 0 To DS.Tables("ACC_E").Rows.Count - 1
                    If Val(DS.Tables("ACC_E").Rows(I)("Maden").ToString) <> 0 Then
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(I)("Maden").ToString), Val(DS.Tables("ACC_E").Rows(I)("SolM").ToString), DS.Tables("ACC_E").Rows(I)("Money").ToString, True, DS.Tables("ACC_E").Rows(I)("Code").ToString)
                    Else
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(I)("Daen").ToString), Val(DS.Tables("ACC_E").Rows(I)("SolM").ToString), DS.Tables("ACC_E").Rows(I)("Money").ToString, False, DS.Tables("ACC_E").Rows(I)("Code").ToString)
                    End If
                Next I
                ' The ledger rows are deleted first, then the notice and its Ship_F rows, all
                ' under the same number.
                Data_Delete("ACC_D", " Where [Number] = " & tNumInv)
                Data_Delete("ACC_E", " Where [Number] = " & tNumInv)
                Data_Delete("Ship_E", " Where [Number] = " & T_NumRec)

                Data_Delete("Ship_F", " Where [Number] = " & T_NumRec)

                DS.Clear()

                DG.Rows.RemoveAt(Ro.Index)

                ' DoEvents keeps the form repainting while many selected rows are deleted.
                Application.DoEvents()
            Next

            Me.Cursor = Cursors.Default
            Close_Net()

            ' The count label is updated from the grid directly instead of through a re-query.
            If DG.RowCount > 0 Then
                TQty.Text = "عدد الإشعارات : " & DG.Rows.Count
            Else
                TQty.Text = "عدد الإشعارات : 0"
            End If
        End If
    End Sub

    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub

        Dim An As New FrmBN3
        tCity = City.Text
        tNumErs = NumErs.Text
        DG.Focus()
        ' The editor reads its mode from the shared slot 9: edit rights follow P04's state and
        ' T_NumRec names the record. The editor sets Is_Save(9) when it saves, and this form then
        ' reloads.
        New_Edit(9) = P04.Enabled
        Is_Save(9) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        ' Users_Check(10) chooses a modeless editor over a modal one.
        If Users_Check(10) = True Then
            An.Show(Me)
        Else
            An.ShowDialog(Me)
        End If
        If Is_Save(9) = True Then Flex_Ref()
    End Sub

    Private Sub P05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next

        Dim An As New FrmBN3
        Is_Save(9) = False
        tCity = City.Text
        New_Edit(9) = True
        ' Here T_NumRec is 0 and New_Edit(9) is True, unlike the edit paths, which pass the
        ' selected Number.
        T_NumRec = 0
        tNumErs = NumErs.Text
        If Users_Check(10) = True Then
            An.Show(Me)
        Else
            An.ShowDialog(Me)
        End If

        If Is_Save(9) = True Then Flex_Ref()

    End Sub

    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        ' Header and Footer are shared values read by the printer class, so they must be set
        ' before Print_DataGridView.
        Header = "* قائمة إشعارات استلام البضائع *"
        Footer = TQty.Text
        ClassPrinter.Print_DataGridView(DG)
    End Sub

    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()
    End Sub

    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        T_NumRec = 12
        My.Forms.FrmFixed.ShowDialog(Me)
        If PassGo = True Then
            ' After the field layout dialog is accepted, the lists and STable are rebuilt before
            ' the re-query so that columns and captions match.
            Get_Fields()
            Flex_Ref()
        End If
    End Sub

    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        My.Forms.FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        My.Forms.FrmMain.SaveFileDialog1.FileName = ""
        My.Forms.FrmMain.SaveFileDialog1.Title = "Save As ..."
        My.Forms.FrmMain.SaveFileDialog1.InitialDirectory = ""
        My.Forms.FrmMain.SaveFileDialog1.ValidateNames = False
        My.Forms.FrmMain.SaveFileDialog1.ShowDialog()

        Me.Cursor = Cursors.WaitCursor
        ' An empty file name, as after a cancelled dialog, skips the export. FilterIndex 1 selects
        ' the .xlsx entry and 2 the .xls entry.
        If My.Forms.FrmMain.SaveFileDialog1.FileName <> "" Then Create_Excel_File(My.Forms.FrmMain.SaveFileDialog1.FileName, DG, My.Forms.FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub City_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles City.TextChanged
        If Is_SP = False Then Exit Sub
        ' Changing the city reloads the NumErs list and its parallel lists for that city, then
        ' refreshes the grid.
        Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        Text10.Text = Text10_List.Text
        Flex_Ref()
    End Sub

    Private Sub NumErs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged
        ' NumInv and Text10_List are kept on the same index as NumErs so that the parallel entries
        ' stay aligned.
        NumInv.SelectedIndex = NumErs.SelectedIndex
        Flex_Ref()
        Text10_List.SelectedIndex = NumErs.SelectedIndex
        Text10.Text = Text10_List.Text
        Flex_Ref()
    End Sub

    Private Sub FNameA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FNameA.KeyDown, TNameA.KeyDown, FDate.KeyDown, TDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Flex_Ref()
        End If
    End Sub

    Private Sub Check1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged, Check2.CheckedChanged
        Flex_Ref()
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' Suppressing Enter stops the grid moving to the next row, so CurrentRow is still the
            ' row the user pressed Enter on.
            e.SuppressKeyPress = True
            Dim An As New FrmBN3
            tCity = City.Text
            tNumErs = NumErs.Text

            New_Edit(9) = P04.Enabled
            Is_Save(9) = False
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            If Users_Check(10) = True Then
                An.Show(Me)
            Else
                An.ShowDialog(Me)
            End If
            If Is_Save(9) = True Then Flex_Ref()
        End If

    End Sub

End Class
