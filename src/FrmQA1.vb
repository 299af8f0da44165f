' Lists vouchers from the ACC_D table in a grid, filtered by a date range, the check boxes, a
' number box and the user's permission flags, and shows their count and weighted debit and credit
' totals. Every query is built twice, once for SqlClient and once for OleDb, chosen by
' DatabaseType; only the SQL form quotes dates with apostrophes and booleans as text.
' Reading_Record fills SWhere once per refresh, and the totals query reuses it. The buttons
' renumber NumB across the table, delete the selected vouchers, and open FrmQN1 for new or
' existing vouchers. FrmQN1 exchanges data with this form through the shared New_Edit(10),
' T_NumRec and Is_Save(10).
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmQA1
    Private SWhere As String
    ''' <summary>
    ''' DS is used only as a scratch set by the renumber and delete handlers, which clear it after
    ''' each fill so rows do not pile up; DT holds the rows bound to the grid.
    ''' </summary>
    Private DS As DataSet = New DataSet, DT As New DataTable
    Private Adapt As New SqlDataAdapter
    Private AAdapt As New OleDbDataAdapter

    ''' <summary>
    ''' Builds the WHERE clause into S1 by appending " And ..." conditions to a date-range base that
    ''' always requires [Code] = 0. Permission flags 27, 28 and 29, when false, add fixed
    ''' restrictions; each checked box adds its own.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next
        If DatabaseType = True Then
            ' SQL Server form: dates are formatted with R_Date and wrapped in apostrophes. The
            ' OleDb branch below wraps them in # instead.
            S1 = " Where [Date] Between '" & Format(FDate.Value, R_Date) & "' And '" & Format(TDate.Value, R_Date) & "' And [Code] = 0"
        Else
            S1 = " Where [Date] Between #" & Format(FDate.Value, R_Date) & "# And #" & Format(TDate.Value, R_Date) & "# And [Code] = 0"
        End If
        ' SSP(1) is appended unchanged, so whatever it returns must begin with its own " And" or
        ' be empty.
        S1 &= SSP(1)
        If Not Users_CheckL(27) And DatabaseType = True Then S1 &= " And [Send] = 'False'"
        If Not Users_CheckL(27) And DatabaseType = False Then S1 &= " And [Send] = False"
        If Not Users_CheckL(28) And DatabaseType = True Then S1 &= " And [Send] = 'True'"
        If Not Users_CheckL(28) And DatabaseType = False Then S1 &= " And [Send] = True"
        If Not Users_CheckL(29) And DatabaseType = True Then S1 &= " And [Audit] = 'False'"
        If Not Users_CheckL(29) And DatabaseType = False Then S1 &= " And [Audit] = False"
        If CheckBox1.Checked = True And DatabaseType = True Then S1 &= " And [Send] = 'True'"
        If CheckBox1.Checked = True And DatabaseType = False Then S1 &= " And [Send] = True"
        If CheckBox2.Checked = True And DatabaseType = True Then S1 &= " And [Send] = 'False'"
        If CheckBox2.Checked = True And DatabaseType = False Then S1 &= " And [Send] = False"
        If CheckBox3.Checked = True And DatabaseType = True Then S1 &= " And [SP] = 'True'"
        If CheckBox3.Checked = True And DatabaseType = False Then S1 &= " And [SP] = True"
        If CheckBox4.Checked = True And DatabaseType = True Then S1 &= " And [Audit] = 'True'"
        If CheckBox4.Checked = True And DatabaseType = False Then S1 &= " And [Audit] = True"
        If CheckBox5.Checked = True And DatabaseType = True Then S1 &= " And [Audit] = 'False'"
        If CheckBox5.Checked = True And DatabaseType = False Then S1 &= " And [Audit] = False"
        ' Val ignores text it cannot read as a number, so "12" adds " And [NumB] = 12", while an
        ' empty box or "abc" gives 0 and adds no filter.
        If Val(NumB.Text) <> 0 Then S1 &= " And [NumB] = " & Val(NumB.Text)
        ' Flex_Ref from the Load handler runs with Is_SP set to True, so that first listing is not
        ' limited to [Number] = 0.
        If Is_SP = False Then S1 &= " And [Number] = 0"
    End Sub

    ''' <summary>
    ''' P05 depends only on permission 23. P02, P03 and P04 also need at least one grid row, so they
    ''' turn off whenever the list is empty.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(23)
        If DG.RowCount > 0 Then
            P02.Enabled = Users_CheckL(0)
            P03.Enabled = Users_CheckL(24)
            P04.Enabled = Users_CheckL(22)
        Else
            P02.Enabled = False
            P03.Enabled = False
            P04.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from ACC_D using SWhere, then sets column captions and widths and fills
    ''' the three total labels. Runs on load, on F5, on the refresh button, on Enter in the filter
    ''' fields, on any check box change and after a save.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Reading_Record(SWhere)
        ' The grid is unbound before DT.Clear so it does not react to DT being emptied while still
        ' bound.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()
        If DatabaseType = True Then
            GSQLCmd = New SqlCommand("SELECT [Number], [NumB], [NumRec], [Maden], [Daen], [Money], [SolM], [Date], [SSend], [SP] FROM ACC_D" & SWhere & " Order By [Date], [NumB]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            S_Enabled()
        Else
            AccessCmd = New OleDbCommand("SELECT [Number], [NumB], [NumRec], [Maden], [Daen], [Money], [SolM], [Date], [SSend], [SP] FROM ACC_D" & SWhere & " Order By [Date], [NumB]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            S_Enabled()
        End If
        ' Column indexes follow the SELECT order: 0 is Number, which is hidden and serves as the
        ' key; 1 is NumB, and so on up to 9, SP.
        DG.Columns(1).HeaderText = "رقم السند"
        DG.Columns(2).HeaderText = "رقم كيفي"
        DG.Columns(3).HeaderText = "مجموع مدين"
        DG.Columns(4).HeaderText = "مجموع دائن"
        DG.Columns(5).HeaderText = "العملة"
        DG.Columns(6).HeaderText = "التعادل"
        DG.Columns(7).HeaderText = "التاريخ"
        DG.Columns(8).HeaderText = "الترحيل"
        DG.Columns(9).HeaderText = "#"
        DG.Columns(0).Visible = False
        DG.Columns(1).Width = 100
        DG.Columns(2).Width = 100
        DG.Columns(3).Width = 100
        DG.Columns(4).Width = 100
        DG.Columns(5).Width = 80
        DG.Columns(6).Width = 60
        DG.Columns(8).Width = 80
        DG.Columns(9).Width = 40
        DG.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        If DG.RowCount > 0 Then
            TQty.Text = "عدد السندات : " & DG.Rows.Count
            If DatabaseType = True Then
                ' Reuses the command created above by changing only its CommandText. Each total
                ' weights amounts by SolM, so a row with Maden 100 and SolM 1.5 adds 150 to the
                ' debit total before rounding to Users_Digits.
                GSQLCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                TMaden.Text = "مجموع مدين : " & Math.Round(GDR.Item("SMaden"), Users_Digits)
                TDaen.Text = "مجموع دائن : " & Math.Round(GDR.Item("SDaen"), Users_Digits)
                GDR.Close()
            Else
                AccessCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                TMaden.Text = "مجموع مدين : " & Math.Round(AccessDR.Item("SMaden"), Users_Digits)
                TDaen.Text = "مجموع دائن : " & Math.Round(AccessDR.Item("SDaen"), Users_Digits)
                AccessDR.Close()
            End If
        Else
            TQty.Text = "عدد السندات : 0"
            TMaden.Text = "مجموع مدين : 0"
            TDaen.Text = "مجموع دائن : 0"
        End If
        ' Each of the three labels takes a third of SubTotal's width, so they share the row
        ' evenly.
        TQty.Width = SubTotal.Width / 3
        TDaen.Width = SubTotal.Width / 3
        TMaden.Width = SubTotal.Width / 3
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs for every formatted cell, setting both grid-wide colours so that rows alternate light
    ''' green and white.
    ''' </summary>
    Private Sub DG_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.LightGreen
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub FrmQA1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' The default range runs from one month ago to today. When option 6 is on, Get_Dates is called
    ''' with both picker values and the table name. Is_SP is raised only after that call, just
    ''' before the first refresh.
    ''' </summary>
    Private Sub FrmQA1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Is_SP = False
        TDate.Value = Now.Date
        FDate.Value = DateAdd("M", (-1), Now.Date)
        If Users_Check(6) = True Then Get_Dates(FDate.Value, TDate.Value, "ACC_D")
        CheckBox3.Visible = Users_CheckL(26)
        Is_SP = True
        Flex_Ref()
    End Sub

    Private Sub FrmQA1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then renumbers NumB from 1 upward across the whole ACC_D table,
    ''' ignoring the current filter, in [Date] then [Number] order. With three rows, they get 1, 2
    ''' and 3.
    ''' </summary>
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        On Error Resume Next
        Dim Work_Number As Integer
        If MsgBox("إنتبه ! أنت على وشك ترقيم لا يمكنك الرجوع عنه ، فهل أنت متأكد من الترقيم ؟", vbYesNo + vbQuestion, STitle) = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] Order By [Date], [Number]", GSQLConnection)
                Adapt.Fill(DS, "ACC_D")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Order By [Date], [Number]", AccessConnection)
                AAdapt.Fill(DS, "ACC_D")
            End If
            For Work_Number = 0 To DS.Tables("ACC_D").Rows.Count - 1
                ' Err is cleared before each update, so a failure stops the loop and is reported
                ' once. Rows already renumbered keep their new values.
                Err.Clear()
                Data_UpDate("ACC_D", "[NumB] = " & Work_Number + 1, " Where [Number] = " & DS.Tables("ACC_D").Rows(Work_Number).Item("Number").ToString)
                If Err.Number <> 0 Then MsgBox(Err.Description, vbCritical, STitle) : Exit For
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            Close_Net()
            ' Clearing DS here keeps the next Fill from adding to stale rows.
            DS.Clear()
            Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation (asked only when option 1 is on, held in T_NumRec), deletes each selected
    ''' voucher from ACC_D and its lines from ACC_E, and removes the row from the grid.
    ''' </summary>
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        Dim Work_Row As DataGridViewRow, Work_Number As Integer
        If Users_Check(1) = True Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", vbYesNo + vbCritical, STitle)
        Else
            T_NumRec = vbYes
        End If
        If T_NumRec = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            For Each Work_Row In DG.SelectedRows
                ' Only rows whose column 8 holds this status text first have their ACC_E lines
                ' passed to Make_HR before the delete.
                If DG.Item(8, Work_Row.Index).Value = "مرحل" Then
                    Err.Clear()
                    If DatabaseType = True Then
                        Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DG.Item(0, Work_Row.Index).Value, GSQLConnection)
                        Adapt.Fill(DS, "ACC_E")
                    Else
                        AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DG.Item(0, Work_Row.Index).Value, AccessConnection)
                        AAdapt.Fill(DS, "ACC_E")
                    End If
                    For Work_Number = 0 To DS.Tables("ACC_E").Rows.Count - 1
                        ' Each line is sent once with its amount negated: the Maden amount with
                        ' True when Maden is non-zero, otherwise Daen with False. A line with
                        ' Maden 0 and Daen 250 becomes Make_HR(-250, SolM, Money, False, Code).
                        If Val(DS.Tables("ACC_E").Rows(Work_Number).Item("Maden").ToString) <> 0 Then
                            Make_HR(-Val(DS.Tables("ACC_E").Rows(Work_Number).Item("Maden").ToString), Val(DS.Tables("ACC_E").Rows(Work_Number).Item("SolM").ToString), DS.Tables("ACC_E").Rows(Work_Number).Item("Money").ToString, True, DS.Tables("ACC_E").Rows(Work_Number).Item("Code").ToString)
                        Else
                            Make_HR(-Val(DS.Tables("ACC_E").Rows(Work_Number).Item("Daen").ToString), Val(DS.Tables("ACC_E").Rows(Work_Number).Item("SolM").ToString), DS.Tables("ACC_E").Rows(Work_Number).Item("Money").ToString, False, DS.Tables("ACC_E").Rows(Work_Number).Item("Code").ToString)
                        End If
                        Application.DoEvents()
                        If Err.Number <> 0 Then Exit For
                    Next
                    DS.Clear()
                    ' A Make_HR error ends the whole deletion loop before this voucher's rows are
                    ' deleted.
                    If Err.Number <> 0 Then MsgBox(Err.Description, vbCritical, STitle) : Exit For
                End If
                Data_Delete("ACC_D", " Where [Number] = " & DG.Item(0, Work_Row.Index).Value)
                Data_Delete("ACC_E", " Where [Number] = " & DG.Item(0, Work_Row.Index).Value)
                DG.Rows.RemoveAt(Work_Row.Index)
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            S_Enabled()
            Close_Net()
            ' Recomputes the totals with the existing SWhere instead of calling Flex_Ref, so the
            ' grid keeps its remaining rows without a reload.
            If DG.RowCount > 0 Then
                TQty.Text = "عدد السندات : " & DG.Rows.Count
                If DatabaseType = True Then
                    GSQLCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    TMaden.Text = "مجموع مدين : " & Math.Round(GDR.Item("SMaden"), Users_Digits)
                    TDaen.Text = "مجموع دائن : " & Math.Round(GDR.Item("SDaen"), Users_Digits)
                    GDR.Close()
                Else
                    AccessCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    TMaden.Text = "مجموع مدين : " & Math.Round(AccessDR.Item("SMaden"), Users_Digits)
                    TDaen.Text = "مجموع دائن : " & Math.Round(AccessDR.Item("SDaen"), Users_Digits)
                    AccessDR.Close()
                End If
            Else
                TQty.Text = "عدد السندات : 0"
                TMaden.Text = "مجموع مدين : 0"
                TDaen.Text = "مجموع دائن : 0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmQN1 on the current row, for both the button and a grid double-click. T_NumRec
    ''' carries that row's Number, and New_Edit(10) copies P04's enabled state.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        Dim TForm As New FrmQN1
        DG.Focus()
        New_Edit(10) = P04.Enabled
        Is_Save(10) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        ' Option 10 decides whether FrmQN1 opens modeless or modal. Is_Save(10) is checked right
        ' after Show or ShowDialog returns, and only a True value triggers a refresh.
        If Users_Check(10) = True Then
            TForm.Show(Me)
        Else
            TForm.ShowDialog(Me)
        End If
        If Is_Save(10) = True Then Flex_Ref()
    End Sub

    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim TForm As New FrmQN1
        ' A T_NumRec of 0 marks a new voucher, with New_Edit(10) always True.
        New_Edit(10) = True : T_NumRec = 0 : Is_Save(10) = False
        If Users_Check(10) = True Then
            TForm.Show(Me)
        Else
            TForm.ShowDialog(Me)
        End If
        If Is_Save(10) = True Then Flex_Ref()
    End Sub

    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Flex_Ref()
    End Sub

    ''' <summary>
    ''' Enter in the number box or either date picker applies the filters at once.
    ''' </summary>
    Private Sub NumB_KeyDown(sender As Object, e As KeyEventArgs) Handles NumB.KeyDown, TDate.KeyDown, FDate.KeyDown
        If e.KeyCode = Keys.Enter Then Flex_Ref()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged, CheckBox4.CheckedChanged, CheckBox3.CheckedChanged, CheckBox2.CheckedChanged, CheckBox1.CheckedChanged
        Flex_Ref()
    End Sub

    ''' <summary>
    ''' Enter opens the current row like P04. SuppressKeyPress stops the grid from also moving down
    ''' to the next row.
    ''' </summary>
    Private Sub DG_KeyDown(sender As Object, e As KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            e.SuppressKeyPress = True
            Dim TForm As New FrmQN1
            New_Edit(10) = P04.Enabled
            Is_Save(10) = False
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            If Users_Check(10) = True Then
                TForm.Show(Me)
            Else
                TForm.ShowDialog(Me)
            End If
            If Is_Save(10) = True Then Flex_Ref()
        End If
    End Sub
End Class
