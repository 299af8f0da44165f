' Builds a grouped shipment report for one city and invoice number and passes it to the report
' printer. City and NumErs drive a NumInv combo that is kept index-aligned with NumErs, and that
' invoice number decides whether CmdOk is enabled. On OK, the Print1 work table is filled from
' Ship_E, grouped by either the F-prefixed or the T-prefixed name columns depending on Option1.
' Each grouped row then gets an NTard text built from its Ship_E FromTard..ToTard ranges. The
' shared DataSet DS carries rows between steps and is cleared between phases, because Fill appends
' rows.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class FrmIA1
    Dim DS As New DataSet
    ''' <summary>
    ''' Never added to the form here. Read_NumErs fills it alongside NumErs, and its SelectedIndex
    ''' is copied from NumErs, so item i of each list should describe the same entry.
    ''' </summary>
    Dim NumInv As New ComboBox
    ''' <summary>
    ''' Passed to Read_NumErs as a third list; nothing else in this form reads it.
    ''' </summary>
    Dim Text10_List As New ListBox

    ''' <summary>
    ''' Adapt and AAdapt are replaced with a new adapter for each query, and only one of the two is
    ''' used per run, chosen by DatabaseType.
    ''' </summary>
    Dim Adapt As New SqlDataAdapter
    Dim AAdapt As New OleDbDataAdapter

    Private Sub FrmIA1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filling City and then setting its text fires City_TextChanged when the text changes,
        ' which loads the NumErs and NumInv lists for that city.
        Read_Text(City, "ACC_W", "City")
        City.Text = Users_City
    End Sub

    Private Sub City_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles City.TextChanged
        Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        ' Val returns 0 for empty or non-numeric text (Val("") = 0, Val("12a") = 12), so OK stays
        ' disabled without a usable invoice number; otherwise the permission check
        ' Users_CheckL(164) decides.
        If Val(NumInv.Text) <> 0 Then CmdOk.Enabled = Users_CheckL(164) Else CmdOk.Enabled = False
    End Sub

    Private Sub NumErs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged
        ' Copies the index rather than the text, relying on both lists being filled in the same
        ' order.
        NumInv.SelectedIndex = NumErs.SelectedIndex
        If Val(NumInv.Text) <> 0 Then CmdOk.Enabled = Users_CheckL(164) Else CmdOk.Enabled = False
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim i, j, z, k As Integer
        ' With On Error Resume Next a failing statement is skipped and the next one runs, so
        ' execution still reaches the lines that restore the cursor and re-enable the form.
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        ' The form stays disabled for the whole build; DoEvents in the loops keeps it repainting,
        ' and Me.Enabled is restored only at the last line.
        Me.Enabled = False
        Open_Net()
        ' Data_Delete is called on Print1 before the insert; the per-row updates below rely on
        ' Print1 holding only the groups inserted here.
        Data_Delete("Print1", "")
        ' Option1 selects grouping by FNameA and the F columns; otherwise TNameA and the T columns
        ' are stored into the same Print1 columns, so the report reads the same fields either way.
        If Option1.Checked Then
            If DatabaseType Then
                ' One Print1 row per City, NumErs and FNameA among this invoice's Ship_E rows with
                ' nonzero FromTard; address, phone and FNameE take the Max within the group, while
                ' NumTard, KgAll and Sum01..Sum03 are totalled into Sum1..Sum3.
                GSQLCmd = New SqlCommand("Insert Into [Print1] ([City], [NumErs], [FNameA], [FAddrA], [FNameE], [FAddrE], [FPhone], [NumTard], [KgAll], [Sum1], [Sum2], [Sum3]) " & _
                    "SELECT [City], [NumErs], [FNameA], Max(FAddrA) AS MaxFAddrA, Max(FNameE) AS MaxFNameE, Max(FAddrE) AS MaxFAddrE, Max(FPhone) AS MaxFPhone, " & _
                    "Sum(NumTard) AS SNumTard, Sum(KgAll) AS SKgAll, Sum(Sum01) AS SSum1, Sum(Sum02) AS SSum2, Sum(Sum03) AS SSum3 " & _
                    "From Ship_E Where [FromTard] <> 0 And [NumInv] = @NumInv GROUP BY City, NumErs, FNameA", GSQLConnection)
                GSQLCmd.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                GSQLCmd.ExecuteNonQuery()

                ' Read back in Number order; Number is the value each update below uses to target
                ' its row.
                Adapt = New SqlDataAdapter("SELECT * From Print1 Order By [Number]", GSQLConnection)
                Adapt.Fill(DS, "Print1")
            Else
                AccessCmd = New OleDbCommand("Insert Into [Print1] ([City], [NumErs], [FNameA], [FAddrA], [FNameE], [FAddrE], [FPhone], [NumTard], [KgAll], [Sum1], [Sum2], [Sum3]) " & _
                    "SELECT [City], [NumErs], [FNameA], Max(FAddrA) AS MaxFAddrA, Max(FNameE) AS MaxFNameE, Max(FAddrE) AS MaxFAddrE, Max(FPhone) AS MaxFPhone, " & _
                    "Sum(NumTard) AS SNumTard, Sum(KgAll) AS SKgAll, Sum(Sum01) AS SSum1, Sum(Sum02) AS SSum2, Sum(Sum03) AS SSum3 " & _
                    "From Ship_E Where [FromTard] <> 0 And [NumInv] = ? GROUP BY City, NumErs, FNameA", AccessConnection)
                ' OleDb binds ? placeholders by position, so the parameter name is ignored and the
                ' Add order must match the placeholder order.
                AccessCmd.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                AccessCmd.ExecuteNonQuery()

                AAdapt = New OleDbDataAdapter("SELECT * From Print1 Order By [Number]", AccessConnection)
                AAdapt.Fill(DS, "Print1")
            End If

            ' For each grouped row, fetch its Ship_E detail rows again using the same filter as
            ' the grouping, ordered by FromTard.
            For i = 0 To DS.Tables("Print1").Rows.Count - 1
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * From Ship_E Where [FNameA] = @FNameA And [NumErs] = @NumErs And [NumInv] = @NumInv And [City] = @City And [FromTard] <> 0 Order By [FromTard]", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@FNameA", DS.Tables("Print1").Rows(i).Item("FNameA").ToString)
                    Adapt.SelectCommand.Parameters.AddWithValue("@NumErs", DS.Tables("Print1").Rows(i).Item("NumErs").ToString)
                    Adapt.SelectCommand.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                    Adapt.SelectCommand.Parameters.AddWithValue("@City", DS.Tables("Print1").Rows(i).Item("City").ToString)
                    Adapt.Fill(DS, "Ship_E")
                    ' gStr is reset for each group so that each NTard holds only that group's
                    ' ranges.
                    gStr = ""
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * From Ship_E Where [FNameA] = ? And [NumErs] = ? And [NumInv] = ? And [City] = ? And [FromTard] <> 0 Order By [FromTard]", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@FNameA", DS.Tables("Print1").Rows(i).Item("FNameA").ToString)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@NumErs", DS.Tables("Print1").Rows(i).Item("NumErs").ToString)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                    AAdapt.SelectCommand.Parameters.AddWithValue("@City", DS.Tables("Print1").Rows(i).Item("City").ToString)
                    AAdapt.Fill(DS, "Ship_E")
                    gStr = ""
                End If

                ' Joins ranges in FromTard order: rows (1,5) and (10,12) give "1..5 - 10..12", and
                ' a group with one row gives just "1..5".
                For j = 0 To DS.Tables("Ship_E").Rows.Count - 1
                    If gStr = "" Then
                        gStr = DS.Tables("Ship_E").Rows(j).Item("FromTard").ToString & ".." & DS.Tables("Ship_E").Rows(j).Item("ToTard").ToString
                    Else
                        gStr = gStr & " - " & DS.Tables("Ship_E").Rows(j).Item("FromTard").ToString & ".." & DS.Tables("Ship_E").Rows(j).Item("ToTard").ToString
                    End If
                Next
                ' Fill appends, so Ship_E must be emptied before the next group, or earlier ranges
                ' would repeat in later NTard values.
                DS.Tables("Ship_E").Clear()

                If DatabaseType Then
                    ' Writes the range text to the database row, not to the Print1 copy held in
                    ' DS.
                    GSQLCmd = New SqlCommand("Update [Print1] Set [NTard] = @NTard Where [Number] = @Number", GSQLConnection)
                    GSQLCmd.Parameters.AddWithValue("@NTard", gStr)
                    GSQLCmd.Parameters.AddWithValue("@Number", DS.Tables("Print1").Rows(i).Item("Number"))
                    GSQLCmd.ExecuteNonQuery()
                Else
                    AccessCmd = New OleDbCommand("Update [Print1] Set [NTard] = ? Where [Number] = ?", AccessConnection)
                    AccessCmd.Parameters.AddWithValue("@NTard", gStr)
                    AccessCmd.Parameters.AddWithValue("@Number", DS.Tables("Print1").Rows(i).Item("Number"))
                    AccessCmd.ExecuteNonQuery()
                End If
                Application.DoEvents()
            Next
            ' Empties both tables so the final read below starts from an empty Print1 and holds
            ' each row once.
            DS.Clear()
        Else
            If DatabaseType Then
                ' Same grouping as the Option1 branch but keyed on TNameA, with the T columns' Max
                ' values stored in the FAddrA, FNameE, FAddrE and FPhone columns.
                GSQLCmd = New SqlCommand("Insert Into [Print1] ([City], [NumErs], [FNameA], [FAddrA], [FNameE], [FAddrE], [FPhone], [NumTard], [KgAll], [Sum1], [Sum2], [Sum3]) " & _
                    "SELECT [City], [NumErs], [TNameA], Max(TAddrA) AS MaxTAddrA, Max(TNameE) AS MaxTNameE, Max(TAddrE) AS MaxTAddrE, Max(TPhone) AS MaxTPhone, " & _
                    "Sum(NumTard) AS SNumTard, Sum(KgAll) AS SKgAll, Sum(Sum01) AS SSum1, Sum(Sum02) AS SSum2, Sum(Sum03) AS SSum3 " & _
                    "From Ship_E Where [FromTard] <> 0 And [NumInv] = @NumInv GROUP BY City, NumErs, TNameA", GSQLConnection)
                GSQLCmd.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                GSQLCmd.ExecuteNonQuery()

                Adapt = New SqlDataAdapter("SELECT * From Print1 Order By [Number]", GSQLConnection)
                Adapt.Fill(DS, "Print1")
            Else
                AccessCmd = New OleDbCommand("Insert Into [Print1] ([City], [NumErs], [FNameA], [FAddrA], [FNameE], [FAddrE], [FPhone], [NumTard], [KgAll], [Sum1], [Sum2], [Sum3]) " & _
                    "SELECT [City], [NumErs], [TNameA], Max(TAddrA) AS MaxTAddrA, Max(TNameE) AS MaxTNameE, Max(TAddrE) AS MaxTAddrE, Max(TPhone) AS MaxTPhone, " & _
                    "Sum(NumTard) AS SNumTard, Sum(KgAll) AS SKgAll, Sum(Sum01) AS SSum1, Sum(Sum02) AS SSum2, Sum(Sum03) AS SSum3 " & _
                    "From Ship_E Where [FromTard] <> 0 And [NumInv] = ? GROUP BY City, NumErs, TNameA", AccessConnection)
                AccessCmd.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                AccessCmd.ExecuteNonQuery()

                AAdapt = New OleDbDataAdapter("SELECT * From Print1 Order By [Number]", AccessConnection)
                AAdapt.Fill(DS, "Print1")
            End If
            ' Same range building as above, matching Ship_E.TNameA against Print1.FNameA, which
            ' holds the TNameA value in this branch.
            For z = 0 To DS.Tables("Print1").Rows.Count - 1
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * From Ship_E Where [TNameA] = @TNameA And [NumErs] = @NumErs And [NumInv] = @NumInv And [City] = @City And [FromTard] <> 0 Order By [FromTard]", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@TNameA", DS.Tables("Print1").Rows(z).Item("FNameA").ToString)
                    Adapt.SelectCommand.Parameters.AddWithValue("@NumErs", DS.Tables("Print1").Rows(z).Item("NumErs").ToString)
                    Adapt.SelectCommand.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                    Adapt.SelectCommand.Parameters.AddWithValue("@City", DS.Tables("Print1").Rows(z).Item("City").ToString)
                    Adapt.Fill(DS, "Ship_E")
                    gStr = ""
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * From Ship_E Where [TNameA] = ? And [NumErs] = ? And [NumInv] = ? And [City] = ? And [FromTard] <> 0 Order By [FromTard]", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@TNameA", DS.Tables("Print1").Rows(z).Item("FNameA").ToString)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@NumErs", DS.Tables("Print1").Rows(z).Item("NumErs").ToString)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@NumInv", Val(NumInv.Text))
                    AAdapt.SelectCommand.Parameters.AddWithValue("@City", DS.Tables("Print1").Rows(z).Item("City").ToString)
                    AAdapt.Fill(DS, "Ship_E")
                    gStr = ""
                End If

                For k = 0 To DS.Tables("Ship_E").Rows.Count - 1
                    If gStr = "" Then
                        gStr = DS.Tables("Ship_E").Rows(k).Item("FromTard").ToString & ".." & DS.Tables("Ship_E").Rows(k).Item("ToTard").ToString
                    Else
                        gStr = gStr & " - " & DS.Tables("Ship_E").Rows(k).Item("FromTard").ToString & ".." & DS.Tables("Ship_E").Rows(k).Item("ToTard").ToString
                    End If
                Next
                DS.Tables("Ship_E").Clear()
                If DatabaseType Then
                    GSQLCmd = New SqlCommand("Update [Print1] Set [NTard] = @NTard Where [Number] = @Number", GSQLConnection)
                    GSQLCmd.Parameters.AddWithValue("@NTard", gStr)
                    GSQLCmd.Parameters.AddWithValue("@Number", DS.Tables("Print1").Rows(z).Item("Number"))
                    GSQLCmd.ExecuteNonQuery()
                Else
                    AccessCmd = New OleDbCommand("Update [Print1] Set [NTard] = ? Where [Number] = ?", AccessConnection)
                    AccessCmd.Parameters.AddWithValue("@NTard", gStr)
                    AccessCmd.Parameters.AddWithValue("@Number", DS.Tables("Print1").Rows(z).Item("Number"))
                    AccessCmd.ExecuteNonQuery()
                End If
                Application.DoEvents()
            Next
            DS.Clear()
        End If
        Me.Cursor = Cursors.Default
        Close_Net()

        ' Print1 is read again because NTard was written to the database after the earlier
        ' in-memory copy was filled and cleared.
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM Print1", GSQLConnection)
            Adapt.Fill(DS, "Print1")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM Print1", AccessConnection)
            AAdapt.Fill(DS, "Print1")
        End If

        ' The report is printed from DS, which now holds only the updated Print1 rows.
        ClassReport.Print_Crystal(DS, 61, True)
        ' Cleared so that another OK click on the same form starts from empty tables.
        DS.Clear()
        Me.Enabled = True
    End Sub
End Class
