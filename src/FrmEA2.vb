''' <summary>
''' Lists the rows of table Ship_G in the grid DG, filtered by a date range, text boxes and an
''' optional extra filter, and offers buttons to add, edit, delete, print and export Excel. Load
''' sets the dates, calls Auto_Size (which runs Get_Fields to fill four parallel column lists), then
''' Flex_Ref. Flex_Ref builds the WHERE text through Reading_Record, loads the query into DT, binds
''' it to DG, applies captions and widths from the lists, and calls S_Enabled to set the buttons.
''' Add and edit hand the record to FrmEN2 through the shared New_Edit(13), Is_Save(13) and
''' T_NumRec, and refresh the grid when Is_Save(13) comes back True.
''' </summary>
Public Class FrmEA2
    Dim Xi As Integer
    Dim DT As New DataTable
    Dim Width_List As New ListBox
    Dim Field_List As New ListBox
    Dim Caption1_List As New ListBox
    Dim Caption2_List As New ListBox
    Dim TSFilter As String
    Dim SWhere As String
    Dim STable As String

    ''' <summary>
    ''' Writes a WHERE clause into S1. SQL Server takes quoted date literals, while Access needs
    ''' them between # marks. Every typed value has its single quotes doubled so it cannot end the
    ''' string literal early.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next
        If DatabaseType = True Then
            S1 = " Where [Date] Between '" &
            Format(FDate.Value, R_Date) &
            "' And '" & Format(TDate.Value, R_Date) & "'"
        Else
            S1 = " Where [Date] Between #" &
            Format(FDate.Value, R_Date) &
            "# And #" & Format(TDate.Value, R_Date) & "#"
        End If
        ' An empty box gives Like '%%', which matches any non-null value, so blank boxes do not
        ' narrow the list. For example, "12" in SNumRec matches NumRec 112 and 1203. The SName box
        ' is tested against [Name] and Name1 against [SName].
        S1 = S1 & " And [Name] Like '%" & Replace(SName.Text, "'", "''") & "%' And [SName] Like '%" & Replace(Name1.Text, "'", "''") & "%'" &
            " And [Note] Like '%" & Replace(Note.Text, "'", "''") & "%'" &
              " And [NumRec] Like '%" & Replace(SNumRec.Text, "'", "''") & "%'"
        ' Is_SP is False only during Load's first refresh, so that first query keeps just the rows
        ' whose [Number] is 0.
        If Not Is_SP Then
            S1 = S1 & " And [Number] = 0"
        End If
    End Sub

    ''' <summary>
    ''' The four lists stay index-aligned. Entry 0 always stands for the [Number] column that
    ''' Flex_Ref selects first, with width "0" and empty captions, and Read_Records adds the
    ''' remaining columns after it.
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
        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 20)
    End Sub

    Private Sub Auto_Size()
        On Error Resume Next
        Get_Fields()
        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub

    ''' <summary>
    ''' Xi first holds the old GroupBox1 width and then the change in width. Each widened control
    ''' grows by that same amount. For example, if the form goes from 800 to 900, GroupBox1 goes
    ''' from 760 to 860, so Xi = 100.
    ''' </summary>
    Private Sub FrmEA2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label4.Left = Label4.Left + Xi
        SName.Width = SName.Width + Xi
        Label5.Left = Label5.Left + Xi
        Note.Width = Note.Width + Xi
        SubTotal.Width = SubTotal.Width + Xi

        ' The grid takes whatever height remains after the tool strip, filter box and total bar.
        ' TQty is kept at one third of the total bar's width.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        TQty.Width = CInt(SubTotal.Width / 3)
    End Sub

    ''' <summary>
    ''' P05 (add) depends only on permission. The row-based buttons are disabled when the grid is
    ''' empty. P08 is always reassigned at the end, so its False in the empty branch never lasts.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(83)
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(84)
            P04.Enabled = Users_CheckL(82)
            P06.Enabled = Users_CheckL(85)
            P09.Enabled = Users_CheckL(85)
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
        End If
        P08.Enabled = Users_CheckL(0)
    End Sub

    ''' <summary>
    ''' The grid is unbound before DT.Clear so that it does not redraw the table while it is being
    ''' emptied. Because of On Error Resume Next, a failed query falls through to the single Err
    ''' check, which shows the message.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Reading_Record(SWhere)
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()
        If DatabaseType = True Then
            ' The query has the form: SELECT [Number], <STable columns> FROM Ship_G <WHERE from
            ' Reading_Record><TSFilter> Order By [Date], [NumB].
            GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], " & STable & " FROM Ship_G" & SWhere & TSFilter & " Order By [Date], [NumB]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
            S_Enabled()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], " & STable & " FROM Ship_G" & SWhere & TSFilter & " Order By [Date], [NumB]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
            S_Enabled()
        End If
        ' This relies on Field_List, Caption2_List and Width_List lining up with the selected
        ' columns, which Get_Fields must prepare first.
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)

        If DG.RowCount > 0 Then
            TQty.Text = "عدد الإشعارات : " & DG.Rows.Count
        Else
            TQty.Text = "عدد الإشعارات : 0"
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.LightPink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub FrmEA2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Is_SP is cleared around the first Flex_Ref and set True afterward, so only the opening load
    ''' adds the [Number] = 0 condition.
    ''' </summary>
    Private Sub FrmEA2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Is_SP = False
        TDate.Value = Now.Date
        ' The default range is the last month. Get_Dates may replace both dates when
        ' Users_Check(6) holds.
        FDate.Value = DateAdd("M", -1, Now.Date)
        If Users_Check(6) Then
            Call Get_Dates(FDate.Value, TDate.Value, "Ship_G")
        End If
        TSFilter = ""
        Auto_Size()
        Call Flex_Ref()
        Is_SP = True
    End Sub

    Private Sub FrmEA2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' SFilter and PassGo are set by FrmFilter. The accepted filter is kept in TSFilter and
    ''' appended after the WHERE text on every later refresh.
    ''' </summary>
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        T_NumRec = 20
        FrmFilter.ShowDialog(Me)
        If PassGo Then
            TSFilter = SFilter
            Call Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' T_NumRec is reused to hold the answer. When no confirmation is asked, it is set to 6, which
    ''' equals vbYes, so the delete goes ahead.
    ''' </summary>
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        If Users_Check(1) Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle)
        Else
            T_NumRec = 6
        End If
        If T_NumRec = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            ' For each selected row, column 0 (Number) is used first to release the Ship_F rows
            ' linked through Num_G by setting it to 0. The Ship_G row is then deleted and removed
            ' from the grid, so the count below needs no requery.
            For Each DR As DataGridViewRow In DG.SelectedRows
                Data_UpDate("Ship_F", "[Num_G] = 0", " Where [Num_G] = " & DG(0, DR.Index).Value)
                Data_Delete("Ship_G", " Where [Number] = " & DG(0, DR.Index).Value)
                DG.Rows.RemoveAt(DR.Index)
                Application.DoEvents()
            Next
            Call S_Enabled()
            Close_Net()
            Me.Cursor = Cursors.Default
            If DG.RowCount > 0 Then
                TQty.Text = "عدد الإشعارات : " & DG.Rows.Count
            Else
                TQty.Text = "عدد الإشعارات : 0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also runs on a double-click of the grid. T_NumRec carries the current row's Number to
    ''' FrmEN2, and editing is allowed only if P04 is enabled. With Show, the call returns at once,
    ''' so Is_Save(13) is checked before the user can save.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        Dim MyS As New FrmEN2
        DG.Focus()
        New_Edit(13) = P04.Enabled : Is_Save(13) = False
        T_NumRec = CInt(Val(DG(0, DG.CurrentRow.Index).Value))
        If Users_Check(10) Then
            MyS.Show(Me)
        Else
            MyS.ShowDialog(Me)
        End If
        If Is_Save(13) Then
            Call Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' T_NumRec = 0 with New_Edit(13) = True opens FrmEN2 for a new record.
    ''' </summary>
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim MyS As New FrmEN2
        New_Edit(13) = True : Is_Save(13) = False
        T_NumRec = 0
        If Users_Check(10) Then
            MyS.Show(Me)
        Else
            MyS.ShowDialog(Me)
        End If
        If Is_Save(13) Then
            Call Flex_Ref()
        End If
    End Sub

    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Header = "* قائمة إيصالات تسليم البضائع *"
        Footer = TQty.Text
        ClassPrinter.Print_DataGridView(DG)
    End Sub

    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()

    End Sub

    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        T_NumRec = 20
        FrmFixed.ShowDialog(Me)
        If PassGo Then
            Call Get_Fields()
            Flex_Ref()
        End If
    End Sub

    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        ' FilterIndex is 1 for .xlsx and 2 for .xls, and Create_Excel_File receives that value.
        ' Cancelling the dialog leaves FileName empty, so nothing is written.
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub SName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SName.KeyDown, Name1.KeyDown, FDate.KeyDown, TDate.KeyDown, SNumRec.KeyDown
        If e.KeyCode = Keys.Enter Then
            Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' This repeats the edit path of P04_Click for the Enter key. SuppressKeyPress stops the grid
    ''' from also moving to the next row.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            e.SuppressKeyPress = True
            Dim MyS As New FrmEN2
            New_Edit(13) = P04.Enabled : Is_Save(13) = False
            T_NumRec = CInt(Val(DG(0, DG.CurrentRow.Index).Value))
            If Users_Check(10) Then
                MyS.Show(Me)
            Else
                MyS.ShowDialog(Me)
            End If
            If Is_Save(13) Then
                Call Flex_Ref()
            End If
        End If
    End Sub
End Class
