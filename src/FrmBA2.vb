Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
''' <summary>
''' Lists rows of the Ship_A table in the grid DG, filtered by six search boxes plus an optional
''' extra filter string, and lets the user add, edit, delete, print and export them. Flex_Ref is the
''' central refresh: it rebuilds the Where clause with Reading_Record, appends TSFilter, loads the
''' query into DT bound to DG, then sets button states through S_Enabled and updates the count
''' label. Get_Fields fills the hidden list boxes and passes STable to Read_Records, and STable then
''' serves as the SELECT column list, so Get_Fields has to run before Flex_Ref. The shared flag
''' Is_SP gates refreshes triggered by City while Load fills the form. Add and edit hand their
''' parameters to FrmBN2 through shared values such as T_NumRec, Type_Code and Is_Save(2).
''' </summary>
Public Class FrmBA2
    ''' <summary>
    ''' Holds GroupBox1's old width, then the width change, inside FrmBA2_SizeChanged.
    ''' </summary>
    Dim Xi As Integer
    ''' <summary>
    ''' Cleared and reloaded on every Flex_Ref and cleared again when the form closes.
    ''' </summary>
    Dim DT As New DataTable
    ''' <summary>
    ''' These four hidden list boxes act as parallel string lists, matched by index to the grid
    ''' columns.
    ''' </summary>
    Dim Width_List As New ListBox
    Dim Field_List As New ListBox
    Dim Caption1_List As New ListBox
    Dim Caption2_List As New ListBox
    ''' <summary>
    ''' Extra SQL text appended straight after the Where clause; empty at Load and replaced by
    ''' SFilter only when the filter dialog leaves PassGo True.
    ''' </summary>
    Dim TSFilter As String
    Dim SWhere As String
    Dim STable As String

    ''' <summary>
    ''' Builds the clause into S1 as Like '%text%' tests on six columns, doubling single quotes in
    ''' each box; an empty box gives Like '%%', which still drops rows whose column is null.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next
        S1 = " Where [Customer] Like '%" & Customer.Text.Replace("'", "''") & "%' And [FNameA] Like '%" & FNameA.Text.Replace("'", "''") & _
                                    "%' And [TNameA] Like '%" & TNameA.Text.Replace("'", "''") & "%' And [NumErs] Like '%" & NumErs.Text.Replace("'", "''") & _
                                    "%' And [Note1] Like '%" & Note.Text.Replace("'", "''") & "%' And [City] Like '%" & City.Text.Replace("'", "''") & "%'"
        ' With Is_SP False only rows whose Number is 0 are matched.
        If Is_SP = False Then S1 = S1 & " And [Number] = 0"
    End Sub
    ''' <summary>
    ''' The lists are cleared first so repeated calls, such as after P08, do not append duplicates.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()

        ' Index 0 is reserved for Number, the first column of Flex_Ref's SELECT; width "0" and
        ' blank captions are what Flex_Size_Caption receives for that key column, which P03 and
        ' P04 read as column 0.
        Field_List.Items.Add("Number")
        Width_List.Items.Add("0")
        Caption1_List.Items.Add("")
        Caption2_List.Items.Add("")

        Call Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 5)

    End Sub
    ''' <summary>
    ''' Places the form 20 pixels in from the top left and sizes it from FrmMain's toolstrip width
    ''' and FrmMain's height, each less 40.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Call Get_Fields()
        Me.Top = 20 : Me.Left = 20
        Me.Width = My.Forms.FrmMain.ToolStrip1.Width - 40
        Me.Height = My.Forms.FrmMain.Height - 40
    End Sub

    ''' <summary>
    ''' Example: GroupBox1 800 wide and the form grows to 1000, so GroupBox1 becomes 960 and Xi is
    ''' 160; DG and SubTotal widen by 160, the right-hand boxes shift 160 and the middle group
    ''' shifts 80.
    ''' </summary>
    Private Sub FrmBA2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi

        DG.Width = DG.Width + Xi
        Label3.Left = Label3.Left + Xi
        Customer.Left = Customer.Left + Xi
        Label4.Left = Label4.Left + Xi

        FNameA.Left = FNameA.Left + Xi
        Label5.Left = Label5.Left + Xi
        TNameA.Left = TNameA.Left + Xi
        ' Xi / 2 is floating-point division; assigning it back to Left rounds to an Integer, so
        ' 80.5 becomes 80.
        Label1.Left = Label1.Left + (Xi / 2)
        NumErs.Left = NumErs.Left + (Xi / 2)

        Label2.Left = Label2.Left + (Xi / 2)
        City.Left = City.Left + (Xi / 2)
        Label6.Left = Label6.Left + (Xi / 2)
        Note.Left = Note.Left + (Xi / 2)

        SubTotal.Width = SubTotal.Width + Xi
        ' DG takes the height left after the toolstrip, group box, SubTotal and a 62-pixel margin.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        TQty.Width = SubTotal.Width / 3
    End Sub
    ''' <summary>
    ''' Buttons that act on rows are disabled when the grid is empty; otherwise they follow the
    ''' Users_CheckL results.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(53)

        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(54)
            P04.Enabled = Users_CheckL(52)
            P06.Enabled = Users_CheckL(55)
            P09.Enabled = Users_CheckL(55)
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
        End If
        ' Set after the If, so P08 ends up following Users_CheckL(0) whatever the row count.
        P08.Enabled = Users_CheckL(0)
        ' Checked last, so an empty City disables P05 even when the permission allows it.
        If City.Text = "" Then P05.Enabled = False
    End Sub

    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Call Reading_Record(SWhere)

        ' The grid is detached before DT is cleared and reloaded, then rebound to the fresh rows.
        DG.DataBindings.Clear() : DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()
        ' With On Error Resume Next the load keeps going past failures, so the error is cleared
        ' here and the check after loading reports only errors from this query.
        Err.Clear()
        If DatabaseType Then
            ' Query shape: SELECT [Number], <STable> FROM Ship_A <SWhere><TSFilter> Order By
            ' [NumErs], [Date]; TSFilter is appended with no separator added.
            GSQLCmd = New SqlCommand("SELECT [Number], " & STable & " FROM Ship_A" & SWhere & TSFilter & " Order By [NumErs], [Date]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
            Call S_Enabled()

        Else
            ' Same query through the OleDb connection when DatabaseType is False.
            AccessCmd = New OleDbCommand("SELECT [Number], " & STable & " FROM Ship_A" & SWhere & TSFilter & " Order By [NumErs], [Date]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
            Call S_Enabled()
        End If
        ' Applies widths and captions from the lists, which line up with the SELECT columns by
        ' index.
        Call Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)
        If DG.RowCount > 0 Then
            TQty.Text = "عدد الإرساليات : " & DG.Rows.Count
        Else
            TQty.Text = "عدد الإرساليات : 0"
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Pink rows alternating with white.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Pink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub FrmBA2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then Me.Close() : Exit Sub
        If e.KeyCode = Keys.F5 Then Call Flex_Ref() : Exit Sub
    End Sub

    ''' <summary>
    ''' Is_SP stays False while Read_Text fills Customer and City and City.Text is set, so
    ''' City_SelectedIndexChanged skips refreshing; a single Flex_Ref runs once it is True.
    ''' </summary>
    Private Sub FrmBA2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Is_SP = False
        Call Read_Text(Customer, "Ship_A", "Customer")
        Call Read_Text(City, "ACC_W", "City")
        TSFilter = ""
        Call Auto_Size()
        City.Text = Users_City
        Is_SP = True : Call Flex_Ref()
    End Sub

    Private Sub FrmBA2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()

    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close() : Exit Sub
    End Sub
    ''' <summary>
    ''' T_NumRec is set to 5 before FrmFilter opens; the filter and a refresh apply only if PassGo
    ''' comes back True.
    ''' </summary>
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        T_NumRec = 5 : My.Forms.FrmFilter.ShowDialog(Me)
        If PassGo Then TSFilter = SFilter : Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Confirmation is asked only when Users_Check(1) is True; otherwise deletion goes ahead as if
    ''' Yes was chosen.
    ''' </summary>
    Private Sub P03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        If Users_Check(1) Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, STitle)
        Else
            T_NumRec = MsgBoxResult.Yes
        End If
        If T_NumRec = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Call Open_Net()
            Dim MyROW As DataGridViewRow
            For Each MyROW In DG.SelectedRows
                ' PassGo is reset for each row, so one blocked row does not stop the others.
                PassGo = True
                Err.Clear()
                If PassGo Then
                    If DatabaseType Then
                        ' Reuses the command object created by the last Flex_Ref and changes only
                        ' its text; a row is kept if any Ship_E row has NumInv equal to its
                        ' Number.
                        GSQLCmd.CommandText = "SELECT * FROM Ship_E Where [NumInv] = " & DG.Item(0, MyROW.Index).Value
                        GDR = GSQLCmd.ExecuteReader
                        GDR.Read()
                        If GDR.HasRows Then PassGo = False : MsgBox("لا تستطيع حذف الإرسالية لارتباطها مع بيانات تعبئة تابعة لها", MsgBoxStyle.Exclamation, STitle)
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM Ship_E Where [NumInv] = " & DG.Item(0, MyROW.Index).Value
                        AccessDR = AccessCmd.ExecuteReader
                        AccessDR.Read()
                        If AccessDR.HasRows Then PassGo = False : MsgBox("لا تستطيع حذف الإرسالية لارتباطها مع بيانات تعبئة تابعة لها", MsgBoxStyle.Exclamation, STitle)
                        AccessDR.Close()
                    End If
                    ' An error from the check query also blocks deletion of that row.
                    If Err.Number <> 0 Then PassGo = False : MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
                End If

                If PassGo Then
                    ' Rows with the same Number are deleted from Ship_A through Ship_D, then the
                    ' grid row is removed locally instead of reloading.
                    Call Data_Delete("Ship_A", " Where [Number] = " & DG.Item(0, MyROW.Index).Value)
                    Call Data_Delete("Ship_B", " Where [Number] = " & DG.Item(0, MyROW.Index).Value)
                    Call Data_Delete("Ship_C", " Where [Number] = " & DG.Item(0, MyROW.Index).Value)
                    Call Data_Delete("Ship_D", " Where [Number] = " & DG.Item(0, MyROW.Index).Value)
                    DG.Rows.RemoveAt(MyROW.Index)
                End If
                ' Lets the UI repaint between rows of a long deletion.
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            Call Close_Net()
            If DG.RowCount > 0 Then
                TQty.Text = "عدد الإرساليات : " & DG.Rows.Count
            Else
                TQty.Text = "عدد الإرساليات : 0"
            End If
        End If
    End Sub
    ''' <summary>
    ''' If no Code option is checked, Type_Code keeps its previous value.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        Dim MyForm As New FrmBN2
        If Code1.Checked Then
            Type_Code = 1
        ElseIf Code2.Checked Then
            Type_Code = 2
        ElseIf Code3.Checked Then
            Type_Code = 3
        ElseIf Code4.Checked Then
            Type_Code = 4
        ElseIf Code5.Checked Then
            Type_Code = 5
        ElseIf Code6.Checked Then
            Type_Code = 6
        End If
        tCity = City.Text
        DG.Focus()
        ' Edit rights follow P04's state as set by S_Enabled.
        New_Edit(2) = P04.Enabled
        Is_Eng = Check1.Checked
        Is_Save(2) = False
        ' The Number of the current row tells FrmBN2 which record to open.
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        ' Users_Check(10) picks modeless Show over modal ShowDialog; the grid is refreshed when
        ' FrmBN2 leaves Is_Save(2) True.
        If Users_Check(10) Then MyForm.Show(Me) Else MyForm.ShowDialog(Me)
        If Is_Save(2) Then Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Sets the same shared values as P04, but with T_NumRec 0 and New_Edit(2) True instead of a
    ''' grid row.
    ''' </summary>
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim MyForm As New FrmBN2
        If Code1.Checked Then
            Type_Code = 1
        ElseIf Code2.Checked Then
            Type_Code = 2
        ElseIf Code3.Checked Then
            Type_Code = 3
        ElseIf Code4.Checked Then
            Type_Code = 4
        ElseIf Code5.Checked Then
            Type_Code = 5
        ElseIf Code6.Checked Then
            Type_Code = 6
        End If
        Is_Eng = Check1.Checked
        Is_Save(2) = False
        tCity = City.Text
        New_Edit(2) = True
        T_NumRec = 0
        If Users_Check(10) Then MyForm.Show(Me) Else MyForm.ShowDialog(Me)
        If Is_Save(2) Then Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Header and Footer are set before printing, with the footer taken from the count label.
    ''' </summary>
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Header = "* قائمة إرساليات الشحن *"
        Footer = TQty.Text
        Call ClassPrinter.Print_DataGridView(DG)
    End Sub
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Call Flex_Ref() : Exit Sub
    End Sub
    ''' <summary>
    ''' T_NumRec 5 is passed to FrmFixed; on PassGo the field lists are reloaded before refreshing
    ''' so the new column set is used.
    ''' </summary>
    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        T_NumRec = 5
        My.Forms.FrmFixed.ShowDialog(Me)
        If PassGo Then
            Call Get_Fields()
            Call Flex_Ref()
        End If
    End Sub
    ''' <summary>
    ''' FilterIndex 1 picks the xlsx format and 2 the xls format, and is passed on to
    ''' Create_Excel_File.
    ''' </summary>
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        My.Forms.FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' FileName is reset first, so cancelling leaves it empty and nothing is exported.
        My.Forms.FrmMain.SaveFileDialog1.FileName = ""
        My.Forms.FrmMain.SaveFileDialog1.Title = "Save As ..."
        My.Forms.FrmMain.SaveFileDialog1.InitialDirectory = ""
        My.Forms.FrmMain.SaveFileDialog1.ValidateNames = False
        My.Forms.FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If My.Forms.FrmMain.SaveFileDialog1.FileName <> "" Then Call Create_Excel_File(My.Forms.FrmMain.SaveFileDialog1.FileName, DG, My.Forms.FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Check1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        If Check1.Checked Then Check1.Text = "واجهة الفاتورة الإنكليزية" Else Check1.Text = "واجهة الفاتورة العربية"
    End Sub
    ''' <summary>
    ''' Skipped while Is_SP is False during Load.
    ''' </summary>
    Private Sub City_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles City.SelectedIndexChanged
        If Is_SP Then Call Flex_Ref()
    End Sub
    ''' <summary>
    ''' Enter in any search box runs the query.
    ''' </summary>
    Private Sub NumErs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumErs.KeyDown, City.KeyDown, TNameA.KeyDown, FNameA.KeyDown, Note.KeyDown, Customer.KeyDown
        If e.KeyCode = Keys.Enter Then Call Flex_Ref()
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        ' Same edit flow as P04; SuppressKeyPress keeps the grid from acting on Enter as well.
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            e.SuppressKeyPress = True
            Dim MyForm As New FrmBN2
            If Code1.Checked Then
                Type_Code = 1
            ElseIf Code2.Checked Then
                Type_Code = 2
            ElseIf Code3.Checked Then
                Type_Code = 3
            ElseIf Code4.Checked Then
                Type_Code = 4
            ElseIf Code5.Checked Then
                Type_Code = 5
            ElseIf Code6.Checked Then
                Type_Code = 6
            End If
            New_Edit(2) = P04.Enabled
            tCity = City.Text
            Is_Eng = Check1.Checked
            Is_Save(2) = False
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            If Users_Check(10) Then MyForm.Show(Me) Else MyForm.ShowDialog(Me)
            If Is_Save(2) Then Call Flex_Ref()
        End If

    End Sub
End Class
