''' <summary>
''' Builds a grouped summary of parcel counts and weights from the Ship_E_F table, using SQL Server
''' when DatabaseType is True and an Access database through OleDb otherwise. Reading_Record turns
''' the filter controls into one WHERE clause, and Flex_Ref appends it and TSFilter to one of four
''' grouped queries chosen by Code1 to Code4. Flex_Ref then binds the result to DG and runs a totals
''' query for the labels under the grid. Most filter changes, and Enter in the text and date fields,
''' call Flex_Ref again. The shared Is_SP flag is False during Load, which adds [Number] = 0 to the
''' filter and stops City_TextChanged from reloading, and Load sets it to True as its last step.
''' </summary>
Public Class FrmEA1
    ''' <summary>
    ''' Scratch value for FrmEA1_SizeChanged: first the old GroupBox1 width, then how many pixels it
    ''' grew or shrank.
    ''' </summary>
    Dim Xi As Integer
    ''' <summary>
    ''' Holds only the ACC_W table that Read_Stock fills and empties again for each city.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Each grouping mode owns one table (DT1 for Code1 through DT4 for Code4), so a mode's rows
    ''' are cleared and reloaded without touching the other modes' tables.
    ''' </summary>
    Dim DT1 As New DataTable
    Dim DT2 As New DataTable
    Dim DT3 As New DataTable
    Dim DT4 As New DataTable
    ''' <summary>
    ''' Extra condition text from FrmFilter, pasted right after SWhere in every query; Load resets
    ''' it to empty.
    ''' </summary>
    Dim TSFilter As String
    ''' <summary>
    ''' WHERE clause rebuilt by Reading_Record at the start of each Flex_Ref and shared by the
    ''' grouped query and the totals query.
    ''' </summary>
    Dim SWhere As String
    Dim Adapt As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Lists that are never shown on the form; they are only passed to Read_NumErs with the
    ''' matching NumErs and NumInv boxes.
    ''' </summary>
    Dim F_Text10_List, T_Text10_List As New ListBox
    Dim AAdapt As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Combo boxes that are never shown on the form; the NumErs TextChanged handlers keep their
    ''' SelectedIndex in step with F_NumErs and T_NumErs.
    ''' </summary>
    Dim F_NumInv, T_NumInv As New ComboBox

    ''' <summary>
    ''' Writes the clause into S1, which is ByRef, so the caller's SWhere is replaced. Single quotes
    ''' in user text are doubled so they stay inside the quoted literals. An empty name, description
    ''' or warehouse box becomes Like '%%', which does not narrow the result.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        ' Any failing step is skipped and the rest still runs, so an error leaves S1 partly built.
        On Error Resume Next
        If DatabaseType = True Then
            ' SQL Server takes dates as quoted strings; the Access branch below wraps the same
            ' R_Date-formatted dates in # signs. Only rows with a nonzero FromTard are kept.
            S1 = " Where [Date] Between '" & Format(FDate.Value, R_Date) & "' And '" & Format(TDate.Value, R_Date) & "' And [TNameA] Like '%" & Replace(SName.Text, "'", "''") & "%' And [FromTard] <> 0 And [DescA] Like '%" & Replace(Desc.Text, "'", "''") & "%' And [Stock] Like '%" & Replace(Stock.Text, "'", "''") & "%'"
        Else
            S1 = " Where [Date] Between #" & Format(FDate.Value, R_Date) & "# And #" & Format(TDate.Value, R_Date) & "# And [TNameA] Like '%" & Replace(SName.Text, "'", "''") & "%' And [FromTard] <> 0 And [DescA] Like '%" & Replace(Desc.Text, "'", "''") & "%' And [Stock] Like '%" & Replace(Stock.Text, "'", "''") & "%'"
        End If
        If City.Text <> "" Then S1 = S1 & " And [City] = '" & Replace(City.Text, "'", "''") & "'"
        ' With only the lower NumErs filled, the clause matches that exact value; with both
        ' filled, it matches the inclusive range compared as quoted values; with only the upper
        ' filled, NumErs is not filtered.
        If F_NumErs.Text <> "" And T_NumErs.Text = "" Then
            S1 = S1 & " And [NumErs] = '" & Replace(F_NumErs.Text, "'", "''") & "'"
        ElseIf F_NumErs.Text <> "" And T_NumErs.Text <> "" Then
            S1 = S1 & " And [NumErs] >= '" & Replace(F_NumErs.Text, "'", "''") & "' And [NumErs] <= '" & Replace(T_NumErs.Text, "'", "''") & "'"
        End If
        ' Is_SP is False only while the form loads, so only the first refresh adds this [Number] =
        ' 0 condition.
        If Is_SP = False Then S1 = S1 & " And [Number] = 0"
    End Sub

    ''' <summary>
    ''' Places the form 20 pixels in from the top-left of the main window and sizes it 40 pixels
    ''' smaller than the main toolbar width and the main window height.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub

    ''' <summary>
    ''' Moves and resizes the child controls by the same amount GroupBox1 changed. For example, if
    ''' the group box grows by 90 pixels, DG and SName widen by 90, Code1 and Label4 move 90, Code2
    ''' moves 60 and Code3 moves 30.
    ''' </summary>
    Private Sub FrmEA1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        On Error Resume Next
        Xi = Me.GroupBox1.Width
        Me.GroupBox1.Width = Me.Width - 40
        Xi = Me.GroupBox1.Width - Xi
        Me.DG.Width = Me.DG.Width + Xi
        Me.Label4.Left = Me.Label4.Left + Xi
        Me.SName.Width = Me.SName.Width + Xi
        Me.Label5.Left = Me.Label4.Left
        ' Desc is kept 227 pixels narrower than SName.
        Me.Desc.Width = Me.SName.Width - 227
        Me.Code1.Left = Me.Code1.Left + Xi
        Me.Code2.Left = Me.Code2.Left + Xi / 3 * 2
        Me.Code3.Left = Me.Code3.Left + Xi / 3 * 1
        Me.SubTotal.Width = Me.SubTotal.Width + Xi
        ' Grid height takes what is left of the form after the toolbar, the filter group and the
        ' subtotal strip, minus a 62-pixel margin.
        Me.DG.Height = Me.Height - Me.ToolStrip1.Height - Me.GroupBox1.Height - Me.SubTotal.Height - 62
        ' The five summary labels each take one fifth of the subtotal strip; SumName and SumDesc
        ' are never visible at the same time.
        Me.SumName.Width = Me.SubTotal.Width / 5
        Me.SumDesc.Width = Me.SubTotal.Width / 5
        Me.SumTard.Width = Me.SubTotal.Width / 5
        Me.BKgAll.Width = Me.SubTotal.Width / 5
        Me.BTard.Width = Me.SubTotal.Width / 5
    End Sub

    ''' <summary>
    ''' Print (P06) and Excel export (P09) are enabled only when the grid has rows and the user
    ''' passes permission check 162.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        If Me.DG.RowCount > 0 Then
            Me.P06.Enabled = Users_CheckL(162)
            Me.P09.Enabled = Users_CheckL(162)
        Else
            Me.P06.Enabled = False
            Me.P09.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Main refresh, run from almost every filter control. The grid is unbound first, so the column
    ''' setup that follows always matches the freshly loaded table of the current mode. The column
    ''' indexes in each branch follow that branch's SELECT order.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Reading_Record(SWhere)
        Me.DG.DataBindings.Clear()
        Me.DG.DataMember = ""
        Me.DG.ClearSelection()
        Me.DG.DataSource = Nothing
        If Me.Code1.Checked = True Then
            If DatabaseType = True Then
                ' Customer mode groups by city, customer and warehouse. STard sums First*NumTrd
                ' over all rows, while BTard and BKgAll count only rows where F_Num_G is 0. HAVING
                ' drops groups with no such parcels. For example, rows (First 2, NumTrd 3, F_Num_G
                ' 0) and (1, 4, F_Num_G 5) give STard 10 and BTard 6.
                GSQLCmd = New SqlClient.SqlCommand("SELECT [City], [TNameA], Max([TAddrA]) AS MAddr, Max([TPhone]) AS MPhone, Sum([First] * [NumTrd]) AS STard, Round(Sum([SKgOne]), 2) AS SumKg, Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) AS BTard, Round(Sum(CASE WHEN [F_Num_G] = 0 THEN [SKgOne] ELSE 0 END), 2) AS BKgAll, [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [TNameA], [Stock] Having Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) > 0 Order By [TNameA], [City]", GSQLConnection)
                DT1.Clear()
                GDR = GSQLCmd.ExecuteReader
                DT1.Load(GDR)
                Me.DG.DataSource = DT1
                ' The reader is closed before the totals query at the end reuses this same command
                ' object.
                GDR.Close()
                S_Enabled()
            Else
                ' Same query as the SQL Server branch, with IIf in place of CASE WHEN for the
                ' Access dialect.
                AccessCmd = New OleDb.OleDbCommand("SELECT [City], [TNameA], Max([TAddrA]) AS MAddr, Max([TPhone]) AS MPhone, Sum([First] * [NumTrd]) AS STard, Round(Sum([SKgOne]), 2) AS SumKg, Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) AS BTard, Round(Sum(IIf([F_Num_G] = 0, [SKgOne], 0)), 2) AS BKgAll, [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [TNameA], [Stock] Having Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) > 0 Order By [TNameA], [City]", AccessConnection)
                DT1.Clear()
                AccessDR = AccessCmd.ExecuteReader
                DT1.Load(AccessDR)
                Me.DG.DataSource = DT1
                AccessDR.Close()
                S_Enabled()
            End If
            Me.DG.Columns(0).HeaderText = "الجهة المقصد"
            Me.DG.Columns(1).HeaderText = "إسم الزبون"
            Me.DG.Columns(2).HeaderText = "عنوانه"
            Me.DG.Columns(3).HeaderText = "رقم الهاتف"
            Me.DG.Columns(4).HeaderText = "عدد الطرود"
            Me.DG.Columns(5).HeaderText = "الوزن القائم"
            Me.DG.Columns(6).HeaderText = "الطرود المتبقية"
            Me.DG.Columns(7).HeaderText = "الوزن المتبقي"
            Me.DG.Columns(8).HeaderText = "المستودع"
            Me.DG.Columns(0).Width = 130
            Me.DG.Columns(1).Width = 200
            Me.DG.Columns(3).Width = 200
            Me.DG.Columns(4).Width = 100
            Me.DG.Columns(5).Width = 110
            Me.DG.Columns(6).Width = 125
            Me.DG.Columns(7).Width = 120
            Me.DG.Columns(8).Width = 80
            ' The address column fills the leftover width instead of taking a fixed size.
            Me.DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.SumName.Visible = True
            Me.SumTard.Visible = True
            Me.BKgAll.Visible = True
            Me.BTard.Visible = True
            Me.SumDesc.Visible = False
        ElseIf Me.Code2.Checked = True Then
            If DatabaseType = True Then
                ' Goods mode groups by city, goods description, unit and warehouse, with the same
                ' remaining-parcel HAVING rule as customer mode.
                GSQLCmd = New SqlClient.SqlCommand("SELECT [City], [DescA], [TypeA], Sum([First] * [NumTrd]) AS STard, Round(Sum([SKgOne]), 2) AS SumKg, Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) AS BTard, Round(Sum(CASE WHEN [F_Num_G] = 0 THEN [SKgOne] ELSE 0 END), 2) AS BKgAll, [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [DescA], [TypeA], [Stock] Having Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) > 0 Order By [DescA], [City]", GSQLConnection)
                DT2.Clear()
                GDR = GSQLCmd.ExecuteReader
                DT2.Load(GDR)
                Me.DG.DataSource = DT2
                GDR.Close()
                S_Enabled()
            Else
                AccessCmd = New OleDb.OleDbCommand("SELECT [City], [DescA], [TypeA], Sum([First] * [NumTrd]) AS STard, Round(Sum([SKgOne]), 2) AS SumKg, Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) AS BTard, Round(Sum(IIf([F_Num_G] = 0, [SKgOne], 0)), 2) AS BKgAll, [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [DescA], [TypeA], [Stock] Having Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) > 0 Order By [DescA], [City]", AccessConnection)
                DT2.Clear()
                AccessDR = AccessCmd.ExecuteReader
                DT2.Load(AccessDR)
                Me.DG.DataSource = DT2
                AccessDR.Close()
                S_Enabled()
            End If
            Me.DG.Columns(0).HeaderText = "الجهة المقصد"
            Me.DG.Columns(1).HeaderText = "نوع البضاعة"
            Me.DG.Columns(2).HeaderText = "الوحدة"
            Me.DG.Columns(3).HeaderText = "عدد الطرود"
            Me.DG.Columns(4).HeaderText = "الوزن القائم"
            Me.DG.Columns(5).HeaderText = "الطرود المتبقية"
            Me.DG.Columns(6).HeaderText = "الوزن المتبقي"
            Me.DG.Columns(7).HeaderText = "المستودع"
            Me.DG.Columns(0).Width = 130
            Me.DG.Columns(2).Width = 60
            Me.DG.Columns(3).Width = 100
            Me.DG.Columns(4).Width = 110
            Me.DG.Columns(5).Width = 125
            Me.DG.Columns(6).Width = 120
            Me.DG.Columns(7).Width = 80
            Me.DG.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.SumName.Visible = False
            Me.SumTard.Visible = True
            Me.BKgAll.Visible = True
            Me.BTard.Visible = True
            Me.SumDesc.Visible = True
        ElseIf Me.Code3.Checked = True Then
            If DatabaseType = True Then
                ' Detail mode also groups by the SSum09 expression and Sum03. Rows of the same
                ' customer, NumErs and sender that differ in those values therefore show as
                ' separate lines. SSum09 keeps Sum09 only when F_Num_G is 0 and Code is 1.
                GSQLCmd = New SqlClient.SqlCommand("SELECT [City], [NumErs], [TNameA], [FNameA], Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) AS BTard, Round(Sum(CASE WHEN [F_Num_G] = 0 THEN [SKgOne] ELSE 0 END), 2) AS BKgAll, CASE WHEN [F_Num_G] = 0 And [Code] = 1 THEN [Sum09] ELSE 0 END AS SSum09, [Sum03], [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [NumErs], [TNameA], [FNameA], CASE WHEN [F_Num_G] = 0 And [Code] = 1 THEN [Sum09] ELSE 0 END, [Sum03], [Stock] Having Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) > 0 Order By [TNameA], [City], [NumErs], [FNameA]", GSQLConnection)
                DT3.Clear()
                GDR = GSQLCmd.ExecuteReader
                DT3.Load(GDR)
                Me.DG.DataSource = DT3
                GDR.Close()
                S_Enabled()
            Else
                AccessCmd = New OleDb.OleDbCommand("SELECT [City], [NumErs], [TNameA], [FNameA], Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) AS BTard, Round(Sum(IIf([F_Num_G] = 0, [SKgOne], 0)), 2) AS BKgAll, IIf([F_Num_G] = 0 And [Code] = 1, [Sum09], 0) AS SSum09, [Sum03], [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [NumErs], [TNameA], [FNameA], IIf([F_Num_G] = 0 And [Code] = 1, [Sum09], 0), [Sum03], [Stock] Having Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) > 0 Order By [TNameA], [City], [NumErs], [FNameA]", AccessConnection)
                DT3.Clear()
                AccessDR = AccessCmd.ExecuteReader
                DT3.Load(AccessDR)
                Me.DG.DataSource = DT3
                AccessDR.Close()
                S_Enabled()
            End If
            Me.DG.Columns(0).HeaderText = "الجهة المقصد"
            Me.DG.Columns(1).HeaderText = "رقم الإرسالية"
            Me.DG.Columns(2).HeaderText = "إسم الزبون"
            Me.DG.Columns(3).HeaderText = "إسم المرسل"
            Me.DG.Columns(4).HeaderText = "الطرود المتبقية"
            Me.DG.Columns(5).HeaderText = "الوزن المتبقي"
            Me.DG.Columns(6).HeaderText = "الأجور المحولة"
            Me.DG.Columns(7).HeaderText = "الحوالات النقدية"
            Me.DG.Columns(8).HeaderText = "المستودع"
            Me.DG.Columns(0).Width = 130
            Me.DG.Columns(1).Width = 130
            Me.DG.Columns(3).Width = 200
            Me.DG.Columns(4).Width = 125
            Me.DG.Columns(5).Width = 120
            Me.DG.Columns(6).Width = 125
            Me.DG.Columns(7).Width = 130
            Me.DG.Columns(8).Width = 80
            Me.DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.SumName.Visible = False
            Me.SumTard.Visible = True
            Me.BKgAll.Visible = True
            Me.BTard.Visible = True
            Me.SumDesc.Visible = False
        ElseIf Me.Code4.Checked = True Then
            If DatabaseType = True Then
                ' Like Code3 mode, but goods description and unit replace the two money columns.
                GSQLCmd = New SqlClient.SqlCommand("SELECT [City], [NumErs], [TNameA], [FNameA], Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) AS BTard, Round(Sum(CASE WHEN [F_Num_G] = 0 THEN [SKgOne] ELSE 0 END), 2) AS BKgAll, [DescA], [TypeA], [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [NumErs], [TNameA], [FNameA], [DescA], [TypeA], [Stock] Having Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) > 0 Order By [TNameA], [City], [NumErs], [FNameA], [DescA], [TypeA]", GSQLConnection)
                DT4.Clear()
                GDR = GSQLCmd.ExecuteReader
                DT4.Load(GDR)
                Me.DG.DataSource = DT4
                GDR.Close()
                S_Enabled()
            Else
                AccessCmd = New OleDb.OleDbCommand("SELECT [City], [NumErs], [TNameA], [FNameA], Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) AS BTard, Round(Sum(IIf([F_Num_G] = 0, [SKgOne], 0)), 2) AS BKgAll, [DescA], [TypeA], [Stock] FROM Ship_E_F" & SWhere & TSFilter & " Group By [City], [NumErs], [TNameA], [FNameA], [DescA], [TypeA], [Stock] Having Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) > 0 Order By [TNameA], [City], [NumErs], [FNameA], [DescA], [TypeA]", AccessConnection)
                DT4.Clear()
                AccessDR = AccessCmd.ExecuteReader
                DT4.Load(AccessDR)
                Me.DG.DataSource = DT4
                AccessDR.Close()
                S_Enabled()
            End If
            Me.DG.Columns(0).HeaderText = "الجهة المقصد"
            Me.DG.Columns(1).HeaderText = "رقم الإرسالية"
            Me.DG.Columns(2).HeaderText = "إسم الزبون"
            Me.DG.Columns(3).HeaderText = "إسم المرسل"
            Me.DG.Columns(4).HeaderText = "الطرود المتبقية"
            Me.DG.Columns(5).HeaderText = "الوزن المتبقي"
            Me.DG.Columns(6).HeaderText = "نوع البضاعة"
            Me.DG.Columns(7).HeaderText = "الوحدة"
            Me.DG.Columns(8).HeaderText = "المستودع"
            Me.DG.Columns(0).Width = 130
            Me.DG.Columns(1).Width = 130
            Me.DG.Columns(3).Width = 200
            Me.DG.Columns(4).Width = 125
            Me.DG.Columns(5).Width = 120
            Me.DG.Columns(6).Width = 200
            Me.DG.Columns(7).Width = 55
            Me.DG.Columns(8).Width = 80
            Me.DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.SumName.Visible = False
            Me.SumTard.Visible = True
            Me.BKgAll.Visible = True
            Me.BTard.Visible = True
            Me.SumDesc.Visible = False
        End If
        ' The same row count feeds both the goods and customer labels, since only the label for
        ' the current mode is shown. Every displayed group has BTard above 0, so the ungrouped
        ' totals query below also passes its HAVING and returns its single row.
        If Me.DG.RowCount > 0 Then
            Me.SumDesc.Text = "عدد الأصناف : " & Me.DG.Rows.Count
            Me.SumName.Text = "عدد الزبائن : " & Me.DG.Rows.Count
            If DatabaseType = True Then
                ' HAVING without GROUP BY treats the whole filtered set as one group, so this
                ' returns one totals row or none. The command object is reused by replacing only
                ' its text.
                GSQLCmd.CommandText = "Select Sum([First] * [NumTrd]) AS STard, Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) AS BTard, Sum(CASE WHEN [F_Num_G] = 0 THEN [SKgOne] ELSE 0 END) AS BKgAll FROM Ship_E_F" & SWhere & TSFilter & " Having Sum(CASE WHEN [F_Num_G] = 0 THEN [First] * [NumTrd] ELSE 0 END) > 0"
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                Me.SumTard.Text = "عدد الطرود : " & GDR("STard")
                ' Remaining parcels and weight are rounded to the user's Users_Digits decimal
                ' places; STard is shown unrounded.
                Me.BTard.Text = "الطرود المتبقية : " & Math.Round(GDR("BTard"), Users_Digits)
                Me.BKgAll.Text = "الوزن المتبقي : " & Math.Round(GDR("BKgAll"), Users_Digits)
                GDR.Close()
            Else
                AccessCmd.CommandText = "Select Sum([First] * [NumTrd]) AS STard, Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) AS BTard, Sum(IIf([F_Num_G] = 0, [SKgOne], 0)) AS BKgAll FROM Ship_E_F" & SWhere & TSFilter & " Having Sum(IIf([F_Num_G] = 0, [First] * [NumTrd], 0)) > 0"
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                Me.SumTard.Text = "عدد الطرود : " & AccessDR("STard")
                Me.BTard.Text = "الطرود المتبقية : " & Math.Round(AccessDR("BTard"), Users_Digits)
                Me.BKgAll.Text = "الوزن المتبقي : " & Math.Round(AccessDR("BKgAll"), Users_Digits)
                AccessDR.Close()
            End If
        Else
            ' With an empty grid the totals query is skipped and every label is reset to zero.
            Me.SumDesc.Text = "عدد الأصناف : 0"
            Me.SumName.Text = "عدد الزبائن : 0"
            Me.SumTard.Text = "عدد الطرود : 0"
            Me.BKgAll.Text = "الوزن المتبقي : 0"
            Me.BTard.Text = "الطرود المتبقية : 0"
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is formatted and sets grid-wide styles, giving alternating plum and
    ''' white row backgrounds.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        Me.DG.DefaultCellStyle.BackColor = Color.Plum
        Me.DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Refills the warehouse list from the first ACC_W row of the current city: a blank entry,
    ''' which matches every warehouse through Like '%%', followed by Stage1 to Stage5. If the city
    ''' has no row, the list stays empty.
    ''' </summary>
    Private Sub Read_Stock()
        On Error Resume Next
        Me.Stock.Items.Clear()
        If DatabaseType = True Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = '" & Replace(Me.City.Text, "'", "''") & "'", GSQLConnection)
            Adapt.Fill(DS, "ACC_W")
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = '" & Replace(Me.City.Text, "'", "''") & "'", AccessConnection)
            AAdapt.Fill(DS, "ACC_W")
        End If
        If DS.Tables("ACC_W").Rows.Count > 0 Then
            Me.Stock.Items.Add("")
            Me.Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage1").ToString)
            Me.Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage2").ToString)
            Me.Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage3").ToString)
            Me.Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage4").ToString)
            Me.Stock.Items.Add(DS.Tables("ACC_W").Rows(0).Item("Stage5").ToString)
        End If
        ' The table is emptied after use, so the next Fill for another city does not add rows to
        ' it and Rows(0) is always the current city's row.
        DS.Tables("ACC_W").Clear()
    End Sub

    ''' <summary>
    ''' Escape closes the form and F5 refreshes the grid.
    ''' </summary>
    Private Sub FrmEA1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Is_SP is False for the whole load, so setting City.Text does not trigger City_TextChanged's
    ''' reload. Dates, city, NumErs lists and warehouse list are all in place before the single
    ''' Flex_Ref at the end.
    ''' </summary>
    Private Sub FrmEA1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Is_SP = False
        Me.TDate.Value = Now.Date
        Read_Text(Me.City, "ACC_W", "City")
        Auto_Size()
        Me.City.Text = Users_City
        ' Default range is one month back to today. When Users_Check(6) is True, Get_Dates may
        ' then replace both dates for the Ship_E table.
        Me.FDate.Value = DateAdd("M", -1, Now.Date)
        Read_NumErs(Me.F_NumErs, Me.F_NumInv, Me.F_Text10_List, Me.City.Text)
        Read_NumErs(Me.T_NumErs, Me.T_NumInv, Me.T_Text10_List, Me.City.Text)
        If Users_Check(6) = True Then Get_Dates(Me.FDate.Value, Me.TDate.Value, "Ship_E")
        TSFilter = ""
        Read_Stock()
        Flex_Ref()
        ' From here on, city changes reload their dependent lists, and Reading_Record no longer
        ' adds [Number] = 0.
        Is_SP = True
    End Sub

    ''' <summary>
    ''' Empties all four result tables; the grid binding is left as it is.
    ''' </summary>
    Private Sub FrmEA1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DT1.Clear()
        DT2.Clear()
        DT3.Clear()
        DT4.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' T_NumRec = 19 is set before FrmFilter opens. Only when the dialog sets PassGo is the global
    ''' SFilter taken as the extra filter and the grid reloaded.
    ''' </summary>
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        T_NumRec = 19
        FrmFilter.ShowDialog(Me)
        If PassGo = True Then
            TSFilter = SFilter
            Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Header and Footer are set before printing. The footer repeats the summary labels visible in
    ''' the current mode: customer count in Code1, goods count in Code2, and neither in Code3 or
    ''' Code4.
    ''' </summary>
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Header = "* جرد المستودعات *"
        If Me.Code1.Checked = True Then
            Footer = Me.SumName.Text & "    " & Me.SumTard.Text & "    " & Me.BTard.Text & "    " & Me.BKgAll.Text
        ElseIf Me.Code2.Checked = True Then
            Footer = Me.SumDesc.Text & "    " & Me.SumTard.Text & "    " & Me.BTard.Text & "    " & Me.BKgAll.Text
        ElseIf Me.Code3.Checked = True Or Me.Code4.Checked = True Then
            Footer = Me.SumTard.Text & "    " & Me.BTard.Text & "    " & Me.BKgAll.Text
        End If
        ClassPrinter.Print_DataGridView(Me.DG)
    End Sub

    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()
    End Sub

    ''' <summary>
    ''' FileName is cleared before the dialog opens, so a cancelled dialog leaves it empty and no
    ''' file is written. FilterIndex is 1 for the xlsx entry and 2 for the xls entry and is passed
    ''' on to Create_Excel_File.
    ''' </summary>
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Create_Excel_File(FrmMain.SaveFileDialog1.FileName, Me.DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Ignored during Load. Otherwise the NumErs lists and warehouse list are rebuilt for the new
    ''' city before the grid is reloaded, so the filters offer values from that city.
    ''' </summary>
    Private Sub City_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles City.TextChanged
        If Is_SP = False Then Exit Sub
        Read_NumErs(Me.F_NumErs, Me.F_NumInv, Me.F_Text10_List, Me.City.Text)
        Read_NumErs(Me.T_NumErs, Me.T_NumInv, Me.T_Text10_List, Me.City.Text)
        Read_Stock()
        Flex_Ref()
    End Sub

    Private Sub Stock_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Stock.SelectedIndexChanged
        Flex_Ref()
    End Sub

    ''' <summary>
    ''' Keeps the F_NumInv combo box at the same index as F_NumErs, then refreshes.
    ''' </summary>
    Private Sub F_NumErs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_NumErs.TextChanged
        Me.F_NumInv.SelectedIndex = Me.F_NumErs.SelectedIndex
        Flex_Ref()
    End Sub

    Private Sub T_NumErs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_NumErs.TextChanged
        Me.T_NumInv.SelectedIndex = Me.T_NumErs.SelectedIndex
        Flex_Ref()
    End Sub

    ''' <summary>
    ''' Enter in the name, description or either date box refreshes the grid.
    ''' </summary>
    Private Sub SName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Desc.KeyDown, SName.KeyDown, FDate.KeyDown, TDate.KeyDown
        If e.KeyCode = Keys.Enter Then Flex_Ref()
    End Sub

    ''' <summary>
    ''' Shared by all four mode buttons. Switching modes raises CheckedChanged on both the button
    ''' losing the check and the one gaining it, so Flex_Ref can run twice.
    ''' </summary>
    Private Sub Code1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Code1.CheckedChanged, Code2.CheckedChanged, Code3.CheckedChanged, Code4.CheckedChanged
        Flex_Ref()
    End Sub
End Class
