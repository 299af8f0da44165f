Imports System.Data.OleDb
Public Class FrmAN52
    Dim i As Integer
    ''' <summary>
    ''' Xi holds how far GroupBox1's width changed in one resize, so the other controls can grow or
    ''' shrink by the same amount.
    ''' </summary>
    Dim Xi As Integer

    Dim DataSet1 As New DataSet
    Dim DataSet2 As New DataSet

    Dim TableName As String = ""
    ''' <summary>
    ''' Field_List, Width_List, Caption1_List and Caption2_List are parallel lists: the same index
    ''' in each describes one grid column.
    ''' </summary>
    Dim Width_List As New ListBox, Field_List As New ListBox
    ''' <summary>
    ''' TSFilter is pasted straight after "Where [Number] &gt; 0" and "Where [NoName] = False", so
    ''' it must be empty or begin with a space and a logical operator to keep the SQL valid.
    ''' </summary>
    Dim TSFilter As String
    ''' <summary>
    ''' STable is inserted as the column list after [Number] in the grid query.
    ''' </summary>
    Dim STable As String
    Dim LastCol As Integer, LastRow As Integer
    Dim Caption1_List As New ListBox, Caption2_List As New ListBox
    Dim DataRc As New OleDbDataAdapter

    ''' <summary>
    ''' Seeds index 0 of every list with the Number column at width 0, so columns added by
    ''' Read_Records come after it; 16 is the same record set number that P02 and P08 put in
    ''' T_NumRec.
    ''' </summary>
    Private Sub Get_Fields()
L_CF:
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()

        Field_List.Items.Add("Number")
        Width_List.Items.Add("0")
        Caption1_List.Items.Add("")
        Caption2_List.Items.Add("")

        Call Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 16)
    End Sub

    ''' <summary>
    ''' Loads the column setup before the first query, then sizes the form to the main window with a
    ''' 20-pixel margin on each side, hence the 40 subtracted.
    ''' </summary>
    Private Sub Auto_Size()
LRR:
        On Error Resume Next
        Get_Fields()
        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub

    Private Sub FrmAN52_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
L_2:
        On Error Resume Next

        ' Example: the box is 800 wide and the form becomes 900, so the box becomes 860, Xi is 60,
        ' DG widens by 60 and SMoney moves 60 to the right.
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi

        DG.Width = DG.Width + Xi
        SMoney.Left = SMoney.Left + Xi
        SubTotal.Width = SubTotal.Width + Xi

        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62

        ' The four total labels split SubTotal's width equally; / gives a Double that is rounded
        ' when assigned, so a width of 803 gives each label 201.
        Maden.Width = SubTotal.Width / 4
        Daen.Width = SubTotal.Width / 4
        RMaden.Width = SubTotal.Width / 4
        RDaen.Width = SubTotal.Width / 4
    End Sub

    ''' <summary>
    ''' Grid actions depend on having rows and on the user's permissions, while P08 is set after the
    ''' If, so it follows its permission even when the grid is empty.
    ''' </summary>
    Private Sub S_Enabled()
L_E:
        On Error Resume Next
        If DG.RowCount > 0 Then
            P04.Enabled = Users_CheckL(2)
            P06.Enabled = Users_CheckL(156)
            P09.Enabled = Users_CheckL(156)
            P10.Enabled = Users_CheckL(153)
            P12.Enabled = Users_CheckL(156)
        Else
            P04.Enabled = False
            P12.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
            P10.Enabled = False
        End If
        P08.Enabled = Users_CheckL(0)
    End Sub

    Private Sub Flex_Ref()
F_R:
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        ' The old rows and the grid binding are cleared before the new adapter fills DataSet1
        ' again, so the grid is rebound to fresh data.
        DataSet1.Clear()
        TempCon.Open()
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DataRc = New OleDbDataAdapter("SELECT [Number], " & STable & " FROM [" & TableName & "] " & _
        "Where [Number] > 0" & TSFilter & " Order By [Code]", TempCon)
        ' Err is cleared first so the check below reports only a failure of Fill.
        Err.Clear()
        DataRc.Fill(DataSet1, TableName)
        If Err.Number <> 0 Then MsgBox(Err.Description) : Err.Clear()
        DG.DataSource = DataSet1
        DG.DataMember = TableName
        ' S_Enabled runs after binding because it reads DG.RowCount.
        S_Enabled()
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)

        If DG.RowCount > 0 Then
            ' Each total multiplies by [SolM] and filters on [NoName] = False rather than the
            ' grid's [Number] > 0, so the totals and the visible rows are chosen by different
            ' conditions.
            DataRc = New OleDbDataAdapter("Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen, Sum([RMaden] * [SolM]) AS SRMaden, " & _
            "Sum([RDaen] * [SolM]) AS SRDaen FROM [" & TableName & "] Where [NoName] = False" & TSFilter, TempCon)
            Err.Clear()
            DataRc.Fill(DataSet2, TableName)
            ' On failure the labels are blanked; the reads below still run under On Error Resume
            ' Next.
            If Err.Number <> 0 Then MsgBox(Err.Description) : Err.Clear() : Maden.Text = "" : Daen.Text = "" : RMaden.Text = "" : RDaen.Text = ""

            ' A Sum over no matching rows returns DBNull, whose ToString is empty, so Val yields
            ' 0; the result is rounded to Users_Digits places.
            Maden.Text = "مجموع مدين : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0).Item("SMaden").ToString), Users_Digits)
            Daen.Text = "مجموع دائن : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0).Item("SDaen").ToString), Users_Digits)
            RMaden.Text = "رصيد مدين : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0).Item("SRMaden").ToString), Users_Digits)
            RDaen.Text = "رصيد دائن : " & Math.Round(Val(DataSet2.Tables(TableName).Rows(0).Item("SRDaen").ToString), Users_Digits)
            ' DataSet2 is cleared so the next Fill does not add a second row and Rows(0) stays the
            ' current totals.
            DataSet2.Clear()
        Else
            Maden.Text = "مجموع مدين : 0"
            Daen.Text = "مجموع دائن : 0"
            RMaden.Text = "رصيد مدين : 0"
            RDaen.Text = "رصيد دائن : 0"
        End If

        TempCon.Close()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FrmAN52_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
L_KD:
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Call Flex_Ref()
        End If
    End Sub

    Private Sub FrmAN52_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
L_FramesLoad:
        ' TableName must be set before Flex_Ref runs, because both queries read from it.
        TableName = TTi
        Call Auto_Size()

        TSFilter = ""
        ' tCodeR is appended to the label text that the designer gave SMoney.
        SMoney.Text = SMoney.Text & tCodeR

        Call Flex_Ref()
        Me.Text = "الحسابات الأكثر حركة - خلال الفترة من " & F_Date & " ولغاية " & T_Date
    End Sub

    ''' <summary>
    ''' Drops this form's temporary table from Temp\Temp.mdb under the startup folder; dbTemp is
    ''' closed first if open so it can be reopened with that path.
    ''' </summary>
    Private Sub FrmAN52_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dbTemp.State = ConnectionState.Open Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
        dbTemp.Execute("Drop table [" & TableName & "]")
        dbTemp.Close()
        DataSet1.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
L_P02:
        ' The filter dialog reports through the shared PassGo and SFilter values; the grid is
        ' refreshed only when PassGo is set.
        T_NumRec = 16
        FrmFilter.ShowDialog(Me)
        If PassGo Then
            TSFilter = SFilter
            Call Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the button and a grid double-click; opens FrmAN1 for the row's Number (column 0),
    ''' with edit rights taken from P04.Enabled.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
L_P04:
        On Error Resume Next

        If DG.RowCount = 0 Then Exit Sub
        Dim FA1 = New FrmAN1
        tCodeR = ""
        DG.Focus()
        New_Edit(0) = P04.Enabled
        Is_Save(0) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)

        ' Users_Check(10) picks a modeless window; Show returns at once, so Is_Save(0) is still
        ' False below and the grid is refreshed only in the modal case.
        If Users_Check(10) Then
            FA1.Show(Me)
        Else
            FA1.ShowDialog(Me)
        End If

        If Is_Save(0) Then Call Flex_Ref()
    End Sub

    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
L_P06:
        ' Header and Footer are shared values set before Print_DataGridView is called; the footer
        ' carries the four total labels.
        Header = "الحسابات الأكثر حركة - خلال الفترة من " & F_Date & " ولغاية " & T_Date
        Footer = Maden.Text & "    " & Daen.Text & "    " & RMaden.Text & "    " & RDaen.Text
        Call Print_DataGridView(DG)
    End Sub

    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
L_P07:
        Call Flex_Ref()
    End Sub

    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
L_P08:
        T_NumRec = 16
        FrmFixed.ShowDialog(Me)
        If PassGo Then
            ' After the column setup changes, the lists are rebuilt before the query so STable and
            ' the captions match.
            Call Get_Fields()
            Call Flex_Ref()
        End If
    End Sub

    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
L_P09:
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        ' FileName is reset beforehand, so a cancelled dialog leaves it empty and no file is
        ' written; FilterIndex 1 means .xlsx and 2 means .xls.
        FrmMain.SaveFileDialog1.ShowDialog()

        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
L_P10:
        ' Looks up the account Code for the row's Number, through the SQL reader or the Access
        ' reader as DatabaseType selects, and stores it in tCode for FrmAA2; if no row matches,
        ' tCode keeps its previous value.
        If DG.RowCount > 0 Then
            Dim F_A2 = New FrmAA2
            DG.Focus()
            If DatabaseType Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & Val(DG.Item(0, DG.CurrentRow.Index).Value)
                GDR = GSQLCmd.ExecuteReader()
                GDR.Read()
                If GDR.HasRows Then tCode = GDR.Item("Code")
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & Val(DG.Item(0, DG.CurrentRow.Index).Value)
                AccessDR = AccessCmd.ExecuteReader()
                AccessDR.Read()
                If AccessDR.HasRows Then tCode = AccessDR.Item("Code")
                AccessDR.Close()
            End If
            If Users_Check(10) Then
                F_A2.Show(Me)
            Else
                F_A2.ShowDialog(Me)
            End If
        End If
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
L_KD:
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' Suppressing the key stops the grid from moving down a row, so CurrentRow stays on
            ' the row being opened; the rest repeats the P04 path.
            e.SuppressKeyPress = True
            Dim FA1 = New FrmAN1
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            tCodeR = ""
            New_Edit(0) = P04.Enabled
            Is_Save(0) = False

            If Users_Check(10) Then
                FA1.Show(Me)
            Else
                FA1.ShowDialog(Me)
            End If

            If Is_Save(0) Then Call Flex_Ref()
        End If
    End Sub

    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        ' Sets the grid-wide colours on every cell formatting event; the values are the same each
        ' time.
        DG.DefaultCellStyle.BackColor = Color.PaleGreen
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

End Class
