
''' <summary>
''' Shows a debit/credit report read from a per-report table in the temporary database, totals it,
''' and can carry the balances forward into a new database. Load takes the report name, table name
''' and currency from shared globals, builds the column lists and calls Flex_Ref, which rebinds the
''' grid using the column text in STable and the filter in TSFilter, then recomputes the totals. The
''' filter and column dialogs change TSFilter or the column lists and then call Flex_Ref again; grid
''' rows pass their Number through T_NumRec to the editor forms. P03 points the shared connection at
''' the new database, copies the master tables (server only), writes one opening entry from the grid
''' rows, relinks account numbers and then reconnects to the original database. Closing the form
''' drops the report table from the temporary database.
''' </summary>
Public Class FrmAN4
    Dim Ok As Boolean
    ''' <summary>
    ''' Xi is scratch space for the resize handler, holding first the old group box width and then
    ''' the change in width.
    ''' </summary>
    Dim i As Integer, Xi As Integer
    ''' <summary>
    ''' SolM1 is the rate captured from CardG_SolM at load; SolM is the working rate P03 sets for
    ''' each entry line and for the entry header.
    ''' </summary>
    Dim SolM As Double, SolM1 As Double
    ''' <summary>
    ''' DataSet1 backs the grid and is cleared before each refresh; DataSet2 only holds the one-row
    ''' Sum query and is cleared right after its values are read.
    ''' </summary>
    Dim DataSet1 As New DataSet, DataSet2 As New DataSet
    ''' <summary>
    ''' Name of the report table in the temporary database, taken from TTi at load and dropped when
    ''' the form closes.
    ''' </summary>
    Dim TableName As String = ""
    ''' <summary>
    ''' Field_List, Width_List and the two caption lists run in parallel: index n in each describes
    ''' grid column n.
    ''' </summary>
    Dim Width_List As New ListBox, Field_List As New ListBox
    ''' <summary>
    ''' Currency name and code captured at load, used by P03 whenever the report is not in mixed
    ''' currency.
    ''' </summary>
    Dim RMoney1 As String, TMoney1 As String
    ''' <summary>
    ''' TSFilter is appended straight after "Where [Number] &gt;= 0", so it must be empty or text
    ''' that can follow that condition, such as a clause starting with And. STable is inserted after
    ''' "[Number], " as the rest of the select list.
    ''' </summary>
    Dim TSFilter As String, STable As String
    Dim LastCol As Integer, LastRow As Integer
    ''' <summary>
    ''' Caption1_List and Caption2_List are filled together with the field and width lists; only
    ''' Caption2_List is passed on to Flex_Size_Caption.
    ''' </summary>
    Dim Caption1_List As New ListBox, Caption2_List As New ListBox
    ''' <summary>
    ''' One adapter variable, reassigned for both the grid query and the totals query in Flex_Ref.
    ''' </summary>
    Dim DataRc As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Report name from tName; Flex_Ref compares it with two literal names to choose the summary
    ''' text, and S_Enabled allows carry-forward only for the "الميزانية" report.
    ''' </summary>
    Dim NameKh As String
    ''' <summary>
    ''' Working currency name and code used by P03 for each entry line and for the entry header.
    ''' </summary>
    Dim TMoney As String, RMoney As String
    ''' <summary>
    ''' Rebuilds the four parallel lists. Slot 0 is seeded with the Number column at width 0 with
    ''' empty captions, because the grid query always selects [Number] first, so list positions line
    ''' up with grid columns. The remaining entries come from list 22 in mixed currency and list 21
    ''' otherwise, the same numbers P02 and P08 hand to their dialogs.
    ''' </summary>
    Private Sub Get_Fields()
        ' Errors here are skipped silently, so a failed read leaves only the Number entry in the
        ' lists.
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        Field_List.Items.Add("Number")
        Width_List.Items.Add("0")
        Caption1_List.Items.Add("")
        Caption2_List.Items.Add("")
        ' The mixed-currency test compares the whole currency label with one literal; Load builds
        ' that label by appending CardG_Money, and the same test is repeated wherever the form
        ' picks a list or a currency.
        If SMoney.Text = "العملة المستخدمة : مختلفة" Then
            Call Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 22)
        Else
            Call Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 21)
        End If
    End Sub
    ''' <summary>
    ''' Doubles every single quote so the value can sit between quotes in a SQL literal; Nothing and
    ''' DBNull become "". Example: O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function Sql_Text(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Escapes every non-null string cell of a filled table in place, so the later string
    ''' concatenations can use the values without quoting each one. Each table must pass through
    ''' here exactly once per fill, since a second pass would double the quotes again (O''Neil would
    ''' become O''''Neil). Columns of other types are left as they are and are inserted unquoted or
    ''' through CDate.
    ''' </summary>
    Private Shared Sub Sql_Text_Table(ByVal Table As DataTable)
        For Each Col As DataColumn In Table.Columns
            If Col.DataType Is GetType(String) Then
                ' Cleared so the assignment below works even when Fill marked the column
                ' read-only.
                Col.ReadOnly = False
                For Each Row As DataRow In Table.Rows
                    If Not Row.IsNull(Col) Then Row(Col) = Sql_Text(Row(Col))
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the column lists, then places the form at 20,20 with a 40-pixel margin against the
    ''' main window's tool strip width and height. Changing the size raises SizeChanged, which lays
    ''' out the controls inside.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Call Get_Fields()
        Me.Top = 20 : Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub
    ''' <summary>
    ''' Works from the change in group box width rather than absolute sizes. Example: the box is 800
    ''' wide and the form becomes 1000, so the box becomes 960, Xi becomes 160, the grid and summary
    ''' strip widen by 160 and the currency label shifts right by 160. The grid height takes what is
    ''' left after the tool strip, group box, summary strip and a 62-pixel allowance.
    ''' </summary>
    Private Sub FrmAN4_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        SMoney.Left = SMoney.Left + Xi
        SubTotal.Width = SubTotal.Width + Xi
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        ' The four summary labels each take a quarter of the strip width; the assignment to an
        ' Integer width rounds the result.
        Maden.Width = SubTotal.Width / 4
        Daen.Width = SubTotal.Width / 4
        Betwen.Width = SubTotal.Width / 4
        ToolText.Width = SubTotal.Width / 4
    End Sub
    ''' <summary>
    ''' Turns the toolbar buttons on from user rights only when the grid has rows, and off when it
    ''' is empty.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(0)
            P04.Enabled = Users_CheckL(2)
            P06.Enabled = Users_CheckL(160)
            P09.Enabled = Users_CheckL(160)
            P10.Enabled = Users_CheckL(153)
            P12.Enabled = Users_CheckL(160)
        Else
            P03.Enabled = False
            P04.Enabled = False
            P12.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
            P10.Enabled = False
        End If
        ' Set after the If, so column setup depends only on right 0 and stays available on an
        ' empty grid, overriding the False set above.
        P08.Enabled = Users_CheckL(0)
        ' Runs after the rights checks, so carry-forward stays off for any report other than the
        ' balance sheet even when right 0 is granted.
        If NameKh <> "الميزانية" Then P03.Enabled = False
    End Sub
    ''' <summary>
    ''' Reloads the grid and the totals. The grid shows every row passing the filter, ordered by
    ''' Code, while the totals add Maden and Daen only over rows with NoName = 0 under the same
    ''' filter. Under Resume Next a failing step is skipped and the rest still runs; the error left
    ''' in Err is reported once at the end, after the connection is closed and the cursor restored.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        DG.DataBindings.Clear() : DG.DataMember = ""
        ' The grid is unbound and DataSet1 cleared before the fill, so rows from an earlier
        ' refresh do not pile up in the bound table.
        DG.ClearSelection() : DG.DataSource = Nothing : DataSet1.Clear()
        TempCon.Open()
        ' The fixed condition [Number] >= 0 is always present so that TSFilter can be appended
        ' without having to supply its own Where.
        DataRc = New OleDb.OleDbDataAdapter("SELECT [Number], " + STable + " FROM [" + TableName + "]" + _
        " Where [Number] >= 0" + TSFilter + " Order By [Code]", TempCon)
        DataRc.Fill(DataSet1, TableName)
        DG.DataSource = DataSet1 : DG.DataMember = TableName
        ' Called after binding so the button states reflect the new row count.
        Call S_Enabled()
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)
        If DG.RowCount > 0 Then
            ' An aggregate without Group By returns a single row even when nothing matches, so
            ' Rows(0) below exists; Sum over no rows gives null, which prints as empty text.
            DataRc = New OleDb.OleDbDataAdapter("Select Sum([Maden]) AS SMaden, Sum([Daen]) AS SDaen" + _
            " FROM [" + TableName + "] Where [NoName] = 0" + TSFilter, TempCon)
            DataRc.Fill(DataSet2, TableName)
            Maden.Text = "مجموع مدين : " + DataSet2.Tables(TableName).Rows(0).Item("SMaden").ToString
            Daen.Text = "مجموع دائن : " + DataSet2.Tables(TableName).Rows(0).Item("SDaen").ToString
            Select Case NameKh
                Case "الأرباح والخسائر"
                    ' Compares the totals through Val. Example: debit 1500 and credit 2000 gives
                    ' net profit 500, rounded to Users_Digits places; debit 2000 and credit 1500
                    ' gives net loss 500. When the totals are equal neither branch runs and the
                    ' label keeps its previous text.
                    If Val(DataSet2.Tables(TableName).Rows(0).Item("SMaden").ToString) < Val(DataSet2.Tables(TableName).Rows(0).Item("SDaen").ToString) Then
                        Betwen.Text = "صافي الربح : " & Math.Round(Math.Abs(Val(DataSet2.Tables(TableName).Rows(0).Item("SMaden").ToString) - Val(DataSet2.Tables(TableName).Rows(0).Item("SDaen").ToString)), Users_Digits)
                    ElseIf Val(DataSet2.Tables(TableName).Rows(0).Item("SMaden").ToString) > Val(DataSet2.Tables(TableName).Rows(0).Item("SDaen").ToString) Then
                        Betwen.Text = "صافي الخسارة : " & Math.Round(Math.Abs(Val(DataSet2.Tables(TableName).Rows(0).Item("SMaden").ToString) - Val(DataSet2.Tables(TableName).Rows(0).Item("SDaen").ToString)), Users_Digits)
                    End If
                ' The balance sheet only shows a fixed caption; no difference is computed.
                Case "الميزانية"
                    Betwen.Text = "الفرق"
            End Select
            ' Cleared so the next refresh fills a fresh row 0 rather than adding a second row.
            DataSet2.Clear()
        Else
            ' With no rows the sums are not queried and all three labels show zero.
            Maden.Text = "مجموع مدين : 0"
            Daen.Text = "مجموع دائن : 0"
            Betwen.Text = "الفرق = 0"
        End If
        TempCon.Close() : Me.Cursor = Cursors.Default
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
    End Sub
    ''' <summary>
    ''' Escape closes the form and F5 reloads the grid with the current filter.
    ''' </summary>
    Private Sub FrmAN4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Call Flex_Ref()
        End If
    End Sub
    ''' <summary>
    ''' Order matters: the report and table names are set before Auto_Size and Flex_Ref, which use
    ''' them, and Auto_Size builds the column lists that Flex_Ref applies. TSFilter is reset so the
    ''' first load is unfiltered. The currency globals are copied into TMoney1, RMoney1 and SolM1
    ''' for later use by P03.
    ''' </summary>
    Private Sub FrmAN4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SMoney.Text = SMoney.Text + CardG_Money : NameKh = tName : TableName = TTi
        Call Auto_Size() : TSFilter = "" : Call Flex_Ref()
        Me.Text = NameKh & " - خلال الفترة من " & F_Date & " ولغاية " & T_Date
        TMoney1 = CardG_Money : RMoney1 = CardG_RMoney : SolM1 = CardG_SolM
    End Sub
    ''' <summary>
    ''' The report table lives only as long as this form: the temporary database is reopened from
    ''' Temp\Temp.mdb under the startup folder and the table is dropped. State 1 is the open state,
    ''' so an open connection is closed before Open is called again.
    ''' </summary>
    Private Sub FrmAN4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dbTemp.State = 1 Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\Temp\Temp.mdb")
        dbTemp.Execute("Drop table [" + TableName + "]")
        dbTemp.Close() : DataSet1.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the filter dialog for list 22 or 21, matching Get_Fields. In a single-line If every
    ''' statement after Then belongs to it, so the filter is taken and the grid reloaded only when
    ''' the dialog sets PassGo.
    ''' </summary>
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        If SMoney.Text = "العملة المستخدمة : مختلفة" Then
            T_NumRec = 22 : FrmFilter.ShowDialog(Me)
        Else
            T_NumRec = 21 : FrmFilter.ShowDialog(Me)
        End If
        If PassGo = True Then TSFilter = SFilter : Call Flex_Ref()
    End Sub
    ''' <summary>
    ''' Also handles a double-click on the grid. Column 0 holds the row's Number; rows where it is 0
    ''' or not numeric open nothing. New_Edit(0) passes on whether editing is allowed and Is_Save(0)
    ''' is reset for the editor to set. Right 10 chooses a modeless editor, otherwise a modal one;
    ''' no refresh follows here, unlike the Enter key handler.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        tCodeR = "" : DG.Focus()
        New_Edit(0) = P04.Enabled : Is_Save(0) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        If T_NumRec = 0 Then Exit Sub
        Dim F As New FrmAN1
        If Users_Check(10) = True Then
            F.Show(Me)
        Else
            F.ShowDialog(Me)
        End If
    End Sub
    ''' <summary>
    ''' Carries balances forward into a new database. Order: check that the Users_Code2 account
    ''' exists, ask for the target, switch the shared connection to it, copy master tables (server
    ''' only), write one opening entry header plus one line per qualifying grid row, relink stored
    ''' account numbers by Code, then reconnect to the original database.
    ''' </summary>
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        ' The current database name is saved so the error handler can reconnect to it.
        Dim SDataName As String = DataName
        ' Any error from here jumps to P03_Error, which restores the form state and the original
        ' connection.
        On Error GoTo P03_Error
        ' PassGo is forced True, so the existence check below always runs.
        PassGo = True
        If PassGo = True Then
            If DatabaseType = True Then
                ' Users_Code2 names the account that receives grid rows whose Number is 0, so
                ' carry-forward stops early when it is missing.
                GSQLCmd.CommandText = "SELECT * FROM ACC_A Where [Code] = '" + Sql_Text(Users_Code2) + "'"
                GDR = GSQLCmd.ExecuteReader() : GDR.Read()
                ' Both statements after Then run only when the account is missing.
                If Not GDR.HasRows Then PassGo = False : MsgBox("لا تستطيع التدوير لعدم وجود حساب الأرباح والخسائر المدورة", MsgBoxStyle.Exclamation, STitle)
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM ACC_A Where [Code] = '" + Sql_Text(Users_Code2) + "'"
                AccessDR = AccessCmd.ExecuteReader() : AccessDR.Read()
                If Not AccessDR.HasRows Then PassGo = False : MsgBox("لا تستطيع التدوير لعدم وجود حساب الأرباح والخسائر المدورة", MsgBoxStyle.Exclamation, STitle)
                AccessDR.Close()
            End If
        End If
        If PassGo = False Then Exit Sub
        ' FrmNDoc supplies the target: SFile is the database name for the server, while for Access
        ' the file path is Folder plus SFile plus ".DAT".
        If FrmNDoc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim Data As New DataSet, Data1 As New DataSet, SQLAdapter As New SqlClient.SqlDataAdapter
            Dim AccessAdapter As New OleDb.OleDbDataAdapter, TDatabaseName As String
            Dim sqlB As New SqlClient.SqlConnection, AccessB As New OleDb.OleDbConnection
            ' TDatabaseName keeps the source database while DataName is switched to the target.
            TDatabaseName = DataName
            Me.Cursor = Cursors.WaitCursor : Bar1.Visible = True : Betwen.Visible = False
            ' Initial currency for the entry: the user's default in mixed currency, otherwise the
            ' currency captured at load.
            If SMoney.Text = "العملة المستخدمة : مختلفة" Then
                TMoney = Users_Money : RMoney = Users_RmzMoney : SolM = Users_SolM
            Else
                TMoney = TMoney1 : RMoney = RMoney1 : SolM = SolM1
            End If
            If DatabaseType = True Then
                ' From here GSQLConnection points at the new database and sqlB at the source; the
                ' copies below read from sqlB, and account lookups against copied rows use
                ' GSQLConnection.
                GSQLConnection.Close() : DataName = FrmNDoc.SFile.Text
                GSQLConnection.ConnectionString = SrvrConnectionString + "Initial Catalog=" + DataName + ";" : sqlB.ConnectionString = SrvrConnectionString + "Initial Catalog=" + TDatabaseName + ";"
                GSQLConnection.Open() : sqlB.Open()
                ' نقل الحسابات ----------------------------
                ToolText.Text = "جاري نسخ جدول الحسابات"
                ' Accounts are copied in Number order with Maden, Daen, Bak and Rased set to 0, so
                ' the new database starts with no balances; the opening entry written later
                ' supplies them.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "ACC_A") : Bar1.Maximum = Data.Tables("ACC_A").Rows.Count
                ' Escaping happens once, right after the fill, so the string fields below can be
                ' concatenated as they are.
                Call Sql_Text_Table(Data.Tables("ACC_A"))
                For j As Integer = 0 To Data.Tables("ACC_A").Rows.Count - 1
                    ' The number returned by Add_Rec_Empty is used as the [Number] key in the
                    ' Where clause of the update that follows.
                    T_NumRec = Add_Rec_Empty(10, "ACC_A")
                    ' NoName and SP go through CBool and are written as quoted True or False; Date
                    ' and LastDate are reparsed with CDate and rewritten in S_Date format, and Mos
                    ' and Sol are written unquoted as numbers.
                    Call Data_UpDate("ACC_A", "[Maden] = 0, [Daen] = 0, [Bak] = 0, [Rased] = 0, [Code] = '" + Data.Tables("ACC_A").Rows(j).Item("Code").ToString + "'" + _
                    ", [Name] = '" + Data.Tables("ACC_A").Rows(j).Item("Name").ToString + "'" + _
                    ", [CodeR] = '" + Data.Tables("ACC_A").Rows(j).Item("CodeR").ToString + "'" + _
                    ", [NameR] = '" + Data.Tables("ACC_A").Rows(j).Item("NameR").ToString + "'" + _
                    ", [Mos] = " + Data.Tables("ACC_A").Rows(j).Item("Mos").ToString + "" + _
                    ", [NoName] = '" & CBool(Data.Tables("ACC_A").Rows(j).Item("NoName").ToString) & "'" + _
                    ", [SNoName] = '" + Data.Tables("ACC_A").Rows(j).Item("SNoName").ToString + "'" + _
                    ", [NameKh] = '" + Data.Tables("ACC_A").Rows(j).Item("NameKh").ToString + "'" + _
                    ", [Sol] = " + Data.Tables("ACC_A").Rows(j).Item("Sol").ToString + "" + _
                    ", [Money] = '" + Data.Tables("ACC_A").Rows(j).Item("Money").ToString + "'" + _
                    ", [RMoney] = '" + Data.Tables("ACC_A").Rows(j).Item("RMoney").ToString + "'" + _
                    ", [Kind] = '" + Data.Tables("ACC_A").Rows(j).Item("Kind").ToString + "'" + _
                    ", [KindR] = '" + Data.Tables("ACC_A").Rows(j).Item("KindR").ToString + "'" + _
                    ", [Date] = '" + Format(CDate(Data.Tables("ACC_A").Rows(j).Item("Date").ToString), S_Date) + "'" + _
                    ", [Note] = '" + Data.Tables("ACC_A").Rows(j).Item("Note").ToString + "'" + _
                    ", [Nationality] = '" + Data.Tables("ACC_A").Rows(j).Item("Nationality").ToString + "'" + _
                    ", [Phone1] = '" + Data.Tables("ACC_A").Rows(j).Item("Phone1").ToString + "'" + _
                    ", [Phone2] = '" + Data.Tables("ACC_A").Rows(j).Item("Phone2").ToString + "'" + _
                    ", [Phone3] = '" + Data.Tables("ACC_A").Rows(j).Item("Phone3").ToString + "'" + _
                    ", [Fax] = '" + Data.Tables("ACC_A").Rows(j).Item("Fax").ToString + "'" + _
                    ", [Identity] = '" + Data.Tables("ACC_A").Rows(j).Item("Identity").ToString + "'" + _
                    ", [EMail] = '" + Data.Tables("ACC_A").Rows(j).Item("EMail").ToString + "'" + _
                    ", [Web] = '" + Data.Tables("ACC_A").Rows(j).Item("Web").ToString + "'" + _
                    ", [Addr1] = '" + Data.Tables("ACC_A").Rows(j).Item("Addr1").ToString + "'" + _
                    ", [Addr2] = '" + Data.Tables("ACC_A").Rows(j).Item("Addr2").ToString + "'" + _
                    ", [Addr3] = '" + Data.Tables("ACC_A").Rows(j).Item("Addr3").ToString + "'" + _
                    ", [Addr4] = '" + Data.Tables("ACC_A").Rows(j).Item("Addr4").ToString + "'" + _
                    ", [Addr5] = '" + Data.Tables("ACC_A").Rows(j).Item("Addr5").ToString + "'" + _
                    ", [Addr6] = '" + Data.Tables("ACC_A").Rows(j).Item("Addr6").ToString + "'" + _
                    ", [SP] = '" & CBool(Data.Tables("ACC_A").Rows(j).Item("SP").ToString) & "'" + _
                    ", [Select] = '" + Data.Tables("ACC_A").Rows(j).Item("Select").ToString + "'" + _
                    ", [UserName] = '" + Data.Tables("ACC_A").Rows(j).Item("UserName").ToString + "'" + _
                    ", [LastDate] = '" + Format(CDate(Data.Tables("ACC_A").Rows(j).Item("LastDate").ToString), S_Date) + "'", " Where [Number] = " + CStr(T_NumRec))
                    ' DoEvents lets the form repaint and the progress bar advance during a long
                    ' copy; Bar1.Maximum was set to this table's row count.
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = j + 1
                Next : Data.Clear()
                ' نقل الزبائن ----------------------------
                ToolText.Text = "جاري نسخ جدول الزبائن"
                ' Customers are copied the same way: a new keyed row per source row, then one
                ' update with every field.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_B Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "ACC_B") : Bar1.Maximum = Data.Tables("ACC_B").Rows.Count
                Call Sql_Text_Table(Data.Tables("ACC_B"))
                For k As Integer = 0 To Data.Tables("ACC_B").Rows.Count - 1
                    T_NumRec = Add_Rec_Empty(19, "ACC_B")
                    Call Data_UpDate("ACC_B", "[Code] = '" + Data.Tables("ACC_B").Rows(k).Item("Code").ToString + "'" + _
                    ", [NameA] = '" + Data.Tables("ACC_B").Rows(k).Item("NameA").ToString + "'" + _
                    ", [NameE] = '" + Data.Tables("ACC_B").Rows(k).Item("NameE").ToString + "'" + _
                    ", [CodeR] = '" + Data.Tables("ACC_B").Rows(k).Item("CodeR").ToString + "'" + _
                    ", [NameR] = '" + Data.Tables("ACC_B").Rows(k).Item("NameR").ToString + "'" + _
                    ", [NoName] = '" & CBool(Data.Tables("ACC_B").Rows(k).Item("NoName").ToString) & "'" + _
                    ", [SNoName] = '" + Data.Tables("ACC_B").Rows(k).Item("SNoName").ToString + "'" + _
                    ", [Mos] = " + Data.Tables("ACC_B").Rows(k).Item("Mos").ToString + "" + _
                    ", [AddrA] = '" + Data.Tables("ACC_B").Rows(k).Item("AddrA").ToString + "'" + _
                    ", [AddrE] = '" + Data.Tables("ACC_B").Rows(k).Item("AddrE").ToString + "'" + _
                    ", [Phone1] = '" + Data.Tables("ACC_B").Rows(k).Item("Phone1").ToString + "'" + _
                    ", [Phone2] = '" + Data.Tables("ACC_B").Rows(k).Item("Phone2").ToString + "'" + _
                    ", [Phone3] = '" + Data.Tables("ACC_B").Rows(k).Item("Phone3").ToString + "'" + _
                    ", [Note] = '" + Data.Tables("ACC_B").Rows(k).Item("Note").ToString + "'" + _
                    ", [FileName] = '" + Data.Tables("ACC_B").Rows(k).Item("FileName").ToString + "'" + _
                    ", [UserName] = '" + Data.Tables("ACC_B").Rows(k).Item("UserName").ToString + "'" + _
                    ", [LastDate] = '" + Format(CDate(Data.Tables("ACC_B").Rows(k).Item("LastDate").ToString), S_Date) + "'", " Where [Number] = " + CStr(T_NumRec))
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = k + 1
                Next : Data.Clear()
                ' نقل المدن والوجهات ----------------------------
                ToolText.Text = "جاري نسخ جدول المدن والوجهات"
                ' Cities are copied the same way; SolM is written unquoted as a number.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_W Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "ACC_W") : Bar1.Maximum = Data.Tables("ACC_W").Rows.Count
                Call Sql_Text_Table(Data.Tables("ACC_W"))
                For l As Integer = 0 To Data.Tables("ACC_W").Rows.Count - 1
                    T_NumRec = Add_Rec_Empty(17, "ACC_W")
                    Call Data_UpDate("ACC_W", "[City] = '" + Data.Tables("ACC_W").Rows(l).Item("City").ToString + "'" + _
                    ", [RCity] = '" + Data.Tables("ACC_W").Rows(l).Item("RCity").ToString + "'" + _
                    ", [Money] = '" + Data.Tables("ACC_W").Rows(l).Item("Money").ToString + "'" + _
                    ", [RMoney] = '" + Data.Tables("ACC_W").Rows(l).Item("RMoney").ToString + "'" + _
                    ", [SolM] = " + Data.Tables("ACC_W").Rows(l).Item("SolM").ToString + "" + _
                    ", [Stage1] = '" + Data.Tables("ACC_W").Rows(l).Item("Stage1").ToString + "'" + _
                    ", [Stage2] = '" + Data.Tables("ACC_W").Rows(l).Item("Stage2").ToString + "'" + _
                    ", [Stage3] = '" + Data.Tables("ACC_W").Rows(l).Item("Stage3").ToString + "'" + _
                    ", [Stage4] = '" + Data.Tables("ACC_W").Rows(l).Item("Stage4").ToString + "'" + _
                    ", [Stage5] = '" + Data.Tables("ACC_W").Rows(l).Item("Stage5").ToString + "'" + _
                    ", [UserName] = '" + Data.Tables("ACC_W").Rows(l).Item("UserName").ToString + "'" + _
                    ", [LastDate] = '" + Format(CDate(Data.Tables("ACC_W").Rows(l).Item("LastDate").ToString), S_Date) + "'", " Where [Number] = " + CStr(T_NumRec))
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = l + 1
                Next : Data.Clear()
                ' نقل العملات ----------------------------
                ToolText.Text = "جاري نسخ جدول الإختصارات الخاصة"
                ' Each ACC_X row keeps only Note, UserName and LastDate.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_X Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "ACC_X") : Bar1.Maximum = Data.Tables("ACC_X").Rows.Count
                Call Sql_Text_Table(Data.Tables("ACC_X"))
                For m As Integer = 0 To Data.Tables("ACC_X").Rows.Count - 1
                    T_NumRec = Add_Rec_Empty(18, "ACC_X")
                    Call Data_UpDate("ACC_X", "[Note] = '" + Data.Tables("ACC_X").Rows(m).Item("Note").ToString + "'" + _
                    ", [UserName] = '" + Data.Tables("ACC_X").Rows(m).Item("UserName").ToString + "'" + _
                    ", [LastDate] = '" + Format(CDate(Data.Tables("ACC_X").Rows(m).Item("LastDate").ToString), S_Date) + "'", " Where [Number] = " + CStr(T_NumRec))
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = m + 1
                Next : Data.Clear()
                ToolText.Text = "جاري نسخ جدول العملات"
                ' Currencies are copied with their three rate fields written unquoted as numbers.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_Y Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "ACC_Y") : Bar1.Maximum = Data.Tables("ACC_Y").Rows.Count
                Call Sql_Text_Table(Data.Tables("ACC_Y"))
                For n As Integer = 0 To Data.Tables("ACC_Y").Rows.Count - 1
                    T_NumRec = Add_Rec_Empty(16, "ACC_Y")
                    Call Data_UpDate("ACC_Y", "[Money] = '" + Data.Tables("ACC_Y").Rows(n).Item("Money").ToString + "'" + _
                    ", [RMoney] = '" + Data.Tables("ACC_Y").Rows(n).Item("RMoney").ToString + "'" + _
                    ", [PMoney] = '" + Data.Tables("ACC_Y").Rows(n).Item("PMoney").ToString + "'" + _
                    ", [SolM] = " + Data.Tables("ACC_Y").Rows(n).Item("SolM").ToString + "" + _
                    ", [SolN] = " + Data.Tables("ACC_Y").Rows(n).Item("SolN").ToString + "" + _
                    ", [SolO] = " + Data.Tables("ACC_Y").Rows(n).Item("SolO").ToString + "" + _
                    ", [UserName] = '" + Data.Tables("ACC_Y").Rows(n).Item("UserName").ToString + "'" + _
                    ", [LastDate] = '" + Format(CDate(Data.Tables("ACC_Y").Rows(n).Item("LastDate").ToString), S_Date) + "'", " Where [Number] = " + CStr(T_NumRec))
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = n + 1
                Next : Data.Clear()
                ' نقل الأرصدة الخاصة ----------------------------
                ToolText.Text = "جاري نسخ جدول الأرصدة الخاصة"
                ' Each ACC_Z row keeps only Ras, UserName and LastDate.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_Z Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "ACC_Z") : Bar1.Maximum = Data.Tables("ACC_Z").Rows.Count
                Call Sql_Text_Table(Data.Tables("ACC_Z"))
                For o As Integer = 0 To Data.Tables("ACC_Z").Rows.Count - 1
                    T_NumRec = Add_Rec_Empty(9, "ACC_Z")
                    Call Data_UpDate("ACC_Z", "[Ras] = '" + Data.Tables("ACC_Z").Rows(o).Item("Ras").ToString + "'" + _
                    ", [UserName] = '" + Data.Tables("ACC_Z").Rows(o).Item("UserName").ToString + "'" + _
                    ", [LastDate] = '" + Format(CDate(Data.Tables("ACC_Z").Rows(o).Item("LastDate").ToString), S_Date) + "'", " Where [Number] = " + CStr(T_NumRec))
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = o + 1
                Next : Data.Clear()
                ' نقل جدول المستخدمين ----------------------------
                ToolText.Text = "جاري نسخ جدول أذونات المستثمرين"
                ' Each user row is copied together with that user's Constants row.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM [Users] Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "Users") : Bar1.Maximum = Data.Tables("Users").Rows.Count
                Call Sql_Text_Table(Data.Tables("Users"))
                ' gStr collects the numbered columns [1] to [168] of the user row, each followed
                ' by ", "; column [169] is then appended without a comma, so the list ends
                ' cleanly.
                For p As Integer = 0 To Data.Tables("Users").Rows.Count - 1 : T_NumRec = Add_Rec_Empty(2, "Users") : gStr = ""
                    For q As Integer = 1 To 168 : gStr = gStr + "[" + Trim(Str(q)) + "] = '" + Data.Tables("Users").Rows(p).Item(Trim(Str(q))).ToString + "', "
                    Next : Call Data_UpDate("Users", "[UserName] = '" + Data.Tables("Users").Rows(p).Item("UserName").ToString + "'" + _
                    ", [PassWord] = '" + Data.Tables("Users").Rows(p).Item("PassWord").ToString + "'" + _
                    ", [Code] = '" + Data.Tables("Users").Rows(p).Item("Code").ToString + "', " + gStr + "[169] = '" + Data.Tables("Users").Rows(p).Item("169").ToString + "'", " Where [Number] = " + CStr(T_NumRec))
                    ' نقل الثوابت (الإعدادات العامة) ----------------------------
                    SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM Constants Where [Number] = " + Data.Tables("Users").Rows(p).Item("Number").ToString, sqlB)
                    ' The Constants row is fetched by the user's old Number; Rows(0) below
                    ' requires one to exist, otherwise control goes to P03_Error.
                    SQLAdapter.Fill(Data, "Constants") : Call Sql_Text_Table(Data.Tables("Constants")) : T_NumRec = Add_Rec_Empty(4, "Constants") : gStr = ""
                    ' Check0 to Check39 are gathered the same way as the numbered user columns,
                    ' and the fixed fields are appended after them.
                    For r As Integer = 0 To 39 : gStr = gStr + "[Check" + Trim(Str(r)) + "] = '" + Data.Tables("Constants").Rows(0).Item("Check" + Trim(Str(r))).ToString + "', "
                    Next : Call Data_UpDate("Constants", gStr + "[Money] = '" + Data.Tables("Constants").Rows(0).Item("Money").ToString + "'" + _
                    ", [Money1] = '" + Data.Tables("Constants").Rows(0).Item("Money1").ToString + "'" + _
                    ", [RMoney1] = '" + Data.Tables("Constants").Rows(0).Item("RMoney1").ToString + "'" + _
                    ", [SolM1] = " + Data.Tables("Constants").Rows(0).Item("SolM1").ToString + "" + _
                    ", [Money2] = '" + Data.Tables("Constants").Rows(0).Item("Money2").ToString + "'" + _
                    ", [RMoney2] = '" + Data.Tables("Constants").Rows(0).Item("RMoney2").ToString + "'" + _
                    ", [SolM2] = " + Data.Tables("Constants").Rows(0).Item("SolM2").ToString + "" + _
                    ", [Money3] = '" + Data.Tables("Constants").Rows(0).Item("Money3").ToString + "'" + _
                    ", [RMoney3] = '" + Data.Tables("Constants").Rows(0).Item("RMoney3").ToString + "'" + _
                    ", [SolM3] = " + Data.Tables("Constants").Rows(0).Item("SolM3").ToString + "" + _
                    ", [City] = '" + Data.Tables("Constants").Rows(0).Item("City").ToString + "'" + _
                    ", [Code1] = '" + Data.Tables("Constants").Rows(0).Item("Code1").ToString + "'" + _
                    ", [Name1] = '" + Data.Tables("Constants").Rows(0).Item("Name1").ToString + "'" + _
                    ", [Code2] = '" + Data.Tables("Constants").Rows(0).Item("Code2").ToString + "'" + _
                    ", [Name2] = '" + Data.Tables("Constants").Rows(0).Item("Name2").ToString + "'" + _
                    ", [Code3] = '" + Data.Tables("Constants").Rows(0).Item("Code3").ToString + "'" + _
                    ", [Name3] = '" + Data.Tables("Constants").Rows(0).Item("Name3").ToString + "'" + _
                    ", [Code4] = '" + Data.Tables("Constants").Rows(0).Item("Code4").ToString + "'" + _
                    ", [Name4] = '" + Data.Tables("Constants").Rows(0).Item("Name4").ToString + "'" + _
                    ", [Title1] = '" + Data.Tables("Constants").Rows(0).Item("Title1").ToString + "'" + _
                    ", [Title2] = '" + Data.Tables("Constants").Rows(0).Item("Title2").ToString + "'" + _
                    ", [Title3] = '" + Data.Tables("Constants").Rows(0).Item("Title3").ToString + "'" + _
                    ", [UserName] = '" + Data.Tables("Constants").Rows(0).Item("UserName").ToString + "'", " Where [Number] = " + CStr(T_NumRec))
                    ' The four account codes are looked up in the new database through
                    ' GSQLConnection, and NumCode1 to NumCode4 are set to the new account Numbers;
                    ' a code that is not found leaves its NumCode unchanged.
                    SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Where [Code] = '" + Data.Tables("Constants").Rows(0).Item("Code1").ToString + "'", GSQLConnection)
                    SQLAdapter.Fill(Data1, "ACC_A") : If Data1.Tables("ACC_A").Rows.Count > 0 Then Call Data_UpDate("Constants", "[NumCode1] = " + Data1.Tables("ACC_A").Rows(0).Item("Number").ToString, " Where [Number] = " + CStr(T_NumRec))
                    Data1.Clear()
                    SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Where [Code] = '" + Data.Tables("Constants").Rows(0).Item("Code2").ToString + "'", GSQLConnection)
                    SQLAdapter.Fill(Data1, "ACC_A") : If Data1.Tables("ACC_A").Rows.Count > 0 Then Call Data_UpDate("Constants", "[NumCode2] = " + Data1.Tables("ACC_A").Rows(0).Item("Number").ToString, " Where [Number] = " + CStr(T_NumRec))
                    Data1.Clear()
                    SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Where [Code] = '" + Data.Tables("Constants").Rows(0).Item("Code3").ToString + "'", GSQLConnection)
                    SQLAdapter.Fill(Data1, "ACC_A") : If Data1.Tables("ACC_A").Rows.Count > 0 Then Call Data_UpDate("Constants", "[NumCode3] = " + Data1.Tables("ACC_A").Rows(0).Item("Number").ToString, " Where [Number] = " + CStr(T_NumRec))
                    Data1.Clear()
                    SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Where [Code] = '" + Data.Tables("Constants").Rows(0).Item("Code4").ToString + "'", GSQLConnection)
                    SQLAdapter.Fill(Data1, "ACC_A") : If Data1.Tables("ACC_A").Rows.Count > 0 Then Call Data_UpDate("Constants", "[NumCode4] = " + Data1.Tables("ACC_A").Rows(0).Item("Number").ToString, " Where [Number] = " + CStr(T_NumRec))
                    ' The Constants table is cleared on each pass so that Rows(0) always belongs
                    ' to the current user.
                    Data1.Clear() : Data.Tables("Constants").Clear()
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = p + 1
                Next : Data.Clear()
                ' نقل جداول القوائم ----------------------------
                ToolText.Text = "جاري نسخ جدول القوائم"
                ' List rows are written with a direct insert carrying Table_Number and
                ' Serial_Number, so no new key is involved.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM [List]", sqlB)
                SQLAdapter.Fill(Data, "List") : Bar1.Maximum = Data.Tables("List").Rows.Count
                Call Sql_Text_Table(Data.Tables("List"))
                For s As Integer = 0 To Data.Tables("List").Rows.Count - 1
                    Call Data_Insert("List", "[Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Def_Field_Caption2], [Def_Field_Width], [Field_Type]", _
                    Data.Tables("List").Rows(s).Item("Table_Number").ToString + ", " + Data.Tables("List").Rows(s).Item("Serial_Number").ToString + ", '" + Data.Tables("List").Rows(s).Item("Field_Name").ToString + "', '" + Data.Tables("List").Rows(s).Item("Field_Caption1").ToString + "', '" + Data.Tables("List").Rows(s).Item("Field_Caption2").ToString + "', " + Data.Tables("List").Rows(s).Item("Field_Width").ToString + ", '" + Data.Tables("List").Rows(s).Item("Def_Field_Caption2").ToString + "', " + Data.Tables("List").Rows(s).Item("Def_Field_Width").ToString + ", '" + Data.Tables("List").Rows(s).Item("Field_Type").ToString + "'")
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = s + 1
                Next
                ' نقل جدول شريط المهام ----------------------------
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM [Panel]", sqlB)
                SQLAdapter.Fill(Data, "Panel") : Bar1.Maximum = Data.Tables("Panel").Rows.Count
                Call Sql_Text_Table(Data.Tables("Panel"))
                For t As Integer = 0 To Data.Tables("Panel").Rows.Count - 1
                    Call Data_Insert("Panel", "[Desc], [Type], [Alert], [SAlert], [Date]", "'" + Data.Tables("Panel").Rows(t).Item("Desc").ToString + "', '" + Data.Tables("Panel").Rows(t).Item("Type").ToString + "', " + Data.Tables("Panel").Rows(t).Item("Alert").ToString + ", '" + Data.Tables("Panel").Rows(t).Item("SAlert").ToString + "', '" + Format(CDate(Data.Tables("Panel").Rows(t).Item("Date").ToString), S_Date) + "'")
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = t + 1
                Next : Data.Clear()
                ' نقل دليل الهاتف ----------------------------
                ToolText.Text = "جاري نسخ جدول دليل الهاتف"
                ' Phone entries are inserted directly; only LastDate is rewritten in S_Date
                ' format, and the other date fields are copied as text.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM Phones", sqlB)
                SQLAdapter.Fill(Data, "Phones") : Bar1.Maximum = Data.Tables("Phones").Rows.Count
                Call Sql_Text_Table(Data.Tables("Phones"))
                For u As Integer = 0 To Data.Tables("Phones").Rows.Count - 1
                    Call Data_Insert("Phones", "[Code], [FirstName], [LastName], [Father], [Mother], [Palce], [Birthday]," + _
                    " [DateBegin], [DateEnd], [Nationality], [Phone1], [Phone2], [Phone3], [Fax], [EMail], [Web], [Addr1]," + _
                    " [Addr2], [Addr3], [Addr4], [Addr5], [Addr6], [Job], [Mark], [ByName], [Note], [UserName], [LastDate]", _
                    "'" + Data.Tables("Phones").Rows(u).Item("Code").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("FirstName").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("LastName").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Father").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Mother").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Palce").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Birthday").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("DateBegin").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("DateEnd").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Nationality").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Phone1").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Phone2").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Phone3").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Fax").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("EMail").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Web").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Addr1").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Addr2").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Addr3").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Addr4").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Addr5").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Addr6").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Job").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Mark").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("ByName").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("Note").ToString + "', " + _
                    "'" + Data.Tables("Phones").Rows(u).Item("UserName").ToString + "', " + _
                    "'" + Format(CDate(Data.Tables("Phones").Rows(u).Item("LastDate").ToString), S_Date) + "'")
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = u + 1
                Next : Data.Clear()
                ToolText.Text = "جاري نسخ جداول المواد التجارية"
                ' Each item gets a new Number, and its Items2 and Items3 rows are fetched by the
                ' old Number and inserted under the new one, keeping their Num order.
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM Items1 Order By [Number]", sqlB)
                SQLAdapter.Fill(Data, "Items1") : Bar1.Maximum = Data.Tables("Items1").Rows.Count
                Call Sql_Text_Table(Data.Tables("Items1"))
                For v As Integer = 0 To Data.Tables("Items1").Rows.Count - 1
                    T_NumRec = Add_Rec_Empty(3, "Items1")
                    Call Data_UpDate("Items1", "[Code] = '" + Data.Tables("Items1").Rows(v).Item("Code").ToString + "'" + _
                    ", [Desc] = '" + Data.Tables("Items1").Rows(v).Item("Desc").ToString + "'" + _
                    ", [DescE] = '" + Data.Tables("Items1").Rows(v).Item("DescE").ToString + "'" + _
                    ", [Price] = " + Data.Tables("Items1").Rows(v).Item("Price").ToString, " Where [Number] = " + CStr(T_NumRec))
                    SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM Items2 Where [Number] = " + Data.Tables("Items1").Rows(v).Item("Number").ToString + " Order By [Num]", sqlB)
                    SQLAdapter.Fill(Data, "Items2")
                    Call Sql_Text_Table(Data.Tables("Items2"))
                    For w As Integer = 0 To Data.Tables("Items2").Rows.Count - 1
                        Call Data_Insert("Items2", "[Number], [Num], [Code], [Item], [ItemE], [Price], [Type]", _
                        CStr(T_NumRec) + ", " + Data.Tables("Items2").Rows(w).Item("Num").ToString + ", '" + Data.Tables("Items2").Rows(w).Item("Code").ToString + "', '" + Data.Tables("Items2").Rows(w).Item("Item").ToString + "', '" + Data.Tables("Items2").Rows(w).Item("ItemE").ToString + "', " + Data.Tables("Items2").Rows(w).Item("Price").ToString + ", '" + Data.Tables("Items2").Rows(w).Item("Type").ToString + "'")
                    Next : Data.Tables("Items2").Clear()
                    SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM Items3 Where [Number] = " + Data.Tables("Items1").Rows(v).Item("Number").ToString + " Order By [Num]", sqlB)
                    SQLAdapter.Fill(Data, "Items3")
                    Call Sql_Text_Table(Data.Tables("Items3"))
                    For x As Integer = 0 To Data.Tables("Items3").Rows.Count - 1
                        Call Data_Insert("Items3", "[Number], [Num], [City], [Price], [Type]", _
                        CStr(T_NumRec) + ", " + Data.Tables("Items3").Rows(x).Item("Num").ToString + ", '" + Data.Tables("Items3").Rows(x).Item("City").ToString + "', " + Data.Tables("Items3").Rows(x).Item("Price").ToString + ", '" + Data.Tables("Items3").Rows(x).Item("Type").ToString + "'")
                    Next : Data.Tables("Items3").Clear()
                    System.Windows.Forms.Application.DoEvents() : Bar1.Value = v + 1
                Next : Data.Clear()
            Else
                ' The Access branch copies no tables here; it only switches AccessConnection to
                ' the target file and opens AccessB on the source file.
                AccessConnection.Close()
                DataName = FrmNDoc.Folder.Text + FrmNDoc.SFile.Text + ".DAT"
                AccessConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:DataBase Password=YOUR_DB_PASSWORD;Data Source=" + DataName + ";")
                AccessB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:DataBase Password=YOUR_DB_PASSWORD;Data Source=" + TDatabaseName + ";")
                AccessConnection.Open() : AccessB.Open()
            End If
            ' One ACC_D header receives every carried line; NumP numbers the lines from 1.
            ToolText.Text = "جاري إنشاء القيد الإفتتاحي"
            T_NumRec = Add_Rec_Empty(12, "ACC_D") : NumP = 1
            With DG
                Bar1.Maximum = .RowCount
                ' Grid columns are used by position: 0 is Number, 1 debit, 2 credit, 4 account
                ' code and 6 currency, so these indices follow the order of the field list in
                ' STable.
                For y As Integer = 0 To .RowCount - 1
                    If DatabaseType = True Then
                        ' Rows with Number 0 are posted to the Users_Code2 account checked at the
                        ' start; other rows use the code in column 4.
                        If Val(.Item(0, y).Value) = 0 Then
                            SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Where [Code] = '" + Sql_Text(Users_Code2) + "'", GSQLConnection)
                        Else
                            SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Where [Code] = '" & Sql_Text(.Item(4, y).Value) & "'", GSQLConnection)
                        End If
                        SQLAdapter.Fill(Data1, "ACC_A")
                    Else
                        If Val(.Item(0, y).Value) = 0 Then
                            AccessAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM ACC_A Where [Code] = '" + Sql_Text(Users_Code2) + "'", AccessConnection)
                        Else
                            AccessAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM ACC_A Where [Code] = '" & Sql_Text(.Item(4, y).Value) & "'", AccessConnection)
                        End If
                        AccessAdapter.Fill(Data1, "ACC_A")
                    End If
                    ' Rows whose account code is not found in the target database are skipped.
                    If Data1.Tables("ACC_A").Rows.Count > 0 Then
                        CardG_Maden = Val(.Item(1, y).Value.ToString) : CardG_Daen = Val(.Item(2, y).Value.ToString)
                        ' A line is written only for accounts with NoName false and a non-zero
                        ' debit plus credit; for example debit 0 and credit 0 writes nothing.
                        If Data1.Tables("ACC_A").Rows(0).Item("NoName").ToString = False And CardG_Maden + CardG_Daen <> 0 Then
                            ' In mixed currency each line takes its currency from column 6, or the
                            ' user's default when that cell is empty, and its rate from ACC_Y in
                            ' the target; Rows(0) below needs that currency to exist there.
                            If SMoney.Text = "العملة المستخدمة : مختلفة" Then
                                If DatabaseType = True Then
                                    If .Item(6, y).Value <> "" Then
                                        SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_Y Where [Money] = '" & Sql_Text(.Item(6, y).Value) & "'", GSQLConnection)
                                    Else
                                        SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_Y Where [Money] = '" + Sql_Text(Users_Money) + "'", GSQLConnection)
                                    End If
                                    SQLAdapter.Fill(Data1, "ACC_Y")
                                Else
                                    If .Item(6, y).Value <> "" Then
                                        AccessAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM ACC_Y Where [Money] = '" & Sql_Text(.Item(6, y).Value) & "'", AccessConnection)
                                    Else
                                        AccessAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM ACC_Y Where [Money] = '" + Sql_Text(Users_Money) + "'", AccessConnection)
                                    End If
                                    AccessAdapter.Fill(Data1, "ACC_Y")
                                End If
                                SolM = Data1.Tables("ACC_Y").Rows(0).Item("SolM").ToString
                                TMoney = Data1.Tables("ACC_Y").Rows(0).Item("Money").ToString
                                RMoney = Data1.Tables("ACC_Y").Rows(0).Item("RMoney").ToString
                                Data1.Tables("ACC_Y").Clear()
                            Else
                                SolM = SolM1 : TMoney = TMoney1 : RMoney = RMoney1
                            End If
                            ' Make_HR receives the debit with True when the debit is non-zero,
                            ' otherwise the credit with False.
                            If CardG_Maden <> 0 Then
                                Call Make_HR(CardG_Maden, SolM, TMoney, True, Data1.Tables("ACC_A").Rows(0).Item("Code").ToString)
                            Else
                                Call Make_HR(CardG_Daen, SolM, TMoney, False, Data1.Tables("ACC_A").Rows(0).Item("Code").ToString)
                            End If
                            ' Each line is keyed by the header number and NumP, carries the
                            ' account's new Number, code and name, the fixed note "رصيد مدور", and
                            ' today's date in S_Date format.
                            Call Data_Insert("ACC_E", "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Maden], [Daen], [Note]," + _
                            " [Abeer], [Date]", CStr(T_NumRec) + ", " + CStr(NumP) + ", '" + Sql_Text(TMoney) + "', '" + Sql_Text(RMoney) + "', " + CStr(SolM) + _
                            ", " + Data1.Tables("ACC_A").Rows(0).Item("Number").ToString + ", '" + Sql_Text(Data1.Tables("ACC_A").Rows(0).Item("Code")) + _
                            "', '" + Sql_Text(Data1.Tables("ACC_A").Rows(0).Item("Name")) + "', " + CStr(CardG_Maden) + ", " + CStr(CardG_Daen) + _
                            ", '" + "رصيد مدور" + "', " + Change_To_String(False) + ", '" + Format(Now.Date, S_Date) + "'")
                            NumP += 1
                        End If
                    End If
                    ' Data1 is cleared for every row so that Rows(0) in the next row's lookups
                    ' belongs to that row.
                    Data1.Clear() : Bar1.Value = y + 1 : System.Windows.Forms.Application.DoEvents()
                Next
            End With
            ' The header takes the default currency again, since the loop may have left the last
            ' row's currency in place.
            If SMoney.Text = "العملة المستخدمة : مختلفة" Then
                TMoney = Users_Money : RMoney = Users_RmzMoney : SolM = Users_SolM
            Else
                TMoney = TMoney1 : RMoney = RMoney1 : SolM = SolM1
            End If
            ' The header is stored as batch 1, marked as an opening entry and flagged as posted.
            Call Data_UpDate("ACC_D", "[NumB] = 1, [NumRec] = 'قيد افتتاحي'" + _
            ", [Money] = '" + Sql_Text(TMoney) + "'" + _
            ", [RMoney] = '" + Sql_Text(RMoney) + "'" + _
            ", [SolM] = " + CStr(SolM) + "" + _
            ", [Send] = " + Change_To_String(True) + "" + _
            ", [SSend] = '" + "مرحل" + "'", " Where [Number] = " + CStr(T_NumRec))
            System.Windows.Forms.Application.DoEvents()
            'This part for updating the numbers
            ToolText.Text = "جاري ترتيب أرقام الحسابات"
            ' Every account in the target is read so that stored account numbers can be matched by
            ' Code.
            If DatabaseType = True Then
                SQLAdapter = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A]", GSQLConnection)
                SQLAdapter.Fill(Data, "ACC_A")
            Else
                AccessAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A]", AccessConnection)
                AccessAdapter.Fill(Data, "ACC_A")
            End If
            Bar1.Maximum = Data.Tables("ACC_A").Rows.Count
            For z As Integer = 0 To Data.Tables("ACC_A").Rows.Count - 1
                tCode = Data.Tables("ACC_A").Rows(z).Item("Code").ToString
                T_NumRec = CInt(Data.Tables("ACC_A").Rows(z).Item("Number").ToString)
                ' T_NumRec now holds the account Number; each line in ACC_E and each of the four
                ' Constants codes with a matching Code is set to it.
                Call Data_UpDate("ACC_E", "[NumCode] = " + CStr(T_NumRec) + "", " Where [Code] = '" + Sql_Text(tCode) + "'")
                Call Data_UpDate("Constants", "[NumCode1] = " + CStr(T_NumRec) + "", " Where [Code1] = '" + Sql_Text(tCode) + "'")
                Call Data_UpDate("Constants", "[NumCode2] = " + CStr(T_NumRec) + "", " Where [Code2] = '" + Sql_Text(tCode) + "'")
                Call Data_UpDate("Constants", "[NumCode3] = " + CStr(T_NumRec) + "", " Where [Code3] = '" + Sql_Text(tCode) + "'")
                Call Data_UpDate("Constants", "[NumCode4] = " + CStr(T_NumRec) + "", " Where [Code4] = '" + Sql_Text(tCode) + "'")
                Bar1.Value = z + 1 : System.Windows.Forms.Application.DoEvents()
            Next : Data.Clear() : DataName = TDatabaseName : Betwen.Visible = True
            ' Reconnects the shared connection to the original database; AccessCmd is pointed at
            ' the new Access connection object, because the old object was replaced.
            If DatabaseType = True Then
                sqlB.Close() : GSQLConnection.Close()
                GSQLConnection.ConnectionString = SrvrConnectionString + "Initial Catalog=" + DataName + ";"
                GSQLConnection.Open()
            Else
                AccessB.Close() : AccessConnection.Close()
                AccessConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:DataBase Password=YOUR_DB_PASSWORD;Data Source=" + DataName + ";")
                AccessConnection.Open() : AccessCmd.Connection = AccessConnection
            End If
            Me.Cursor = Cursors.Default : ToolText.Text = "" : Bar1.Visible = False
            MessageBox.Show("تمت عملية تدوير القيود بنجاح", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Normal exit, so the handler below runs only after an error.
        Exit Sub
' Restores the cursor, progress bar, labels and DataName, reconnects to the original database and
' shows the error; rows already written to the target are left in place.
P03_Error:
        Me.Cursor = Cursors.Default : ToolText.Text = "" : Bar1.Visible = False : Betwen.Visible = True
        DataName = SDataName
        If DatabaseType = True Then
            GSQLConnection.Close()
            GSQLConnection.ConnectionString = SrvrConnectionString + "Initial Catalog=" + DataName + ";"
            GSQLConnection.Open()
        Else
            AccessConnection.Close()
            AccessConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:DataBase Password=YOUR_DB_PASSWORD;Data Source=" + DataName + ";")
            AccessConnection.Open() : AccessCmd.Connection = AccessConnection
        End If
        MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
    End Sub
    ''' <summary>
    ''' Header and Footer are filled before printing; the footer repeats the three summary labels.
    ''' </summary>
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Header = NameKh & " - خلال الفترة من " & F_Date & " ولغاية " & T_Date
        Footer = Maden.Text + "    " + Daen.Text + "    " + Betwen.Text
        ClassPrinter.Print_DataGridView(DG)
    End Sub
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()
    End Sub
    ''' <summary>
    ''' Opens the column setup for list 22 or 21; on confirmation the lists are rebuilt before the
    ''' reload, since Flex_Ref applies them to the grid.
    ''' </summary>
    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        If SMoney.Text = "العملة المستخدمة : مختلفة" Then
            T_NumRec = 22 : FrmFixed.ShowDialog(Me)
        Else
            T_NumRec = 21 : FrmFixed.ShowDialog(Me)
        End If
        If PassGo = True Then Call Get_Fields() : Call Flex_Ref()
    End Sub
    ''' <summary>
    ''' FileName is reset before the dialog opens, so cancelling leaves it empty and nothing is
    ''' exported. FilterIndex is 1 for the xlsx entry and 2 for xls, and is passed on to
    ''' Create_Excel_File.
    ''' </summary>
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|" + _
        "Excel 97-2003 Workbook (*.xls) | *.xls" : FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..." : FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False : FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Looks up the account code for the current row's Number and opens the account view with it;
    ''' when no account matches, tCode keeps its previous value.
    ''' </summary>
    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
        If DG.RowCount > 0 Then
            DG.Focus() : T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            If T_NumRec = 0 Then Exit Sub
            If DatabaseType = True Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & CStr(T_NumRec)
                GDR = GSQLCmd.ExecuteReader() : GDR.Read()
                If GDR.HasRows Then tCode = GDR("Code")
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & CStr(T_NumRec)
                AccessDR = AccessCmd.ExecuteReader() : AccessDR.Read()
                If AccessDR.HasRows Then tCode = AccessDR("Code")
                AccessDR.Close()
            End If
            Dim F As New FrmAA2
            If Users_Check(10) = True Then
                F.Show(Me)
            Else
                F.ShowDialog(Me)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter opens the editor for the current row like a double-click; the key press is suppressed
    ''' and the grid reloads when the editor reports a save through Is_Save(0).
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = 13 And DG.RowCount > 0 Then
            e.SuppressKeyPress = True : T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            tCodeR = "" : New_Edit(0) = P04.Enabled : Is_Save(0) = False
            If T_NumRec = 0 Then Exit Sub
            Dim F As New FrmAN1
            If Users_Check(10) = True Then
                F.Show(Me)
            Else
                F.ShowDialog(Me)
            End If
            If Is_Save(0) = True Then Call Flex_Ref()
        End If
    End Sub
    ''' <summary>
    ''' Sets the alternating row colours each time a cell is formatted.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.LightGreen
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
End Class
