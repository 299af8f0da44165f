''' <summary>
''' Loads rows from Items1_2 into DT, filtered by the four text boxes Desc, Item, SCode and SType,
''' and shows them in DG. Flex_Ref is the one refresh path: it runs on load, on F5, on P06, on Enter
''' in a filter box, after a delete, and after FrmBN5 sets Is_Save(8). Adding and editing open
''' FrmBN5 after setting the shared values New_Edit(8), Is_Save(8) and T_NumRec, which must be
''' assigned before the form is shown. Printing and Excel export work from the rows currently in DG.
''' </summary>
Public Class FrmBA5
    Private DT As New DataTable
    ''' <summary>
    ''' P05 depends only on Users_CheckL(73). P02, P03, P04 and P09 also need at least one row, so
    ''' an empty result disables them whatever Users_CheckL returns.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next

        P05.Enabled = Users_CheckL(73)

        If DG.RowCount > 0 Then
            P02.Enabled = Users_CheckL(75)
            P09.Enabled = Users_CheckL(75)
            P03.Enabled = Users_CheckL(74)
            P04.Enabled = Users_CheckL(72)
        Else
            P02.Enabled = False
            P03.Enabled = False
            P04.Enabled = False
            P09.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' DT is reused on every refresh. Unbinding DG and clearing DT first keeps rows from piling up
    ''' across refreshes.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor

        DG.DataBindings.Clear()

        DG.DataMember = ""

        DG.ClearSelection()

        DG.DataSource = Nothing

        DT.Clear()

        ' Errors are only read through Err under On Error Resume Next. Clearing it here means the
        ' check after loading reports only errors from this query.
        Err.Clear()

        ' When DatabaseType is true, SqlClient binds parameters by name. The OleDb branch uses
        ' positional ? markers, so its parameter names are not used and the four AddWithValue
        ' calls must keep the order Desc, Item, Code2, Type.
        If DatabaseType Then

            GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], [Code], [Desc], [Price], [Code2], [Type], [Item], [Price2] FROM Items1_2 Where [Desc] Like @Desc And [Item] Like @Item And [Code2] Like @Code2 And [Type] Like @Type Order By [Code], [Desc], [Item]", GSQLConnection)
            ' Each filter is wrapped in % for a substring match, so typing ab in Desc becomes
            ' %ab%. An empty box becomes %, which matches any non-null value.
            GSQLCmd.Parameters.AddWithValue("@Desc", "%" & Desc.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Item", "%" & Item.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Code2", "%" & SCode.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Type", "%" & SType.Text & "%")

            GDR = GSQLCmd.ExecuteReader

            DT.Load(GDR)

            If Err.Number <> 0 Then MsgBox(Err.Description, vbCritical, STitle)

            DG.DataSource = DT

            GDR.Close()

            S_Enabled()

        Else

            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], [Code], [Desc], [Price], [Code2], [Type], [Item], [Price2] FROM Items1_2 Where [Desc] Like ? And [Item] Like ? And [Code2] Like ? And [Type] Like ? Order By [Code], [Desc], [Item]", AccessConnection)
            AccessCmd.Parameters.AddWithValue("@Desc", "%" & Desc.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Item", "%" & Item.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Code2", "%" & SCode.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Type", "%" & SType.Text & "%")

            AccessDR = AccessCmd.ExecuteReader

            DT.Load(AccessDR)

            If Err.Number <> 0 Then MsgBox(Err.Description, vbCritical, STitle)

            DG.DataSource = DT

            AccessDR.Close()

            S_Enabled()
        End If

        ' Column indexes follow the SELECT order. Column 0 (Number) is hidden but is still read as
        ' the record key by the delete and edit handlers.
        DG.Columns(1).HeaderText = "البند الرئيسي"
        DG.Columns(2).HeaderText = "نوع البضاعة"
        DG.Columns(3).HeaderText = "السعر بالدولار"
        DG.Columns(4).HeaderText = "البند الفرعي"
        DG.Columns(5).HeaderText = "رمز الصنف"
        DG.Columns(6).HeaderText = "الصنف التجاري"
        DG.Columns(7).HeaderText = "السعر بالدولار"

        DG.Columns(0).Visible = False
        DG.Columns(1).Width = 80
        DG.Columns(3).Width = 60
        DG.Columns(4).Width = 80
        DG.Columns(5).Width = 50
        DG.Columns(6).Width = 180
        DG.Columns(7).Width = 60

        ' Column 2 has no fixed width and takes up the space the other columns leave.
        DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        If DG.RowCount > 0 Then
            TQty.Text = "عدد الأصناف : " & DG.Rows.Count
        Else
            TQty.Text = "عدد الأصناف : 0"
        End If

        TQty.Width = SubTotal.Width / 3

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sets grid-wide styles on every formatting event, giving cyan rows alternating with white.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Cyan
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub FrmBA5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub
    Private Sub FrmBA5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Flex_Ref()
    End Sub
    Private Sub FrmBA5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' Header and Footer are set before printing so the printout carries this form's title and
        ' the item count.
        Header = "* جدول الأصناف التجارية *"

        Footer = TQty.Text

        ClassPrinter.Print_DataGridView(DG)
    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        Dim RowS As DataGridViewRow

        On Error Resume Next

        ' When Users_Check(1) is false, the delete goes ahead without asking.
        If Users_Check(1) Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", vbYesNo + vbCritical, STitle)
        Else
            T_NumRec = vbYes
        End If

        If T_NumRec = vbYes Then

            Me.Cursor = Cursors.WaitCursor

            Open_Net()

            ' Each selected row is deleted by its column-0 Number from both Items1 and Items2
            ' before RemoveAt, because the key is read through that row's index. Open_Net and
            ' Close_Net bracket the loop, and the Flex_Ref call afterwards reloads the grid from
            ' the database.
            For Each RowS In DG.SelectedRows

                Call Data_Delete("Items1", " Where [Number] = " & DG(0, RowS.Index).Value)

                Call Data_Delete("Items2", " Where [Number] = " & DG(0, RowS.Index).Value)

                DG.Rows.RemoveAt(RowS.Index)


                Application.DoEvents()

            Next

            Me.Cursor = Cursors.Default

            Close_Net()

            Flex_Ref()

        End If

    End Sub
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        Dim aForm As FrmBN5

        On Error Resume Next

        If DG.RowCount = 0 Then Exit Sub

        aForm = New FrmBN5

        DG.Focus()

        ' Passing P04.Enabled means a double-click while P04 is disabled sends False. T_NumRec
        ' takes the current row's Number, and Val gives 0 if the value is not numeric.
        New_Edit(8) = P04.Enabled

        Is_Save(8) = False

        T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value)

        ' With Show the call returns at once, so Is_Save(8) is tested while FrmBN5 is still open
        ' and is still False. In that case there is no refresh. With ShowDialog the test runs
        ' after the form closes.
        If Users_Check(10) Then
            aForm.Show(Me)
        Else
            aForm.ShowDialog(Me)
        End If

        If Is_Save(8) = True Then
            Flex_Ref()
        End If
    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        Dim aForm As FrmBN5

        On Error Resume Next

        aForm = New FrmBN5

        ' Opening for a new record sets New_Edit(8) to True and T_NumRec to 0, unlike editing,
        ' which passes a row's Number.
        New_Edit(8) = True

        T_NumRec = 0

        Is_Save(8) = False

        If Users_Check(10) Then
            aForm.Show(Me)
        Else
            aForm.ShowDialog(Me)
        End If

        If Is_Save(8) = True Then
            Flex_Ref()
        End If
    End Sub
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Flex_Ref()
    End Sub
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        ' FilterIndex 1 is xlsx and 2 is xls, and it goes to Create_Excel_File. FileName is reset
        ' to empty first, so cancelling leaves it empty and nothing is written.
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"

        FrmMain.SaveFileDialog1.FileName = ""

        FrmMain.SaveFileDialog1.Title = "Save As ..."

        FrmMain.SaveFileDialog1.InitialDirectory = ""

        FrmMain.SaveFileDialog1.ValidateNames = False

        FrmMain.SaveFileDialog1.ShowDialog()

        Me.Cursor = Cursors.WaitCursor

        If FrmMain.SaveFileDialog1.FileName <> "" Then
            Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        End If

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Desc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Desc.KeyDown, Item.KeyDown, SType.KeyDown, SCode.KeyDown
        If e.KeyCode = Keys.Enter Then Flex_Ref()
    End Sub
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        Dim aForm As FrmBN5

        On Error Resume Next

        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' Suppressing the key press stops DG's default Enter move to the next row, so
            ' CurrentRow is still the row the user was on.
            e.SuppressKeyPress = True

            aForm = New FrmBN5

            New_Edit(8) = P04.Enabled

            Is_Save(8) = False

            T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value)

            If Users_Check(10) Then
                aForm.Show(Me)
            Else
                aForm.ShowDialog(Me)
            End If

            If Is_Save(8) = True Then
                Flex_Ref()
            End If
        End If
    End Sub
End Class
