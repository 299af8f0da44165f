Imports ADODB
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Reflection.Assembly
''' <summary>
''' Form that lists accounts from a temporary table in the shared temp database. It is filled for a
''' chosen period, with debit and credit totals and balances below the grid. It opens account
''' details, filters, prints, exports to Excel, and drops its temporary table when it closes.
''' </summary>
Public Class FrmAN51
    '-------------------------------------------------------------------------------------------------------------*
    Private Sub Get_Fields()
        ' Errors are skipped here, so if Read_Records fails, the lists can be left holding only
        ' the Number entry added below.
        On Error Resume Next
        '-------------------------------------------------------------------------------------------------------------*
        Field_List.Items.Clear() : Width_List.Items.Clear()
        ' The four ListBoxes act as parallel arrays: entry n of each list describes the same grid
        ' column. They are all cleared together so their indexes stay in step.
        Caption1_List.Items.Clear() : Caption2_List.Items.Clear()
        '-------------------------------------------------------------------------------------------------------------*
        Field_List.Items.Add("Number") : Width_List.Items.Add("0")
        Caption1_List.Items.Add("") : Caption2_List.Items.Add("")
        '-------------------------------------------------------------------------------------------------------------*
        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 16)
        '-------------------------------------------------------------------------------------------------------------*
    End Sub
    ''' <summary>
    ''' Must run before Flex_Ref, because Flex_Ref splices STable into its query and formats the
    ''' grid from these field lists.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        '-------------------------------------------------------------------------------------------------------------*
        Get_Fields()

        ' Setting Width and Height raises SizeChanged, which lays out the grid and the totals bar
        ' from these new bounds.
        Me.Top = 20
        Me.Left = 20
        ' The width follows the main toolbar and the height follows the main form, each 40
        ' smaller, so the form sits inside the main window with a 20 pixel margin.
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub
    '--------------------------------------------------------------------------------*
    Private Sub FrmAN51_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Layout steps are independent, so one failing control size does not stop the rest.
        On Error Resume Next
        '---------------------------------------------------------------------------------------------------*
        Xi = GroupBox1.Width

        GroupBox1.Width = Me.Width - 40

        Xi = GroupBox1.Width - Xi

        DG.Width = DG.Width + Xi

        SMoney.Left = SMoney.Left + Xi
        SubTotal.Width = SubTotal.Width + Xi

        ' The grid takes whatever height is left after the toolbar, the group box, the totals bar
        ' and a fixed 62 pixels.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62

        ' The four total labels split the bar evenly. The Double quotient is stored in an Integer
        ' width, so 1001 / 4 = 250.25 becomes 250.
        Maden.Width = SubTotal.Width / 4
        Daen.Width = SubTotal.Width / 4
        RMaden.Width = SubTotal.Width / 4
        RDaen.Width = SubTotal.Width / 4
        '---------------------------------------------------------------------------------------------------*
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub S_Enabled()
        ' Button states depend on both the row count and the user permission codes passed to
        ' Users_CheckL. Flex_Ref calls this after binding, so RowCount reflects the new data.
        On Error Resume Next
        '---------------------------------------------------------------------------------------------------*
        If DG.RowCount > 0 Then
            ' Opening a record needs permission 02. Printing, export and P12 share permission 156.
            P04.Enabled = Users_CheckL(02)
            P06.Enabled = Users_CheckL(156)
            '----------------------------------------------------*
            P09.Enabled = Users_CheckL(156)
            '----------------------------------------------------*
            P10.Enabled = Users_CheckL(153)
            P12.Enabled = Users_CheckL(156)
        Else
            ' With an empty grid, every row-dependent button is turned off whatever the user's
            ' permissions.
            P04.Enabled = False
            P12.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
            P10.Enabled = False
        End If
        ' This runs after both branches, so P08 depends only on Users_CheckL(0) and never on the
        ' row count. The False set in the Else branch is always replaced.
        P08.Enabled = Users_CheckL(0)
        '---------------------------------------------------------------------------------------------------*
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub Flex_Ref()
        ' Any error jumps to the handler at the end, which closes the connection and restores the
        ' cursor.
        On Error GoTo Flex_Ref_Err
        '---------------------------------------------------------------------------------------------------*
        Me.Cursor = Cursors.WaitCursor
        '---------------------------------------------------------------------------------------------------*
        DataSet1.Clear()
        '---------------------------------------------------------------------------------------------------*
        TempCon.Open()
        '---------------------------------------------------------------------------------------------------*
        DG.DataBindings.Clear()
        ' The grid is fully unbound before the new fill, so it does not try to display the cleared
        ' table while it is being refilled.
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        '---------------------------------------------------------------------------------------------------*
        DataRc = New OleDbDataAdapter("SELECT [Number], " & STable & " FROM [" & TableName & "] Where [Number] > 0" & TSFilter & " Order By [Code]", TempCon)
        ' DataSet1 was cleared above, so this fill replaces the previous rows instead of adding to
        ' them.
        DataRc.Fill(DataSet1, TableName)
        '---------------------------------------------------------------------------------------------------*
        DG.DataSource = DataSet1
        DG.DataMember = TableName
        '---------------------------------------------------------------------------------------------------*
        S_Enabled()
        '---------------------------------------------------------------------------------------------------*
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)
        '---------------------------------------------------------------------------------------------------*
        If DG.RowCount > 0 Then
            '-----------------------------------------------------------------------------------------*
            DataRc = New OleDbDataAdapter("Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen, Sum([RMaden] * [SolM]) AS SRMaden, Sum([RDaen] * [SolM]) AS SRDaen FROM [" & (TableName) & "] Where [NoName] = False" & (TSFilter), TempCon)
            ' Each total weights its column by SolM. For example, rows with Maden 100 and SolM 2
            ' plus Maden 50 and SolM 1 give SMaden 250. This query filters on NoName = False, not
            ' on Number > 0, with the same TSFilter appended.
            DataRc.Fill(DataSet2, TableName)
            '-----------------------------------------------------------------------------------------*
            Maden.Text = "مجموع مدين : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0)("SMaden").ToString), Users_Digits)
            Daen.Text = "مجموع دائن : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0)("SDaen").ToString), Users_Digits)
            RMaden.Text = "رصيد مدين : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0)("SRMaden").ToString), Users_Digits)
            RDaen.Text = "رصيد دائن : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0)("SRDaen").ToString), Users_Digits)
            '-----------------------------------------------------------------------------------------*
            DataSet2.Clear()
            '-----------------------------------------------------------------------------------------*
        Else
            '-----------------------------------------------------------------------------------------*
            Maden.Text = "مجموع مدين : 0"
            Daen.Text = "مجموع دائن : 0"
            RMaden.Text = "رصيد مدين : 0"
            RDaen.Text = "رصيد دائن : 0"
            '-----------------------------------------------------------------------------------------*
        End If
        '-----------------------------------------------------------------------------------------*
        TempCon.Close()
        '---------------------------------------------------------------------------------------------------*
        Me.Cursor = Cursors.Default
        '---------------------------------------------------------------------------------------------------*
        Exit Sub
' Reached from any failure in the steps above. It leaves the grid with whatever was bound before
' the error.
Flex_Ref_Err:
        ' The error may come before TempCon.Open succeeds, so the connection is closed only if it
        ' is actually open.
        If TempCon.State = ConnectionState.Open Then TempCon.Close()
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description)
    End Sub
    '---------------------------------------------------------------------------------------------------*
    '---------------------------------------------------------------------------------------------------*
    Dim DataSet1 As New DataSet
    Dim DataSet2 As New DataSet
    ''' <summary>
    ''' Name of the temporary table, taken from TTi at load. It is used for the queries, the DataSet
    ''' table names and the DROP on close.
    ''' </summary>
    Dim TableName As String = ""
    '---------------------------------------------------------------------------------------------------*
    Private Sub FrmAN51_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form and F5 reloads the data with the current filter.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub FrmAN51_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '-------------------------------------------------------------------------------------------------------------*
        TableName = TTi
        '-------------------------------------------------------------------------------------------------------------*
        Auto_Size()
        '---------------------------------------------------------------------------------------------------*
        TSFilter = ""
        '-------------------------------------------------------------------------------------------------------------*
        SMoney.Text = SMoney.Text & tCodeR
        '-------------------------------------------------------------------------------------------------------------*
        Flex_Ref()
        '-------------------------------------------------------------------------------------------------------------*
        Me.Text = "الحسابات الجامدة - خلال الفترة من " & F_Date & " ولغاية " & T_Date
    End Sub
    '--------------------------------------------------------------------------------*
    Private Sub FrmAN51_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '---------------------------------------------------------------------------------------------------*
        If dbTemp.State = 1 Then dbTemp.Close()
        ' Points the shared ADODB connection at Temp.mdb under the application folder, the file
        ' that holds this form's temporary table.
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
        '---------------------------------------------------------------------------------------------------*
        dbTemp.Execute("Drop table [" & TableName & "]")
        dbTemp.Close()
        '---------------------------------------------------------------------------------------------------*
        DataSet1.Clear()
        '---------------------------------------------------------------------------------------------------*
    End Sub
    '--------------------------------------------------------------------------------*
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        '---------------------------------------------------------------------------------------------------*
        Me.Close()
        '---------------------------------------------------------------------------------------------------*
    End Sub
    '--------------------------------------------------------------------------------*
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        '-----------------------------------------------------------------------------------------------------*
        T_NumRec = 16
        '-----------------------------------------------------------------------------------------------------*
        FrmFilter.ShowDialog(Me)
        '-----------------------------------------------------------------------------------------------------*
        If PassGo Then
            ' SFilter is copied into this form's own field, so later refreshes keep using it even
            ' if another form changes SFilter.
            TSFilter = SFilter
            Flex_Ref()
        End If
        '-----------------------------------------------------------------------------------------------------*
    End Sub
    '---------------------------------------------------------------------------------------------------*************
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        ' Handles both the button and a double-click on the grid. With no rows it does nothing, so
        ' CurrentRow is never read on an empty grid.
        On Error Resume Next
        '-------------------------------------------------------------------------------------------------------------*
        If DG.RowCount = 0 Then Exit Sub
        '-------------------------------------------------------------------------------------------------------------*
        Dim F_Form_1 As New FrmAN1
        '-------------------------------------------------------------------------------------------------------------*
        tCodeR = ""
        ' tCodeR is cleared before opening the record form, and the grid is focused so CurrentRow
        ' is the row the user is on.
        DG.Focus()
        '-------------------------------------------------------------------------------------------------------------*
        New_Edit(0) = P04.Enabled 'يتحكم بالأدوات المقفلة 
        ' Is_Save(0) is reset so the grid reloads only if the opened form sets it back to True.
        Is_Save(0) = False 'لايتم الحفظ'
        '-------------------------------------------------------------------------------------------------------------*
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        '-------------------------------------------------------------------------------------------------------------*
        If Users_Check(10) = True Then
            '-------------------------------------------------------------------------------------------------------------*
            F_Form_1.Show(Me)
            '-------------------------------------------------------------------------------------------------------------*
        Else
            '-------------------------------------------------------------------------------------------------------------*
            F_Form_1.ShowDialog(Me)
            ' The modal form is disposed after it closes. The modeless form shown above stays open
            ' and owned by this form.
            F_Form_1.Dispose()
            '-------------------------------------------------------------------------------------------------------------*
        End If
        '-------------------------------------------------------------------------------------------------------------*
        If Is_Save(0) = True Then Flex_Ref()
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        '-------------------------------------------------------------------------------------------------------------*
        Header = "الحسابات الجامدة - خلال الفترة من " & F_Date & " ولغاية " & T_Date
        ' Header and Footer are shared values used by the printer class. The footer copies the
        ' four total labels exactly as they are currently shown.
        Footer = Maden.Text & "    " & Daen.Text & "    " & RMaden.Text & "    " & RDaen.Text
        '-------------------------------------------------------------------------------------------------------------*
        ClassPrinter.Print_DataGridView(DG)
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        ' Plain reload with the current filter and columns.
        Flex_Ref()
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        '-------------------------------------------------------------------------------------------------------------*
        T_NumRec = 16
        '-------------------------------------------------------------------------------------------------------------*
        FrmFixed.ShowDialog(Me)
        '-------------------------------------------------------------------------------------------------------------*
        If PassGo Then
            ' FrmFixed can change which fields are shown, so the field lists are rebuilt before
            ' the reload uses them.
            Get_Fields()
            Flex_Ref()
        End If
        '-------------------------------------------------------------------------------------------------------------*
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        ' The filter order matters: FilterIndex 1 means .xlsx and 2 means .xls, and that index is
        ' passed on to Create_Excel_File.
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' FileName is reset so that cancelling the dialog leaves it empty and the export below is
        ' skipped.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()

        Me.Cursor = Cursors.WaitCursor
        '---------------------------------------------------------------------------------------------------------------------------------------------------*
        If FrmMain.SaveFileDialog1.FileName <> "" Then
            ' Exports the grid as currently bound and filtered, not a fresh query.
            Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        End If
        '---------------------------------------------------------------------------------------------------------------------------------------------------*
        Me.Cursor = Cursors.Default
        '---------------------------------------------------------------------------------------------------------------------------------------------------*
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
        '---------------------------------------------------------------------------------------------------*
        If DG.RowCount > 0 Then
            '---------------------------------------------------------------------------------------------------*
            Dim F_Form_2 As New FrmAA2
            '------------------------------------------------------------------------------------*
            DG.Focus()
            '------------------------------------------------------------------------------------*
            If DatabaseType = True Then
                '---------------------------------------------------------------------------------------------------*
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = @Number"
                GSQLCmd.Parameters.Clear()
                GSQLCmd.Parameters.AddWithValue("@Number", DG.Item(0, DG.CurrentRow.Index).Value)
                ' When no row matches, tCode keeps whatever value it had before.
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                If GDR.HasRows Then
                    tCode = GDR("Code")
                End If
                GDR.Close()
                ' Parameters are cleared again so the next user of the shared command does not
                ' inherit @Number.
                GSQLCmd.Parameters.Clear()
            Else
                '---------------------------------------------------------------------------------------------------*
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = ?"
                AccessCmd.Parameters.Clear()
                AccessCmd.Parameters.AddWithValue("@Number", DG.Item(0, DG.CurrentRow.Index).Value)
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows Then
                    tCode = AccessDR("Code")
                End If
                AccessDR.Close()
                AccessCmd.Parameters.Clear()
            End If
            '------------------------------------------------------------------------------------*
            If Users_Check(10) = True Then
                '---------------------------------------------------------------------------------------------------*
                F_Form_2.Show(Me)
                '--------------------------------------------------------------------------------*
            Else
                '---------------------------------------------------------------------------------------------------*
                F_Form_2.ShowDialog(Me)
                '--------------------------------------------------------------------------------*
            End If
        End If
        '---------------------------------------------------------------------------------------------------*
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        ' Enter opens the selected account, just like a double-click.
        On Error Resume Next
        '---------------------------------------------------------------------------------------------------*
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            '---------------------------------------------------------------------------------------------------*
            e.SuppressKeyPress = True
            '---------------------------------------------------------------------------------------------------*
            Dim F_Form_1 As New FrmAN1
            '---------------------------------------------------------------------------------------------------*
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            '-------------------------------------------------------------------------------------------------------------*
            tCodeR = ""
            '-------------------------------------------------------------------------------------------------------------*
            New_Edit(0) = P04.Enabled
            ' Same steps as P04: the permission flag is passed on, the save flag is reset, and the
            ' grid reloads only if the child reports a save. This path does not dispose the modal
            ' form.
            Is_Save(0) = False
            ' With Show, the Is_Save check below runs as soon as the form appears. With ShowDialog
            ' it runs only after the form closes.
            If Users_Check(10) = True Then
                F_Form_1.Show(Me)
            Else
                F_Form_1.ShowDialog(Me)
            End If
            '---------------------------------------------------------------------------------------------------*
            If Is_Save(0) = True Then Flex_Ref()
            '---------------------------------------------------------------------------------------------------*
        End If
    End Sub
    '---------------------------------------------------------------------------------------------------*
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        '----------------------------------------------------------------------------------------------------------*
        DG.DefaultCellStyle.BackColor = Color.Violet
        ' Sets grid-wide colours, so rows alternate violet and white. Because it runs on every
        ' cell format event, it reapplies the same values each time.
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
        '----------------------------------------------------------------------------------------------------------*
    End Sub
    '----------------------------------------------------------------------------------------------------------*
    Dim i As Integer
    ''' <summary>
    ''' Xi holds the width change between SizeChanged steps.
    ''' </summary>
    Dim Xi As Integer
    '----------------------------------------------------------------------------------------------------------*
    Dim TSFilter As String
    ''' <summary>
    ''' Column list spliced into the grid SELECT in Flex_Ref. It is passed to Read_Records together
    ''' with the field lists.
    ''' </summary>
    Dim STable As String
    Dim LastCol As Integer
    Dim LastRow As Integer
    ''' <summary>
    ''' These ListBoxes are never placed on the form. They are only in-memory parallel lists of
    ''' field name, captions and width.
    ''' </summary>
    Dim Width_List As New ListBox
    Dim Field_List As New ListBox
    Dim Caption1_List As New ListBox
    Dim Caption2_List As New ListBox
    ''' <summary>
    ''' One adapter is reused for both the grid query and the totals query, and each one replaces it
    ''' with a new instance.
    ''' </summary>
    Dim DataRc As New OleDbDataAdapter
End Class
