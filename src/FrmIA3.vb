''' <summary>
''' Lists shipment lines from the Ship_E_F view in one of two grids and lets the user open, print,
''' export or group them. Flex_Ref does each refresh. Reading_Record builds the Where clause SWhere
''' from the filter controls, TSFilter adds conditions from the filter dialog, and Get_Fields
''' supplies the column list STable and the parallel column-layout lists. Code1 shows one row per
''' record in DG1 (NumP = 1) with five totals; Code2 shows every line in DG2 with tick boxes and two
''' totals. The shared flag Is_SP is False only while the form loads, which silences the City and
''' Code handlers and makes Reading_Record add a [Number] = 0 condition. P05 ties the ticked DG2
''' lines to a new Ship_G record and fills that record's totals.
''' </summary>
Public Class FrmIA3
  ''' <summary>
  ''' DS is a scratch dataset that Read_Stock, the report buttons and P05 share; each of them clears
  ''' it after use so the next Fill starts empty. DT1 and DT2 hold the rows shown in DG1 and DG2.
  ''' </summary>
  Dim DS, DS1 As New DataSet
  Dim Xi, M, N As Integer
  Dim DT1, DT2 As New DataTable
  ''' <summary>
  ''' Field_List, Width_List, Caption1_List and Caption2_List are parallel: entry k of each
  ''' describes grid column k, and Flex_Size_Caption reads them together.
  ''' </summary>
  Dim Width_List, Field_List As New ListBox
  Dim Adapt As New SqlClient.SqlDataAdapter
  ''' <summary>
  ''' These lists and the hidden F_NumInv and T_NumInv combos are filled by Read_NumErs together
  ''' with the visible NumErs combos. Each hidden combo is kept at the same index as its visible
  ''' partner.
  ''' </summary>
  Dim F_Text10_List, T_Text10_List As New ListBox
  Dim Caption1_List, Caption2_List As New ListBox
  Dim AAdapt As New OleDb.OleDbDataAdapter
  Dim TDataRc1, TDataRc2 As New ADODB.Recordset
  Dim F_NumInv, T_NumInv As New ComboBox
  ''' <summary>
  ''' SWhere is rebuilt on every refresh, and the report buttons reuse the last value. STable goes
  ''' into the SELECT as its column list. TSFilter follows SWhere directly, so it must be empty or
  ''' start with a connective such as " And".
  ''' </summary>
  Dim TSFilter, SWhere, STable As String

  ''' <summary>
  ''' Doubles each single quote so that a user value can sit inside a quoted SQL literal: O'Neil
  ''' becomes O''Neil.
  ''' </summary>
  Private Function SqlText(ByVal S As String) As String
    Return Replace(S, "'", "''")
  End Function

  ''' <summary>
  ''' Builds the Where clause into S1. It always has the date range, the Like filters and [FromTard]
  ''' &lt;&gt; 0. Further conditions are added only for filled or ticked controls.
  ''' </summary>
  Private Sub Reading_Record(ByRef S1 As String)
    On Error Resume Next
    ' SQL Server takes quoted date text, while the Access path needs # delimiters around the same
    ' formatted dates.
    If DatabaseType = True Then
      S1 = " Where [Date] Between '" & Format(FDate.Value, R_Date) & "' And '" & Format(TDate.Value, R_Date) & "'"
    Else
      S1 = " Where [Date] Between #" & Format(FDate.Value, R_Date) & "# And #" & Format(TDate.Value, R_Date) & "#"
    End If
    ' An empty text box gives Like '%%', which matches any non-null value, so a blank field does
    ' not narrow the result.
    S1 = S1 & " And [FNameA] Like '%" & SqlText(FNameA.Text) & "%' And [TNameA] Like '%" & SqlText(TNameA.Text) & "%' And [Note] Like '%" & SqlText(Note.Text) & "%' And [FromTard] <> 0 And [Stock] Like '%" & SqlText(Stock.Text) & "%'"
    ' In Code1 mode the goods box filters [Goods]. In Code2 mode it filters [DescA], and only that
    ' mode applies Check1 and Check2.
    If Code1.Checked = True Then
      S1 = S1 & " And [Goods] Like '%" & SqlText(Goods.Text) & "%'"
    Else
      S1 = S1 & " And [DescA] Like '%" & SqlText(Goods.Text) & "%'"
      ' Check1 keeps lines already linked (F_Num_G <> 0) and Check2 keeps unlinked ones. Ticking
      ' both adds both conditions, which no row can meet. The same holds for the pairs Check3/4,
      ' Check5/6 and Check7/8.
      If Check1.Checked = True Then
        S1 = S1 & " And [F_Num_G] <> 0"
      End If
      If Check2.Checked = True Then
        S1 = S1 & " And [F_Num_G] = 0"
      End If
    End If
    If City.Text <> "" Then
      S1 = S1 & " And [City] = '" & SqlText(City.Text) & "'"
    End If
    ' With only the From number given, this is an exact match. With both given, it is an inclusive
    ' range compared as quoted text. With only the To number given, no NumErs condition is added.
    If F_NumErs.Text <> "" And T_NumErs.Text = "" Then
      S1 = S1 & " And [NumErs] = '" & SqlText(F_NumErs.Text) & "'"
    ElseIf F_NumErs.Text <> "" And T_NumErs.Text <> "" Then
      S1 = S1 & " And [NumErs] >= '" & SqlText(F_NumErs.Text) & "' And [NumErs] <= '" & SqlText(T_NumErs.Text) & "'"
    End If
    If Check3.Checked = True Then
      S1 = S1 & " And [Sum03] <> 0"
    End If
    If Check4.Checked = True Then
      S1 = S1 & " And [Sum03] = 0"
    End If
    If Check5.Checked = True Then
      S1 = S1 & " And [Text02] <> ''"
    End If
    If Check6.Checked = True Then
      S1 = S1 & " And [Text02] = ''"
    End If
    If Check7.Checked = True Then
      S1 = S1 & " And [Text03] <> ''"
    End If
    If Check8.Checked = True Then
      S1 = S1 & " And [Text03] = ''"
    End If
    ' Is_SP is False only during FrmIA3_Load, so only the first refresh gets this extra condition.
    If Is_SP = False Then
      S1 = S1 & " And [Number] = 0"
    End If
  End Sub


  ''' <summary>
  ''' Rebuilds the four parallel column lists for the current mode. Read_Records receives STable and
  ''' the lists, with 18 for the DG1 layout and 19 for the DG2 layout; P02 and P08 use the same two
  ''' numbers.
  ''' </summary>
  Private Sub Get_Fields()
    On Error Resume Next

    Field_List.Items.Clear()
    Width_List.Items.Clear()
    Caption1_List.Items.Clear()
    Caption2_List.Items.Clear()
    If Code1.Checked = True Then
      Field_List.Items.Add("Number")
      Width_List.Items.Add("0")
      Caption1_List.Items.Add("")
      Caption2_List.Items.Add("")
      Call Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 18)
    Else
      ' The two leading entries match the first two DG2 columns. The click handlers read those
      ' columns as the tick value (column 0) and the record number (column 1). The second one has
      ' width 0, so it is hidden.
      Field_List.Items.Add("Number")
      Width_List.Items.Add("30")
      Caption1_List.Items.Add("#")
      Caption2_List.Items.Add("#")
      Field_List.Items.Add("Number")
      Width_List.Items.Add("0")
      Caption1_List.Items.Add("")
      Caption2_List.Items.Add("")

      Call Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 19)
      ' The caption pairs here are added just before each field, so all four lists gain two
      ' entries and stay the same length. FrmTrd and F_Num_G become the last two, hidden DG2
      ' columns, and P05 and DG2_CellClick address them by ColumnCount - 2 and ColumnCount - 1.
      Caption1_List.Items.Add("")
      Caption2_List.Items.Add("")
      Field_List.Items.Add("FrmTrd")
      Width_List.Items.Add("0")
      Caption1_List.Items.Add("")
      Caption2_List.Items.Add("")
      Field_List.Items.Add("F_Num_G")
      Width_List.Items.Add("0")
    End If
  End Sub

  ''' <summary>
  ''' Get_Fields must run before the first Flex_Ref so that STable and the layout lists exist. The
  ''' form is then sized to the main window less a 20-pixel margin on each side.
  ''' </summary>
  Private Sub Auto_Size()
    On Error Resume Next
    Get_Fields()

    Top = 20
    Left = 20
    Me.Width = FrmMain.ToolStrip1.Width - 40
    Me.Height = FrmMain.Height - 40
  End Sub

  ''' <summary>
  ''' Xi takes the change in GroupBox1's width, and the same change is passed to the grids, name
  ''' boxes and labels. Example: the form grows from 1000 to 1100, GroupBox1 goes from 960 to 1060,
  ''' Xi = 100, and DG1, DG2, FNameA and TNameA each grow by 100.
  ''' </summary>
  Private Sub FrmIA3_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    On Error Resume Next
    Xi = GroupBox1.Width
    GroupBox1.Width = Me.Width - 40
    Xi = GroupBox1.Width - Xi
    DG1.Width = DG1.Width + Xi
    DG2.Width = DG2.Width + Xi

    Label4.Left = Label4.Left + Xi
    FNameA.Width = FNameA.Width + Xi

    Label5.Left = Label5.Left + Xi
    TNameA.Width = TNameA.Width + Xi

    Label3.Left = Label5.Left
    Note.Width = TNameA.Width - 227
    SubTotal.Width = SubTotal.Width + Xi

    ' The grids fill the height left after the toolbar, the filter group and the totals strip,
    ' less 62 pixels of margin.
    DG1.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
    DG2.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62

    ' The five total labels share the strip equally. A 1000-pixel strip gives each label 200.
    TTard.Width = SubTotal.Width / 5
    TKg.Width = SubTotal.Width / 5
    TSum1.Width = SubTotal.Width / 5
    TSum2.Width = SubTotal.Width / 5
    TSum3.Width = SubTotal.Width / 5
  End Sub

  ''' <summary>
  ''' Sets the action buttons from the current grid. They are enabled by user permission
  ''' (Users_CheckL) when that grid has rows and disabled when it is empty.
  ''' </summary>
  Private Sub S_Enabled()
    On Error Resume Next
    If Code1.Checked = True Then
      If DG1.RowCount > 0 Then
        P03.Enabled = Users_CheckL(164)
        P04.Enabled = Users_CheckL(42)
        P05.Enabled = Users_CheckL(82)
        P06.Enabled = Users_CheckL(164)
        P09.Enabled = Users_CheckL(164)
        P11.Enabled = Users_CheckL(46)
        P12.Enabled = Users_CheckL(164)
      Else
        P04.Enabled = False
        P09.Enabled = False
        P06.Enabled = False
        P08.Enabled = False
        P11.Enabled = False
        P12.Enabled = False
        P03.Enabled = False
        P05.Enabled = False
      End If

      ' P05 and Check1/Check2 belong to Code2 only, so Code1 turns them off after the row-based
      ' settings.
      P05.Enabled = False
      Check1.Enabled = False
      Check2.Enabled = False
    Else
      ' This True is overwritten in both branches below. It is kept only if an error skips those
      ' lines.
      P05.Enabled = True
      Check1.Enabled = True
      Check2.Enabled = True
      If DG2.RowCount > 0 Then
        P03.Enabled = Users_CheckL(164)
        P04.Enabled = Users_CheckL(42)
        P05.Enabled = Users_CheckL(82)
        P06.Enabled = Users_CheckL(164)
        P09.Enabled = Users_CheckL(164)
        P11.Enabled = Users_CheckL(46)
        P12.Enabled = Users_CheckL(164)
      Else
        P04.Enabled = False
        P09.Enabled = False
        P06.Enabled = False
        P08.Enabled = False
        P11.Enabled = False
        P12.Enabled = False
        P03.Enabled = False
        P05.Enabled = False
      End If
    End If
    ' P08 runs last, so it depends on permission 0 alone, even after an empty grid disabled it
    ' above.
    P08.Enabled = Users_CheckL(0)
  End Sub

  ''' <summary>
  ''' Refreshes the visible grid and its totals. The order matters: Reading_Record rebuilds SWhere,
  ''' the grid is unbound and its table emptied, rows are loaded through a data reader, S_Enabled
  ''' and Flex_Size_Caption run, and then a second query on the same command fills the totals.
  ''' </summary>
  Private Sub Flex_Ref()
    On Error Resume Next

    Me.Cursor = Cursors.WaitCursor

    Reading_Record(SWhere)

    If Code1.Checked = True Then
      ' The grid is detached before DT1.Clear so that it does not redraw while the rows are
      ' removed. DT1 is bound again once Load has refilled it.
      DG1.DataBindings.Clear()
      DG1.DataMember = ""
      DG1.ClearSelection()
      DG1.DataSource = Nothing
      DT1.Clear()
      If DatabaseType = True Then
        GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], " & STable & " FROM Ship_E_F" & SWhere & TSFilter & " And [NumP] = 1 Order By [City], [NumErs], [FromTard]", GSQLConnection)
        GDR = GSQLCmd.ExecuteReader
        DT1.Load(GDR)
        DG1.DataSource = DT1
        ' The reader is closed before S_Enabled and before the command is reused below, because a
        ' connection can have only one open reader at a time.
        GDR.Close()
        S_Enabled()
      Else
        AccessCmd = New OleDb.OleDbCommand("SELECT [Number], " & STable & " FROM Ship_E_F" & SWhere & TSFilter & " And [NumP] = 1 Order By [City], [NumErs], [FromTard]", AccessConnection)
        AccessDR = AccessCmd.ExecuteReader
        DT1.Load(AccessDR)
        DG1.DataSource = DT1
        AccessDR.Close()
        S_Enabled()
      End If
      Call Flex_Size_Caption(DG1, Field_List, Caption2_List, Width_List)

      If DG1.RowCount > 0 Then
        If DatabaseType = True Then
          ' The totals use the same SWhere, TSFilter and NumP = 1 condition as the grid query, so
          ' they cover exactly the rows shown. Each total is rounded to Users_Digits decimals.
          GSQLCmd.CommandText = "Select Sum([NumTard]) AS SNumTard, Sum([KgAll]) AS SKgAll, Sum([Sum01]) AS SSum01, Sum([Sum02]) AS SSum02, Sum([Sum03]) AS SSum03 From [Ship_E_F]" & SWhere & TSFilter & " And [NumP] = 1"
          GDR = GSQLCmd.ExecuteReader
          GDR.Read()
          TKg.Text = "الوزن القائم : " & Math.Round(GDR("SKgAll"), Users_Digits)
          TSum1.Text = "أجور الشحن : " & Math.Round(GDR("SSum01"), Users_Digits)
          TSum2.Text = "الخدمات : " & Math.Round(GDR("SSum02"), Users_Digits)
          TSum3.Text = "الحوالات : " & Math.Round(GDR("SSum03"), Users_Digits)

          TTard.Text = "عدد الطرود : " & GDR("SNumTard")
          GDR.Close()
        Else
          AccessCmd.CommandText = "Select Sum([NumTard]) AS SNumTard, Sum([KgAll]) AS SKgAll, Sum([Sum01]) AS SSum01, Sum([Sum02]) AS SSum02, Sum([Sum03]) AS SSum03 From [Ship_E_F]" & SWhere & TSFilter & " And [NumP] = 1"
          AccessDR = AccessCmd.ExecuteReader
          AccessDR.Read()
          TKg.Text = "الوزن القائم : " & Math.Round(AccessDR("SKgAll"), Users_Digits)
          TSum1.Text = "أجور الشحن : " & Math.Round(AccessDR("SSum01"), Users_Digits)
          TSum2.Text = "الخدمات : " & Math.Round(AccessDR("SSum02"), Users_Digits)
          TSum3.Text = "الحوالات : " & Math.Round(AccessDR("SSum03"), Users_Digits)

          TTard.Text = "عدد الطرود : " & AccessDR("SNumTard")

          AccessDR.Close()
        End If
      Else
        TTard.Text = "عدد الطرود : 0"
        TKg.Text = "الوزن القائم : 0"
        TSum1.Text = "أجور الشحن : 0"
        TSum2.Text = "الخدمات : 0"
        TSum3.Text = "الحوالات : 0"
      End If
      DG1.Visible = True
      DG2.Visible = False

    Else
      DG2.DataBindings.Clear()
      DG2.DataMember = ""
      DG2.ClearSelection()
      DG2.DataSource = Nothing
      DT2.Clear()
      If DatabaseType = True Then
        ' This mode lists every line, not only NumP = 1, and adds FrmTrd and F_Num_G at the end
        ' for P05 and the tick handler.
        GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], " & STable & ", [FrmTrd], [F_Num_G] FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", GSQLConnection)
        GDR = GSQLCmd.ExecuteReader
        DT2.Load(GDR)
        DG2.DataSource = DT2
        GDR.Close()
        S_Enabled()
      Else
        AccessCmd = New OleDb.OleDbCommand("SELECT [Number], " & STable & ", [FrmTrd], [F_Num_G] FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", AccessConnection)
        AccessDR = AccessCmd.ExecuteReader
        DT2.Load(AccessDR)
        DG2.DataSource = DT2
        AccessDR.Close()
        S_Enabled()
      End If
      ' The money totals have no meaning for individual lines, so only the parcel and weight
      ' labels are filled in this mode.
      TSum1.Text = ""
      TSum2.Text = ""
      TSum3.Text = ""

      Call Flex_Size_Caption(DG2, Field_List, Caption2_List, Width_List)

      If DG2.RowCount > 0 Then
        If DatabaseType = True Then
          ' The parcel count here is Sum(First * NumTrd). A line with First = 2 and NumTrd = 3
          ' adds 6 parcels.
          GSQLCmd.CommandText = "Select Sum([First] * [NumTrd]) AS SNumTard, Sum([SKgOne]) AS SKgAll From [Ship_E_F]" & SWhere & TSFilter
          GDR = GSQLCmd.ExecuteReader
          GDR.Read()
          TKg.Text = "الوزن القائم : " & Math.Round(GDR("SKgAll"), Users_Digits)
          TTard.Text = "عدد الطرود : " & GDR("SNumTard")
          GDR.Close()
        Else
          AccessCmd.CommandText = "Select Sum([First] * [NumTrd]) AS SNumTard, Sum([SKgOne]) AS SKgAll From [Ship_E_F]" & SWhere & TSFilter
          AccessDR = AccessCmd.ExecuteReader
          AccessDR.Read()
          TKg.Text = "الوزن القائم : " & Math.Round(AccessDR("SKgAll"), Users_Digits)
          TTard.Text = "عدد الطرود : " & AccessDR("SNumTard")
          AccessDR.Close()
        End If
      Else
        TTard.Text = "عدد الطرود : 0"
        TKg.Text = "الوزن القائم : 0"
      End If

      DG1.Visible = False
      DG2.Visible = True
    End If
    Me.Cursor = Cursors.Default
  End Sub

  ''' <summary>
  ''' Runs for every cell that is painted and resets the same row colours each time: light green,
  ''' with white on alternating rows.
  ''' </summary>
  Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG1.CellFormatting, DG2.CellFormatting
    DG1.DefaultCellStyle.BackColor = Color.LightGreen
    DG1.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    DG2.DefaultCellStyle.BackColor = Color.LightGreen
    DG2.AlternatingRowsDefaultCellStyle.BackColor = Color.White
  End Sub

  ''' <summary>
  ''' Fills the Stock combo with a blank item and the Stage1 to Stage5 values of the first ACC_W row
  ''' for the selected city. The blank item lets the Stock filter match everything. If the city has
  ''' no ACC_W row, the combo stays empty.
  ''' </summary>
  Private Sub Read_Stock()
    On Error Resume Next
    Stock.Items.Clear()
    If DatabaseType = True Then
      Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = '" & SqlText(City.Text) & "'", GSQLConnection)
      Adapt.Fill(DS, "ACC_W")
    Else
      AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = '" & SqlText(City.Text) & "'", AccessConnection)
      AAdapt.Fill(DS, "ACC_W")
    End If
    If DS.Tables("ACC_W").Rows.Count > 0 Then
      Stock.Items.Add("")
      Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage1").ToString)
      Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage2").ToString)
      Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage3").ToString)
      Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage4").ToString)
      Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage5").ToString)
    End If
    ' The ACC_W table is emptied so that the next Fill does not add a second city's rows after
    ' this one's.
    DS.Tables("ACC_W").Clear()
  End Sub


  Private Sub FrmIA3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      Close()
    ElseIf e.KeyCode = Keys.F5 Then
      Call Flex_Ref()
    End If

  End Sub

  ''' <summary>
  ''' The order matters. Is_SP is False while Code1 and City are set, so their change handlers
  ''' return without refreshing. The field lists and stock come next, then one refresh, and only
  ''' then is Is_SP set to True.
  ''' </summary>
  Private Sub FrmIA3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Is_SP = False
    TDate.Value = Now.Date
    Call Read_Text(City, "ACC_W", "City")
    Code1.Checked = True
    City.Text = Users_City

    ' The default range runs from one month before today up to today. Get_Dates may replace it
    ' when Users_Check(6) is set.
    FDate.Value = DateAdd("M", -1, Now.Date)

    Call Read_NumErs(F_NumErs, F_NumInv, F_Text10_List, City.Text)
    Call Read_NumErs(T_NumErs, T_NumInv, T_Text10_List, City.Text)
    If Users_Check(6) = True Then
      Call Get_Dates(FDate.Value, TDate.Value, "Ship_E")
    End If
    TSFilter = ""
    Call Auto_Size()
    Call Read_Stock()
    Call Flex_Ref()
    Is_SP = True

  End Sub

  Private Sub FrmIA3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    DT1.Clear()
    DT2.Clear()
  End Sub


  Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
    Close()
  End Sub

  ''' <summary>
  ''' Opens the filter dialog for this mode's layout (18 or 19). The returned SFilter is kept in
  ''' TSFilter only when the dialog reports PassGo.
  ''' </summary>
  Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
    If Code1.Checked = True Then
      T_NumRec = 18
      FrmFilter.ShowDialog(Me)
    Else
      T_NumRec = 19
      FrmFilter.ShowDialog(Me)
    End If

    If PassGo = True Then
      TSFilter = SFilter
      Call Flex_Ref()
    End If

  End Sub

  ''' <summary>
  ''' Reuses SWhere from the last Flex_Ref, so filter edits that have not been refreshed are not in
  ''' the report. The NumP = 1 condition is also absent, so the report gets every line even in Code1
  ''' mode.
  ''' </summary>
  Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
    On Error Resume Next
    If DatabaseType = True Then
      Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", GSQLConnection)
      Adapt.Fill(DS, "Ship_E_F")
    Else
      AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", AccessConnection)
      AAdapt.Fill(DS, "Ship_E_F")
    End If
    Call ClassReport.Print_Crystal(DS, 65, True)
    DS.Clear()
  End Sub

  ''' <summary>
  ''' DG1 keeps the record number in column 0, while DG2 keeps it in column 1 because column 0 holds
  ''' the tick. The shared values are set before FrmBN1 opens. After a modal edit, Is_Save(7)
  ''' decides whether to refresh. In modeless mode, FrmBN1_Closed makes the same check when the
  ''' window closes.
  ''' </summary>
  Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG1.MouseDoubleClick, DG2.MouseDoubleClick
    On Error Resume Next
    If Code1.Checked = True Then
      If DG1.RowCount = 0 Then Exit Sub
      DG1.Focus()
      Is_Eng = False
      T_NumRec = Val(DG1.Item(0, DG1.CurrentRow.Index).Value)
    Else
      If DG2.RowCount = 0 Then Exit Sub
      DG2.Focus()
      Is_Eng = False
      T_NumRec = Val(DG2.Item(1, DG2.CurrentRow.Index).Value)
    End If

    Dim F As New FrmBN1
    tCity = City.Text
    tNumErs = F_NumErs.Text
    New_Edit(7) = P04.Enabled
    Is_Save(7) = False

    If Users_Check(10) = True Then
      AddHandler F.FormClosed, AddressOf FrmBN1_Closed
      F.Show(Me)
    Else
      F.ShowDialog(Me)
    End If
    If Is_Save(7) = True Then
      Call Flex_Ref()
    End If
  End Sub

  Private Sub FrmBN1_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
    If Is_Save(7) = True Then
      Call Flex_Ref()
    End If
  End Sub

  ''' <summary>
  ''' Creates an empty Ship_G record, links every ticked DG2 line to it through Ship_F.Num_G, and
  ''' then fills that record from the linked Ship_E_F rows. It then refreshes the grid and opens
  ''' FrmEN2.
  ''' </summary>
  Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
    On Error Resume Next
    If MsgBox("سيتم إنشاء إشعار تسليم بضائع ، فهل أنت متأكد ؟", vbQuestion + vbYesNo, Stitle) = vbYes Then
      Dim F As New FrmEN2
      Call Open_Net()
      Dim T_NumBNAll As Integer
      Dim SRefProduct As String = ""
      Dim i As Integer

      Call Read_NumRec_Ship_G(SRefProduct, T_NumBNAll)

      T_NumRec = Add_Rec_Empty(6, "Ship_G")

      With DG2
        For i = 0 To .RowCount - 1
          If .Item(0, i).Value Then
            ' A line is identified by its record Number (column 1) and its FrmTrd value
            ' (second-to-last column). Only ticked rows are linked.
            Call Data_UpDate("Ship_F", "[Num_G] = " & T_NumRec, " Where [Number] = " & Val(.Item(1, i).Value) & " And [FrmTrd] = " & Val(.Item(.ColumnCount - 2, i).Value))
          End If
        Next
      End With
      Dim NumTardAll As Integer = 0
      Dim i1 As Integer
      gStr = ""
      gStr1 = ""

      Dim SKgAll As Double = 0
      Dim SDesc, STard As String
      SDesc = ""
      STard = ""
      Dim SNumRec As Integer = 0
      Dim Sum01 As Double = 0
      Dim Sum02 As Double = 0
      Dim Sum03 As Double = 0
      Dim Sum04 As Double = 0
      If DatabaseType = True Then
        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM Ship_E_F Where F_Num_G = " & T_NumRec & " And F_Num_G <> 0 Order By [City], [NumErs], [FromTard], [NumP]", GSQLConnection)
        Adapt.Fill(DS, "Ship_E_F")
      Else
        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM Ship_E_F Where F_Num_G = " & T_NumRec & " And F_Num_G <> 0 Order By [City], [NumErs], [FromTard], [NumP]", AccessConnection)
        AAdapt.Fill(DS, "Ship_E_F")
      End If
      For i1 = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
        ' Name and address come from the first row whose value is not empty.
        If gStr = "" Then gStr = DS.Tables("Ship_E_F").Rows(i1).Item("TNameA").ToString
        If gStr1 = "" Then gStr1 = DS.Tables("Ship_E_F").Rows(i1).Item("TAddrA").ToString
        NumTardAll = NumTardAll + Val(DS.Tables("Ship_E_F").Rows(i1).Item("NumTrd").ToString) * Val(DS.Tables("Ship_E_F").Rows(i1).Item("First").ToString)
        SKgAll = SKgAll + Val(DS.Tables("Ship_E_F").Rows(i1).Item("SKgOne").ToString)

        ' Sum07, Sum08 and Sum03 are added once for each run of consecutive rows with the same
        ' Number. Sum07 and Sum08 count only when Code = 1. SNumRec starts at 0, so the first row
        ' counts unless its Number is 0.
        If SNumRec <> Val(DS.Tables("Ship_E_F").Rows(i1).Item("Number").ToString) Then
          SNumRec = Val(DS.Tables("Ship_E_F").Rows(i1).Item("Number").ToString)
          If Val(DS.Tables("Ship_E_F").Rows(i1).Item("Code").ToString) = 1 Then
            Sum01 = Sum01 + Val(DS.Tables("Ship_E_F").Rows(i1).Item("Sum07").ToString)
            Sum02 = Sum02 + Val(DS.Tables("Ship_E_F").Rows(i1).Item("Sum08").ToString)
          End If
          Sum03 = Sum03 + Val(DS.Tables("Ship_E_F").Rows(i1).Item("Sum03").ToString)
        End If
        ' Builds the parcel list. Each row adds its FrmTrd value, or FrmTrd..ToTrd when the two
        ' differ, joined by " - ". Rows (1,1) and (3,5) give "1 - 3..5".
        If STard = "" Then
          If Val(DS.Tables("Ship_E_F").Rows(i1).Item("FrmTrd").ToString) = Val(DS.Tables("Ship_E_F").Rows(i1).Item("ToTrd").ToString) Then
            STard = Val(DS.Tables("Ship_E_F").Rows(i1).Item("FrmTrd").ToString)
          Else
            STard = Val(DS.Tables("Ship_E_F").Rows(i1).Item("FrmTrd").ToString) & ".." & Val(DS.Tables("Ship_E_F").Rows(i1).Item("ToTrd").ToString)
          End If
        Else
          If Val(DS.Tables("Ship_E_F").Rows(i1).Item("FrmTrd").ToString) = Val(DS.Tables("Ship_E_F").Rows(i1).Item("ToTrd").ToString) Then
            STard = STard & " - " & Val(DS.Tables("Ship_E_F").Rows(i1).Item("FrmTrd").ToString)
          Else
            STard = STard & " - " & Val(DS.Tables("Ship_E_F").Rows(i1).Item("FrmTrd").ToString) & ".." & Val(DS.Tables("Ship_E_F").Rows(i1).Item("ToTrd").ToString)
          End If
        End If
      Next
      DS.Clear()

      If DatabaseType = True Then
        ' Grouping on DescA gives each description once. They are then joined with " - " into the
        ' Goods text.
        Adapt = New SqlClient.SqlDataAdapter("SELECT [DescA] FROM [Ship_F] Where [Num_G] = " & T_NumRec & " Group By [DescA]", GSQLConnection)
        Adapt.Fill(DS, "Ship_F")
        Adapt.Dispose()
      Else
        AAdapt = New OleDb.OleDbDataAdapter("SELECT [DescA] FROM [Ship_F] Where [Num_G] = " & T_NumRec & " Group By [DescA]", AccessConnection)
        AAdapt.Fill(DS, "Ship_F")
        AAdapt.Dispose()
      End If
      For i1 = 0 To DS.Tables("Ship_F").Rows.Count - 1
        If SDesc = "" Then
          SDesc = DS.Tables("Ship_F").Rows(i1).Item("DescA").ToString
        Else
          SDesc = SDesc & " - " & DS.Tables("Ship_F").Rows(i1).Item("DescA").ToString
        End If
      Next
      DS.Clear()

      ' T_NumBNAll is written as a number to NumB and as text to NumRec. Sum04 is Sum01 + Sum02
      ' before rounding: Sum01 = 10 and Sum02 = 2.5 give 12.5.
      Call Data_UpDate("Ship_G", "[NumB] = " & T_NumBNAll & ", [NumRec] = '" & T_NumBNAll & "', [Name] = '" & SqlText(gStr) & "', [Addr] = '" & SqlText(gStr1) & "', [NumTard] = " & NumTardAll & ", [KgAll] = " & Math.Round(SKgAll, Users_Digits) & ", [Sum01] = " & Math.Round(Sum01, Users_Digits) & ", [Sum02] = " & Math.Round(Sum02, Users_Digits) & ", [Sum03] = " & Math.Round(Sum03, Users_Digits) & ", [Sum04] = " & Math.Round(Sum01 + Sum02, Users_Digits) & ", [Goods] = '" & SqlText(SDesc) & "', [STard] = '" & Check_STard(STard) & "'", " Where [Number] = " & T_NumRec)
      Call Close_Net()
      Call Flex_Ref()

      New_Edit(13) = Users_CheckL(82)
      Is_Save(13) = False

      If Users_Check(10) = True Then
        F.Show(Me)
      Else
        F.ShowDialog(Me)
      End If

    End If
  End Sub

  ''' <summary>
  ''' Header and Footer are set before printing. The footer carries all five totals in Code1 mode
  ''' and only parcels and weight in Code2 mode.
  ''' </summary>
  Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
    Header = "* كشوف مختلفة للإرساليات *"
    If Code1.Checked = True Then
      Footer = TTard.Text & "    " & TKg.Text & "    " & TSum1.Text & "    " & TSum2.Text & "    " & TSum3.Text
      Call ClassPrinter.Print_DataGridView(DG1)
    Else
      Footer = TTard.Text & "    " & TKg.Text
      Call ClassPrinter.Print_DataGridView(DG2)
    End If
  End Sub

  Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
    Call Flex_Ref()
  End Sub

  ''' <summary>
  ''' After the column setup dialog reports PassGo, the layout lists are rebuilt before refreshing,
  ''' so the new column choice takes effect.
  ''' </summary>
  Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
    If Code1.Checked = True Then
      T_NumRec = 18
      FrmFixed.ShowDialog(Me)
    Else
      T_NumRec = 19
      FrmFixed.ShowDialog(Me)
    End If
    If PassGo = True Then
      Call Get_Fields()
      Call Flex_Ref()
    End If
  End Sub

  ''' <summary>
  ''' FileName is cleared before the dialog opens, so Cancel leaves it empty and nothing is written.
  ''' FilterIndex (1 for .xlsx, 2 for .xls) is passed to the export.
  ''' </summary>
  Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
    With FrmMain.SaveFileDialog1
      .Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
      .FileName = ""
      .Title = "Save As ..."
      .InitialDirectory = ""
      .ValidateNames = False
      .ShowDialog()
    End With
    Cursor = Cursors.WaitCursor
    If FrmMain.SaveFileDialog1.FileName <> "" Then
      If Code1.Checked = True Then
        Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG1, FrmMain.SaveFileDialog1.FilterIndex)
      Else
        Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG2, FrmMain.SaveFileDialog1.FilterIndex)
      End If
    End If
    Cursor = Cursors.Default
  End Sub

  Private Sub P11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P11.Click
    On Error Resume Next
    If DatabaseType = True Then
      Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", GSQLConnection)
      Adapt.Fill(DS, "Ship_E_F")
    Else
      AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", AccessConnection)
      AAdapt.Fill(DS, "Ship_E_F")
    End If
    Call ClassReport.Print_Crystal(DS, 64, True)
    DS.Clear()
  End Sub

  Private Sub P12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P12.Click
    On Error Resume Next
    If DatabaseType = True Then
      Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", GSQLConnection)
      Adapt.Fill(DS, "Ship_E_F")
    Else
      AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM Ship_E_F" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard], [NumP]", AccessConnection)
      AAdapt.Fill(DS, "Ship_E_F")
    End If
    Call ClassReport.Print_Crystal(DS, 63, True)
    DS.Clear()
  End Sub

  ''' <summary>
  ''' A new city changes the valid NumErs values and stock stages, so both are reloaded before the
  ''' refresh. This is skipped during load.
  ''' </summary>
  Private Sub City_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles City.TextChanged
    If Is_SP = False Then Exit Sub
    Call Read_NumErs(F_NumErs, F_NumInv, F_Text10_List, City.Text)
    Call Read_NumErs(T_NumErs, T_NumInv, T_Text10_List, City.Text)
    Call Read_Stock()
    Call Flex_Ref()
  End Sub

  Private Sub Stock_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Stock.SelectedIndexChanged
    Call Flex_Ref()
  End Sub

  ''' <summary>
  ''' Keeps the hidden F_NumInv combo at the same index as the visible one. Every edit triggers a
  ''' refresh.
  ''' </summary>
  Private Sub F_NumErs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_NumErs.TextChanged
    F_NumInv.SelectedIndex = F_NumErs.SelectedIndex
    Call Flex_Ref()
  End Sub

  Private Sub T_NumErs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_NumErs.TextChanged
    T_NumInv.SelectedIndex = T_NumErs.SelectedIndex
    Call Flex_Ref()
  End Sub

  ''' <summary>
  ''' Text and date filters wait for Enter, while check boxes and combos refresh as soon as they
  ''' change.
  ''' </summary>
  Private Sub FNameA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FNameA.KeyDown, TNameA.KeyDown, FDate.KeyDown, TDate.KeyDown, Note.KeyDown, Goods.KeyDown
    If e.KeyCode = Keys.Enter Then Call Flex_Ref()
  End Sub

  Private Sub Check1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged, Check2.CheckedChanged, Check3.CheckedChanged, Check4.CheckedChanged, Check5.CheckedChanged, Check6.CheckedChanged, Check7.CheckedChanged, Check8.CheckedChanged
    Call Flex_Ref()
  End Sub

  ''' <summary>
  ''' Each mode handler acts only when its own box becomes checked. When one box is unchecked and
  ''' the other checked, the grid is rebuilt once, not twice.
  ''' </summary>
  Private Sub Code1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Code1.CheckedChanged
    If Is_SP = False Then Exit Sub
    If Code1.Checked = True Then
      Call Get_Fields()
      Call Flex_Ref()
    End If
  End Sub

  Private Sub Code2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Code2.CheckedChanged
    If Is_SP = False Then Exit Sub
    If Code2.Checked = True Then
      Call Get_Fields()
      Call Flex_Ref()
    End If
  End Sub

  ''' <summary>
  ''' Enter opens the current row the same way P04 does. SuppressKeyPress stops the grid from moving
  ''' to the next row first, so CurrentRow is still the one the user chose.
  ''' </summary>
  Private Sub DG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG1.KeyDown, DG2.KeyDown
    On Error Resume Next
    If e.KeyCode = Keys.Enter And DG1.RowCount > 0 And Code1.Checked = True Then
      e.SuppressKeyPress = True
      Dim F As New FrmBN1
      Is_Eng = False

      tCity = City.Text
      tNumErs = F_NumErs.Text
      New_Edit(7) = P04.Enabled
      Is_Save(7) = False

      T_NumRec = Val(DG1.Item(0, DG1.CurrentRow.Index).Value)
      If Users_Check(10) = True Then
        AddHandler F.FormClosed, AddressOf FrmBN1_Closed
        F.Show(Me)
      Else
        F.ShowDialog(Me)
      End If
      If Is_Save(7) = True Then
        Call Flex_Ref()
      End If

    ElseIf e.KeyCode = Keys.Enter And DG2.RowCount > 0 And Code2.Checked = True Then
      e.SuppressKeyPress = True
      Dim F As New FrmBN1
      Is_Eng = False

      tCity = City.Text
      tNumErs = F_NumErs.Text
      New_Edit(7) = P04.Enabled
      Is_Save(7) = False

      T_NumRec = Val(DG2.Item(1, DG2.CurrentRow.Index).Value)
      If Users_Check(10) = True Then
        AddHandler F.FormClosed, AddressOf FrmBN1_Closed
        F.Show(Me)
      Else
        F.ShowDialog(Me)
      End If
      If Is_Save(7) = True Then
        Call Flex_Ref()
      End If
    End If

  End Sub

  ''' <summary>
  ''' A click in the tick column toggles the tick only when the current row's last column (F_Num_G)
  ''' is 0, so lines already linked cannot be ticked for P05. A header click has RowIndex -1, and
  ''' the error it raises is passed over by On Error Resume Next.
  ''' </summary>
  Private Sub DG2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG2.CellClick
    On Error Resume Next
    If e.ColumnIndex = 0 And DG2.RowCount > 0 Then
      If Val(DG2.Item(DG2.ColumnCount - 1, DG2.CurrentRow.Index).Value) = 0 Then
        If DG2.Item(0, e.RowIndex).Value Then
          DG2.Item(0, e.RowIndex).Value = False
        Else
          DG2.Item(0, e.RowIndex).Value = True
        End If
      End If
    End If
  End Sub
End Class
