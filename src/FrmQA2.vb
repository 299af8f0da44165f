' Lists ACC_D records with [Code] = 1 inside a date range in the grid DG, narrowed by permission
' flags, checkboxes and an optional NumB value, and shows a record count plus two weighted sums.
' Reading_Record builds the WHERE clause into SWhere. Flex_Ref uses that clause both for the grid
' query and for the sum query, then calls S_Enabled to set button states from the row count. The
' buttons renumber NumRec, delete selected records, or open FrmQN2 to edit or add a record,
' passing data through the shared New_Edit(11), Is_Save(11) and T_NumRec. Every query has a SQL
' Server form and an Access form, chosen by DatabaseType.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class FrmQA2

  ''' <summary>
  ''' Set by Reading_Record on each refresh and reused by the sum queries in Flex_Ref and P03_Click,
  ''' so the totals use the same filter as the grid.
  ''' </summary>
  Private SWhere As String
  ''' <summary>
  ''' Scratch dataset for P02 and P03, cleared after each use because Fill appends rows to existing
  ''' tables.
  ''' </summary>
  Private DS As New DataSet
  ''' <summary>
  ''' Backing table for DG, cleared and reloaded on every refresh.
  ''' </summary>
  Private DT As New DataTable
  Private Adapt As New SqlDataAdapter
  Private AAdapt As New OleDbDataAdapter

  ''' <summary>
  ''' Writes the clause into S1 by reference. SQL Server gets quoted dates and 'True'/'False' text,
  ''' while Access gets #date# and bare booleans. Each active filter appends " And ...". For
  ''' example, CheckBox4 with NumB "12" adds " And [Audit] = True And [NumB] = 12" on Access.
  ''' </summary>
  Private Sub Reading_Record(ByRef S1 As String)
    On Error Resume Next
    If DatabaseType Then
      S1 = " Where [Date] Between '" & Format(FDate.Value, R_Date) & "' And '" & Format(TDate.Value, R_Date) & "' And [Code] = 1"
    Else
      S1 = " Where [Date] Between #" & Format(FDate.Value, R_Date) & "# And #" & Format(TDate.Value, R_Date) & "# And [Code] = 1"
    End If
    S1 &= SSP(1)
    ' With flag 27 off, only rows whose Send is false are listed. With flag 28 off, only rows
    ' whose Send is true are listed.
    If Users_CheckL(27) = False And DatabaseType Then S1 &= " And [Send] = 'False'"
    If Users_CheckL(27) = False And DatabaseType = False Then S1 &= " And [Send] = False"
    If Users_CheckL(28) = False And DatabaseType Then S1 &= " And [Send] = 'True'"
    If Users_CheckL(28) = False And DatabaseType = False Then S1 &= " And [Send] = True"
    If Users_CheckL(29) = False And DatabaseType Then S1 &= " And [Audit] = 'False'"
    If Users_CheckL(29) = False And DatabaseType = False Then S1 &= " And [Audit] = False"
    If CheckBox1.Checked And DatabaseType Then S1 &= " And [Send] = 'True'"
    If CheckBox1.Checked And DatabaseType = False Then S1 &= " And [Send] = True"
    If CheckBox2.Checked And DatabaseType Then S1 &= " And [Send] = 'False'"
    If CheckBox2.Checked And DatabaseType = False Then S1 &= " And [Send] = False"
    If CheckBox3.Checked And DatabaseType Then S1 &= " And [SP] = 'True'"
    If CheckBox3.Checked And DatabaseType = False Then S1 &= " And [SP] = True"
    If CheckBox4.Checked And DatabaseType Then S1 &= " And [Audit] = 'True'"
    If CheckBox4.Checked And DatabaseType = False Then S1 &= " And [Audit] = True"
    If CheckBox5.Checked And DatabaseType Then S1 &= " And [Audit] = 'False'"
    If CheckBox5.Checked And DatabaseType = False Then S1 &= " And [Audit] = False"
    ' Val gives 0 for empty or non-numeric text, and 0 counts as False, so the NumB filter applies
    ' only to a nonzero number. For example, "12abc" filters on 12.
    If Val(NumB.Text) Then S1 &= " And [NumB] = " & Val(NumB.Text)
    ' When the shared Is_SP is False, only rows with Number 0 match.
    If Is_SP = False Then S1 &= " And [Number] = 0"
  End Sub

  ''' <summary>
  ''' P05 depends only on permission 23. P02 to P04 also need at least one grid row and are disabled
  ''' otherwise.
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
  ''' Rebuilds SWhere and reloads DT ordered by Date and then NumB. The column settings below
  ''' address columns by position, so they depend on the order of the SELECT list.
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
    If DatabaseType Then
      GSQLCmd = New SqlCommand("SELECT [Number], [NumB], [NumRec], [Maden], [Daen], [Money], [SolM], [Date], [SSend], [SP] " & _
               "FROM ACC_D" & SWhere & " Order By [Date], [NumB]", GSQLConnection)
      GDR = GSQLCmd.ExecuteReader
      DT.Load(GDR)
      DG.DataSource = DT
      GDR.Close()
      S_Enabled()
    Else
      AccessCmd = New OleDbCommand("SELECT [Number], [NumB], [NumRec], [Maden], [Daen], [Money], [SolM], [Date], [SSend], [SP] " & _
               "FROM ACC_D" & SWhere & " Order By [Date], [NumB]", AccessConnection)
      AccessDR = AccessCmd.ExecuteReader
      DT.Load(AccessDR)
      DG.DataSource = DT
      AccessDR.Close()
      S_Enabled()
    End If

    ' Indexes follow the SELECT list: 0 Number, 1 NumB, 2 NumRec, 3 Maden, 4 Daen, 5 Money, 6
    ' SolM, 7 Date, 8 SSend, 9 SP.
    DG.Columns(1).HeaderText = "رقم السند"
    DG.Columns(2).HeaderText = "رقم كيفي"
    DG.Columns(3).HeaderText = "مجموع المقبوضات"
    DG.Columns(4).HeaderText = "مجموع المدفوعات"
    DG.Columns(5).HeaderText = "العملة"
    DG.Columns(6).HeaderText = "التعادل"
    DG.Columns(7).HeaderText = "التاريخ"
    DG.Columns(8).HeaderText = "الترحيل"
    DG.Columns(9).HeaderText = "#"
    ' Although hidden, column 0 is read by P03, P04 and DG_KeyDown as the record's Number.
    DG.Columns(0).Visible = False

    DG.Columns(1).Width = 100
    DG.Columns(2).Width = 100
    DG.Columns(3).Width = 100
    DG.Columns(4).Width = 100
    DG.Columns(5).Width = 80
    DG.Columns(6).Width = 60
    DG.Columns(8).Width = 80
    DG.Columns(9).Width = 40

    ' Column 7 has no fixed width and takes the remaining space.
    DG.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

    If DG.RowCount > 0 Then
      TQty.Text = "عدد السندات : " & DG.Rows.Count
      If DatabaseType Then
        ' Reuses the command from the listing query and only replaces its text. Each amount is
        ' multiplied by SolM, so Maden 100 with SolM 1.5 adds 150. The results are rounded to
        ' Users_Digits places.
        GSQLCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
        GDR = GSQLCmd.ExecuteReader
        GDR.Read()
        TMaden.Text = "مجموع المقبوضات : " & Math.Round(GDR("SMaden"), Users_Digits)
        TDaen.Text = "مجموع المدفوعات : " & Math.Round(GDR("SDaen"), Users_Digits)
        GDR.Close()
      Else
        AccessCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
        AccessDR = AccessCmd.ExecuteReader
        AccessDR.Read()
        TMaden.Text = "مجموع المقبوضات : " & Math.Round(AccessDR("SMaden"), Users_Digits)
        TDaen.Text = "مجموع المدفوعات : " & Math.Round(AccessDR("SDaen"), Users_Digits)
        AccessDR.Close()
      End If
    Else
      TQty.Text = "عدد السندات : 0"
      TMaden.Text = "مجموع المقبوضات : 0"
      TDaen.Text = "مجموع المدفوعات : 0"
    End If
    ' The three labels share the SubTotal width equally, so a width of 600 gives 200 each.
    TQty.Width = SubTotal.Width / 3
    TDaen.Width = SubTotal.Width / 3
    TMaden.Width = SubTotal.Width / 3
    Me.Cursor = Cursors.Default
  End Sub

  ''' <summary>
  ''' Sets the grid-wide colors of rows and alternating rows on every cell-format event.
  ''' </summary>
  Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
    DG.DefaultCellStyle.BackColor = Color.LightBlue
    DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
  End Sub

  Private Sub FrmQA2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    ' Escape closes the form and F5 reloads the grid.
    If e.KeyCode = Keys.Escape Then Me.Close() Else If e.KeyCode = Keys.F5 Then Flex_Ref()
  End Sub

  Private Sub FrmQA2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    ' Is_SP stays False until just before the first refresh, so that refresh runs with Is_SP True
    ' and no Number = 0 condition.
    Is_SP = False
    TDate.Value = Now.Date
    ' The default range runs from one month before today up to today.
    FDate.Value = DateAdd("M", -1, Now.Date)
    ' With Users_Check(6), both dates and the table name are passed to Get_Dates.
    If Users_Check(6) Then Get_Dates(FDate.Value, TDate.Value, "ACC_D")
    CheckBox3.Visible() = Users_CheckL(26)
    Is_SP = True
    Flex_Ref()
  End Sub

  Private Sub FrmQA2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    DT.Clear()
  End Sub

  Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' After confirmation, loads every Code = 1 row of ACC_D regardless of the on-screen filter,
  ''' ordered by Date and then Number. It writes NumRec as the position plus one, so three rows get
  ''' 1, 2 and 3.
  ''' </summary>
  Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
    Dim I As Integer
    On Error Resume Next
    If MsgBox("إنتبه ! أنت على وشك ترقيم لا يمكنك الرجوع عنه ، فهل أنت متأكد من الترقيم ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Question, STitle) = MsgBoxResult.Yes Then
      Me.Cursor = Cursors.WaitCursor
      Open_Net()
      If DatabaseType Then
        Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] Where [Code] = 1 Order By [Date], [Number]", GSQLConnection)
        Adapt.Fill(DS, "ACC_D")
      Else
        AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Code] = 1 Order By [Date], [Number]", AccessConnection)
        AAdapt.Fill(DS, "ACC_D")
      End If
      For I = 0 To DS.Tables("ACC_D").Rows.Count - 1
        Data_UpDate("ACC_D", "[NumRec] = '" & I + 1 & "'", " Where [Number] = " & DS.Tables("ACC_D").Rows(I).Item("Number").ToString)
        ' DoEvents keeps the form responsive between the per-row updates.
        Application.DoEvents()
      Next
      Me.Cursor = Cursors.Default
      Close_Net()
      DS.Clear()
      Flex_Ref()
    End If
  End Sub

  ''' <summary>
  ''' Deletes each selected grid row from ACC_D and ACC_E. T_NumRec holds the answer, and the
  ''' question is asked only when Users_Check(1) is set.
  ''' </summary>
  Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
    Dim J As Integer
    Dim DGRow As DataGridViewRow
    On Error Resume Next
    If Users_Check(1) Then
      T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle)
    Else
      T_NumRec = MsgBoxResult.Yes
    End If
    If T_NumRec = MsgBoxResult.Yes Then
      Me.Cursor = Cursors.WaitCursor
      Open_Net()
      For Each DGRow In DG.SelectedRows()
        ' Rows whose column 8 equals this fixed label first load their ACC_D header and ACC_E
        ' lines and call Make_HR twice per line with the amount negated. For example, a line with
        ' Maden 50 gives Make_HR(-50, ..., True, line Code) and Make_HR(-50, ..., False, header
        ' CodeD). A line without Maden uses Daen with the flags swapped.
        If DG.Item(8, DGRow.Index).Value = "مرحل" Then
          ' Err is cleared so the checks below reflect only this row.
          Err.Clear()
          If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & DG.Item(0, DGRow.Index).Value, GSQLConnection)
            Adapt.Fill(DS, "ACC_D")
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DG.Item(0, DGRow.Index).Value, GSQLConnection)
            Adapt.Fill(DS, "ACC_E")
          Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & DG.Item(0, DGRow.Index).Value, AccessConnection)
            AAdapt.Fill(DS, "ACC_D")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DG.Item(0, DGRow.Index).Value, AccessConnection)
            AAdapt.Fill(DS, "ACC_E")
          End If

          For J = 0 To DS.Tables("ACC_E").Rows.Count - 1
            If Val(DS.Tables("ACC_E").Rows(J).Item("Maden").ToString) Then
              Make_HR(-Val(DS.Tables("ACC_E").Rows(J).Item("Maden").ToString), Val(DS.Tables("ACC_E").Rows(J).Item("SolM").ToString), DS.Tables("ACC_E").Rows(J).Item("Money").ToString, True, DS.Tables("ACC_E").Rows(J).Item("Code").ToString)
              Make_HR(-Val(DS.Tables("ACC_E").Rows(J).Item("Maden").ToString), Val(DS.Tables("ACC_E").Rows(J).Item("SolM").ToString), DS.Tables("ACC_E").Rows(J).Item("Money").ToString, False, DS.Tables("ACC_D").Rows(0).Item("CodeD").ToString)
            Else
              Make_HR(-Val(DS.Tables("ACC_E").Rows(J).Item("Daen").ToString), Val(DS.Tables("ACC_E").Rows(J).Item("SolM").ToString), DS.Tables("ACC_E").Rows(J).Item("Money").ToString, False, DS.Tables("ACC_E").Rows(J).Item("Code").ToString)
              Make_HR(-Val(DS.Tables("ACC_E").Rows(J).Item("Daen").ToString), Val(DS.Tables("ACC_E").Rows(J).Item("SolM").ToString), DS.Tables("ACC_E").Rows(J).Item("Money").ToString, True, DS.Tables("ACC_D").Rows(0).Item("CodeD").ToString)
            End If
            Application.DoEvents()
            If Err.Number <> 0 Then Exit For
          Next
          ' Clearing DS keeps Rows(0) of ACC_D pointing at the current row's header for the next
          ' selected row.
          DS.Clear()
          ' After an error, the message is shown and the loop ends before this row is deleted.
          If Err.Number <> 0 Then MsgBox(Err.Description, vbCritical, STitle) : Exit For
        End If
        ' Rows without the label go straight to deletion, and their grid row is removed right
        ' after.
        Data_Delete("ACC_D", " Where [Number] = " & DG.Item(0, DGRow.Index).Value)
        Data_Delete("ACC_E", " Where [Number] = " & DG.Item(0, DGRow.Index).Value)
        DG.Rows.RemoveAt(DGRow.Index)
        Application.DoEvents()
      Next
      Me.Cursor = Cursors.Default
      S_Enabled()
      Close_Net()
      ' Recomputes the totals with the existing SWhere instead of a full reload. This relies on
      ' GSQLCmd or AccessCmd having been created by an earlier Flex_Ref.
      If DG.RowCount > 0 Then
        TQty.Text = "عدد السندات : " & DG.Rows.Count
        If DatabaseType Then
          GSQLCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
          GDR = GSQLCmd.ExecuteReader
          GDR.Read()
          TMaden.Text = "مجموع المقبوضات : " & Math.Round(GDR("SMaden"), Users_Digits)
          TDaen.Text = "مجموع المدفوعات : " & Math.Round(GDR("SDaen"), Users_Digits)
          GDR.Close()
        Else
          AccessCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D]" & SWhere
          AccessDR = AccessCmd.ExecuteReader
          AccessDR.Read()
          TMaden.Text = "مجموع المقبوضات : " & Math.Round(AccessDR("SMaden"), Users_Digits)
          TDaen.Text = "مجموع المدفوعات : " & Math.Round(AccessDR("SDaen"), Users_Digits)
          AccessDR.Close()
        End If
      Else
        TQty.Text = "عدد السندات : 0"
        TMaden.Text = "مجموع المقبوضات : 0"
        TDaen.Text = "مجموع المدفوعات : 0"
      End If
    End If
  End Sub

  ''' <summary>
  ''' Also handles double-click. It passes edit permission through New_Edit(11) and the hidden
  ''' Number through T_NumRec, and resets Is_Save(11) so the grid reloads only if FrmQN2 sets it.
  ''' With Users_Check(10), Show returns at once, so the Is_Save check runs right after the form
  ''' opens.
  ''' </summary>
  Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
    On Error Resume Next
    If DG.RowCount = 0 Then Exit Sub
    Dim FQuyod = New FrmQN2
    DG.Focus()
    New_Edit(11) = P04.Enabled
    Is_Save(11) = False
    T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
    If Users_Check(10) Then
      FQuyod.Show(Me)
    Else
      FQuyod.ShowDialog(Me)
    End If
    If Is_Save(11) Then Flex_Ref()
  End Sub

  ''' <summary>
  ''' Opens FrmQN2 for a new record: New_Edit(11) is True and T_NumRec is 0.
  ''' </summary>
  Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
    On Error Resume Next
    Dim FQuyod = New FrmQN2
    New_Edit(11) = True
    T_NumRec = 0
    Is_Save(11) = False
    If Users_Check(10) Then
      FQuyod.Show(Me)
    Else
      FQuyod.ShowDialog(Me)
    End If
    If Is_Save(11) Then Flex_Ref()
  End Sub

  Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
    Flex_Ref()
  End Sub

  ''' <summary>
  ''' Pressing Enter in NumB or either date picker reloads the grid with the new filter.
  ''' </summary>
  Private Sub NumB_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumB.KeyDown, FDate.KeyDown, TDate.KeyDown
    If e.KeyCode = Keys.Enter Then Flex_Ref()
  End Sub

  ''' <summary>
  ''' Any of the five checkboxes changing reloads the grid.
  ''' </summary>
  Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged
    Flex_Ref()
  End Sub

  Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
    On Error Resume Next
    If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
      ' Suppressing the key stops the grid from moving to the next row before the current row's
      ' Number is read.
      e.SuppressKeyPress = True
      Dim FQuyod = New FrmQN2
      New_Edit(11) = P04.Enabled
      Is_Save(11) = False
      T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
      If Users_Check(10) Then
        FQuyod.Show(Me)
      Else
        FQuyod.ShowDialog(Me)
      End If
      If Is_Save(11) Then Flex_Ref()
    End If
  End Sub
End Class
