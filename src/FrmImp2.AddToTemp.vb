' Copies a single row from a named table of the form's DataSet DS into a new record of one of five
' ADO recordsets, TDataRc to TDataRc4. Add_To_Temp takes a table name and a row index, picks the
' target recordset and the fixed column list from the name, and commits one record per call.
' Copying a whole table takes one call per row index, with the matching recordset already open on
' its table. The recordsets are shared form fields. Each one serves several table names, so which
' table it is open on at call time decides whether the field names line up.
Imports Excel = Microsoft.Office.Interop.Excel
Imports ADODB
Partial Public Class FrmImp2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X is a zero-based index into DS.Tables(S).Rows, and S is both the DataSet table name and the
    ''' case selector. For example, S = "Items3" with X = 2 reads the third row of
    ''' DS.Tables("Items3") and writes it through TDataRc3. A name that matches no Case does nothing
    ''' at all, with no record added and no error. Matching follows the project's Option Compare
    ''' setting, so casing can matter.
    ''' </summary>
    Private Sub Add_To_Temp(ByVal X As Integer, ByVal S As String)
        ' From here on, any failing statement is skipped and the next one runs, and no error
        ' reaches the caller. A source column missing from the DataTable, a target field the
        ' recordset lacks, or a value the provider refuses leaves that single field unassigned.
        ' The other fields are still copied and Update is still reached, so a saved record can be
        ' partly filled without any sign of it.
        On Error Resume Next
        ' The Case chosen decides three things together: the recordset that receives the record,
        ' the exact list of columns copied, and the column names, which must be the same on both
        ' sides. Columns of the source table that are not listed in the branch are never copied.
        Select Case S
            ' Goes to TDataRc, the same recordset that "ACC_B" uses. TDataRc must be open on the
            ' table whose fields match this column list when this name is passed.
            Case "ACC_A"
                ' AddNew starts a new record buffer and makes it the current record. Every
                ' assignment below fills that buffer, and nothing is written until Update runs at
                ' the end of the branch.
                TDataRc.AddNew()
                ' Every source value passes through ToString before assignment. A DBNull becomes
                ' an empty string, and numbers and dates become text in the current culture, which
                ' the provider then converts back to the field's type. A Money of 1234.5 becomes
                ' "1234.5" under a dot-decimal culture and "1234,5" under a comma-decimal one. S
                ' and X do not change inside the branch, so each line re-resolves the same row.
                TDataRc.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields("Name").Value = DS.Tables(S).Rows(X).Item("Name").ToString
                TDataRc.Fields("CodeR").Value = DS.Tables(S).Rows(X).Item("CodeR").ToString
                TDataRc.Fields("NameR").Value = DS.Tables(S).Rows(X).Item("NameR").ToString
                TDataRc.Fields("Mos").Value = DS.Tables(S).Rows(X).Item("Mos").ToString
                TDataRc.Fields("NoName").Value = DS.Tables(S).Rows(X).Item("NoName").ToString
                TDataRc.Fields("SNoName").Value = DS.Tables(S).Rows(X).Item("SNoName").ToString
                TDataRc.Fields("NameKh").Value = DS.Tables(S).Rows(X).Item("NameKh").ToString
                TDataRc.Fields("Maden").Value = DS.Tables(S).Rows(X).Item("Maden").ToString
                TDataRc.Fields("Daen").Value = DS.Tables(S).Rows(X).Item("Daen").ToString
                TDataRc.Fields("Sol").Value = DS.Tables(S).Rows(X).Item("Sol").ToString
                TDataRc.Fields("Bak").Value = DS.Tables(S).Rows(X).Item("Bak").ToString
                TDataRc.Fields("Rased").Value = DS.Tables(S).Rows(X).Item("Rased").ToString
                TDataRc.Fields("SRased").Value = DS.Tables(S).Rows(X).Item("SRased").ToString
                TDataRc.Fields("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc.Fields("Kind").Value = DS.Tables(S).Rows(X).Item("Kind").ToString
                TDataRc.Fields("KindR").Value = DS.Tables(S).Rows(X).Item("KindR").ToString
                ' Dates travel as culture-formatted text. An empty string from a null date may be
                ' refused by the provider, in which case the error is skipped and the field keeps
                ' the value the new record started with.
                TDataRc.Fields("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc.Fields("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields("Nationality").Value = DS.Tables(S).Rows(X).Item("Nationality").ToString
                TDataRc.Fields("Phone1").Value = DS.Tables(S).Rows(X).Item("Phone1").ToString
                TDataRc.Fields("Phone2").Value = DS.Tables(S).Rows(X).Item("Phone2").ToString
                TDataRc.Fields("Phone3").Value = DS.Tables(S).Rows(X).Item("Phone3").ToString
                TDataRc.Fields("Fax").Value = DS.Tables(S).Rows(X).Item("Fax").ToString
                TDataRc.Fields("Identity").Value = DS.Tables(S).Rows(X).Item("Identity").ToString
                TDataRc.Fields("EMail").Value = DS.Tables(S).Rows(X).Item("EMail").ToString
                TDataRc.Fields("Web").Value = DS.Tables(S).Rows(X).Item("Web").ToString
                TDataRc.Fields("Addr1").Value = DS.Tables(S).Rows(X).Item("Addr1").ToString
                TDataRc.Fields("Addr2").Value = DS.Tables(S).Rows(X).Item("Addr2").ToString
                TDataRc.Fields("Addr3").Value = DS.Tables(S).Rows(X).Item("Addr3").ToString
                TDataRc.Fields("Addr4").Value = DS.Tables(S).Rows(X).Item("Addr4").ToString
                TDataRc.Fields("Addr5").Value = DS.Tables(S).Rows(X).Item("Addr5").ToString
                TDataRc.Fields("Addr6").Value = DS.Tables(S).Rows(X).Item("Addr6").ToString
                TDataRc.Fields("SP").Value = DS.Tables(S).Rows(X).Item("SP").ToString
                ' The source column is named "Select", a reserved word in SQL. Here it is only
                ' used as a string key for the DataRow and the ADO Fields collection, so no SQL
                ' text is built from it.
                TDataRc.Fields("Select").Value = DS.Tables(S).Rows(X).Item("Select").ToString
                TDataRc.Fields("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                ' UserName and LastDate are copied from the source row as-is and are not replaced
                ' with current values. The imported record keeps whatever user and timestamp the
                ' row already carried.
                TDataRc.Fields("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
                ' Update commits the new record. In immediate update mode it is written to the
                ' data source now; under batch optimistic locking it stays pending until
                ' UpdateBatch is called on the recordset. If Update fails, the error is skipped
                ' and the record stays in the recordset's edit buffer.
                TDataRc.Update()
            ' Shares TDataRc with "ACC_A" but copies a different set of columns, including the
            ' paired NameA/NameE and AddrA/AddrE fields. TDataRc therefore has to be open on the
            ' table for whichever of the two names is being imported.
            Case "ACC_B"
                ' Same AddNew, assign, Update pattern as above. Only the field list differs.
                TDataRc.AddNew()
                TDataRc.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields("NameA").Value = DS.Tables(S).Rows(X).Item("NameA").ToString
                TDataRc.Fields("NameE").Value = DS.Tables(S).Rows(X).Item("NameE").ToString
                TDataRc.Fields("CodeR").Value = DS.Tables(S).Rows(X).Item("CodeR").ToString
                TDataRc.Fields("NameR").Value = DS.Tables(S).Rows(X).Item("NameR").ToString
                TDataRc.Fields("NoName").Value = DS.Tables(S).Rows(X).Item("NoName").ToString
                TDataRc.Fields("SNoName").Value = DS.Tables(S).Rows(X).Item("SNoName").ToString
                TDataRc.Fields("Mos").Value = DS.Tables(S).Rows(X).Item("Mos").ToString
                TDataRc.Fields("AddrA").Value = DS.Tables(S).Rows(X).Item("AddrA").ToString
                TDataRc.Fields("AddrE").Value = DS.Tables(S).Rows(X).Item("AddrE").ToString
                TDataRc.Fields("Phone1").Value = DS.Tables(S).Rows(X).Item("Phone1").ToString
                TDataRc.Fields("Phone2").Value = DS.Tables(S).Rows(X).Item("Phone2").ToString
                TDataRc.Fields("Phone3").Value = DS.Tables(S).Rows(X).Item("Phone3").ToString
                TDataRc.Fields("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields("FileName").Value = DS.Tables(S).Rows(X).Item("FileName").ToString
                TDataRc.Fields("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                ' As in the other branches that copy them, UserName and LastDate come from the
                ' source row, not from the current session.
                TDataRc.Fields("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
                TDataRc.Update()
            ' Targets TDataRc3, which "Items3" and "Ship_C" also use. The same recordset object
            ' receives three different shapes of row, depending on what it was opened on before
            ' the call.
            Case "ACC_D"
                ' A new record on TDataRc3. Its columns pair with the debit/credit-style Maden and
                ' Daen fields that "ACC_A" and "ACC_E" also carry.
                TDataRc3.AddNew()
                TDataRc3.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc3.Fields("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc3.Fields("NumB").Value = DS.Tables(S).Rows(X).Item("NumB").ToString
                TDataRc3.Fields("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc3.Fields("NumInv").Value = DS.Tables(S).Rows(X).Item("NumInv").ToString
                TDataRc3.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc3.Fields("NoInv").Value = DS.Tables(S).Rows(X).Item("NoInv").ToString
                TDataRc3.Fields("Maden").Value = DS.Tables(S).Rows(X).Item("Maden").ToString
                TDataRc3.Fields("Daen").Value = DS.Tables(S).Rows(X).Item("Daen").ToString
                ' The source column really is spelled "Betwen", and the target field must match
                ' that spelling exactly. Correcting it on only one side would make this assignment
                ' fail silently under the error handler.
                TDataRc3.Fields("Betwen").Value = DS.Tables(S).Rows(X).Item("Betwen").ToString
                TDataRc3.Fields("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc3.Fields("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc3.Fields("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc3.Fields("NumCodeD").Value = DS.Tables(S).Rows(X).Item("NumCodeD").ToString
                TDataRc3.Fields("CodeD").Value = DS.Tables(S).Rows(X).Item("CodeD").ToString
                TDataRc3.Fields("NameD").Value = DS.Tables(S).Rows(X).Item("NameD").ToString
                TDataRc3.Fields("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc3.Fields("Abeer").Value = DS.Tables(S).Rows(X).Item("Abeer").ToString
                TDataRc3.Fields("SP").Value = DS.Tables(S).Rows(X).Item("SP").ToString
                TDataRc3.Fields("Send").Value = DS.Tables(S).Rows(X).Item("Send").ToString
                TDataRc3.Fields("SSend").Value = DS.Tables(S).Rows(X).Item("SSend").ToString
                TDataRc3.Fields("Temp").Value = DS.Tables(S).Rows(X).Item("Temp").ToString
                TDataRc3.Fields("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc3.Fields("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
                ' Commits the TDataRc3 record for this row. Any field skipped by an earlier error
                ' is saved with its initial value.
                TDataRc3.Update()
            ' Targets TDataRc4, shared with "Ship_D". This branch copies thirteen columns and,
            ' unlike most branches, has no UserName or LastDate.
            Case "ACC_E"
                ' Starts the TDataRc4 record. As elsewhere, an out-of-range X makes every
                ' DataTable read below fail, and those failures are skipped just like missing
                ' columns.
                TDataRc4.AddNew()
                TDataRc4.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc4.Fields("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc4.Fields("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc4.Fields("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc4.Fields("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc4.Fields("NumCode").Value = DS.Tables(S).Rows(X).Item("NumCode").ToString
                TDataRc4.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc4.Fields("Name").Value = DS.Tables(S).Rows(X).Item("Name").ToString
                TDataRc4.Fields("Maden").Value = DS.Tables(S).Rows(X).Item("Maden").ToString
                TDataRc4.Fields("Daen").Value = DS.Tables(S).Rows(X).Item("Daen").ToString
                TDataRc4.Fields("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc4.Fields("Abeer").Value = DS.Tables(S).Rows(X).Item("Abeer").ToString
                TDataRc4.Fields("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                ' Commits the TDataRc4 record.
                TDataRc4.Update()
            ' Targets TDataRc1, which four other names also use: "Items1", "Ship_A", "Ship_E" and
            ' "Ship_G". The Stage1 to Stage5 columns also appear in "Ship_A".
            Case "ACC_W"
                ' New TDataRc1 record, filled from the row at index X of DS.Tables("ACC_W").
                TDataRc1.AddNew()
                TDataRc1.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc1.Fields("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc1.Fields("RCity").Value = DS.Tables(S).Rows(X).Item("RCity").ToString
                TDataRc1.Fields("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc1.Fields("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc1.Fields("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc1.Fields("Stage1").Value = DS.Tables(S).Rows(X).Item("Stage1").ToString
                TDataRc1.Fields("Stage2").Value = DS.Tables(S).Rows(X).Item("Stage2").ToString
                TDataRc1.Fields("Stage3").Value = DS.Tables(S).Rows(X).Item("Stage3").ToString
                TDataRc1.Fields("Stage4").Value = DS.Tables(S).Rows(X).Item("Stage4").ToString
                TDataRc1.Fields("Stage5").Value = DS.Tables(S).Rows(X).Item("Stage5").ToString
                TDataRc1.Fields("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc1.Fields("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
                ' Commits the TDataRc1 record for this table.
                TDataRc1.Update()
            ' The shortest branch, copying five columns into TDataRc1. For example, X = 0 copies
            ' Number, Code, Desc, DescE and Price from the first row of DS.Tables("Items1"), then
            ' saves.
            Case "Items1"
                ' Reuses TDataRc1. When it is open on the table for this name, only these five
                ' fields are touched, and any other fields of that table keep the defaults of the
                ' new record.
                TDataRc1.AddNew()
                TDataRc1.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc1.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc1.Fields("Desc").Value = DS.Tables(S).Rows(X).Item("Desc").ToString
                TDataRc1.Fields("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                ' Price goes through ToString like every other value, so a Double of 12.5 arrives
                ' as "12.5" or "12,5" depending on the current culture. The provider must parse it
                ' back.
                TDataRc1.Fields("Price").Value = DS.Tables(S).Rows(X).Item("Price").ToString
                ' Commits the Items1 record.
                TDataRc1.Update()
            ' Targets TDataRc2, shared with "Ship_B" and "Ship_F".
            Case "Items2"
                ' New TDataRc2 record with seven columns, including Item/ItemE and a Type field
                ' that "Items3" also carries.
                TDataRc2.AddNew()
                TDataRc2.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc2.Fields("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc2.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc2.Fields("Item").Value = DS.Tables(S).Rows(X).Item("Item").ToString
                TDataRc2.Fields("ItemE").Value = DS.Tables(S).Rows(X).Item("ItemE").ToString
                TDataRc2.Fields("Price").Value = DS.Tables(S).Rows(X).Item("Price").ToString
                TDataRc2.Fields("Type").Value = DS.Tables(S).Rows(X).Item("Type").ToString
                ' Commits the Items2 record.
                TDataRc2.Update()
            ' Targets TDataRc3 with five columns, keyed by City rather than Code as in "Items1"
            ' and "Items2".
            Case "Items3"
                ' New TDataRc3 record. As with every recordset, it has to be open with a lock type
                ' that allows adding rows, or AddNew fails and the error is skipped.
                TDataRc3.AddNew()
                TDataRc3.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc3.Fields("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc3.Fields("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc3.Fields("Price").Value = DS.Tables(S).Rows(X).Item("Price").ToString
                TDataRc3.Fields("Type").Value = DS.Tables(S).Rows(X).Item("Type").ToString
                ' Commits the Items3 record.
                TDataRc3.Update()
            ' The largest TDataRc1 branch: parties in paired A/E columns (FNameA/FNameE and so
            ' on), totals, Stage1 to Stage5, Text01 to Text14, Txt01 to Txt19, Note1 to Note4, a
            ' Locked flag and two code/name triples. Every listed column must exist under the same
            ' name in both the DataTable and the recordset.
            Case "Ship_A"
                ' New TDataRc1 record for the row at index X.
                TDataRc1.AddNew()
                TDataRc1.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc1.Fields("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc1.Fields("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc1.Fields("Customer").Value = DS.Tables(S).Rows(X).Item("Customer").ToString
                TDataRc1.Fields("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc1.Fields("NumErs").Value = DS.Tables(S).Rows(X).Item("NumErs").ToString
                TDataRc1.Fields("FNameA").Value = DS.Tables(S).Rows(X).Item("FNameA").ToString
                TDataRc1.Fields("FAddrA").Value = DS.Tables(S).Rows(X).Item("FAddrA").ToString
                TDataRc1.Fields("TNameA").Value = DS.Tables(S).Rows(X).Item("TNameA").ToString
                TDataRc1.Fields("TAddrA").Value = DS.Tables(S).Rows(X).Item("TAddrA").ToString
                TDataRc1.Fields("FNameE").Value = DS.Tables(S).Rows(X).Item("FNameE").ToString
                TDataRc1.Fields("FAddrE").Value = DS.Tables(S).Rows(X).Item("FAddrE").ToString
                TDataRc1.Fields("TNameE").Value = DS.Tables(S).Rows(X).Item("TNameE").ToString
                TDataRc1.Fields("TAddrE").Value = DS.Tables(S).Rows(X).Item("TAddrE").ToString
                TDataRc1.Fields("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc1.Fields("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc1.Fields("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc1.Fields("NumTard").Value = DS.Tables(S).Rows(X).Item("NumTard").ToString
                TDataRc1.Fields("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc1.Fields("KgNet").Value = DS.Tables(S).Rows(X).Item("KgNet").ToString
                TDataRc1.Fields("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc1.Fields("Stage1").Value = DS.Tables(S).Rows(X).Item("Stage1").ToString
                TDataRc1.Fields("Stage2").Value = DS.Tables(S).Rows(X).Item("Stage2").ToString
                TDataRc1.Fields("Stage3").Value = DS.Tables(S).Rows(X).Item("Stage3").ToString
                TDataRc1.Fields("Stage4").Value = DS.Tables(S).Rows(X).Item("Stage4").ToString
                TDataRc1.Fields("Stage5").Value = DS.Tables(S).Rows(X).Item("Stage5").ToString
                TDataRc1.Fields("Text01").Value = DS.Tables(S).Rows(X).Item("Text01").ToString
                TDataRc1.Fields("Text02").Value = DS.Tables(S).Rows(X).Item("Text02").ToString
                TDataRc1.Fields("Text03").Value = DS.Tables(S).Rows(X).Item("Text03").ToString
                TDataRc1.Fields("Text04").Value = DS.Tables(S).Rows(X).Item("Text04").ToString
                TDataRc1.Fields("Text05").Value = DS.Tables(S).Rows(X).Item("Text05").ToString
                TDataRc1.Fields("Text06").Value = DS.Tables(S).Rows(X).Item("Text06").ToString
                TDataRc1.Fields("Text07").Value = DS.Tables(S).Rows(X).Item("Text07").ToString
                TDataRc1.Fields("Text08").Value = DS.Tables(S).Rows(X).Item("Text08").ToString
                TDataRc1.Fields("Text09").Value = DS.Tables(S).Rows(X).Item("Text09").ToString
                TDataRc1.Fields("Text10").Value = DS.Tables(S).Rows(X).Item("Text10").ToString
                TDataRc1.Fields("Text11").Value = DS.Tables(S).Rows(X).Item("Text11").ToString
                TDataRc1.Fields("Text12").Value = DS.Tables(S).Rows(X).Item("Text12").ToString
                TDataRc1.Fields("Text13").Value = DS.Tables(S).Rows(X).Item("Text13").ToString
                TDataRc1.Fields("Text14").Value = DS.Tables(S).Rows(X).Item("Text14").ToString
                TDataRc1.Fields("Txt01").Value = DS.Tables(S).Rows(X).Item("Txt01").ToString
                TDataRc1.Fields("Txt02").Value = DS.Tables(S).Rows(X).Item("Txt02").ToString
                TDataRc1.Fields("Txt03").Value = DS.Tables(S).Rows(X).Item("Txt03").ToString
                TDataRc1.Fields("Txt04").Value = DS.Tables(S).Rows(X).Item("Txt04").ToString
                TDataRc1.Fields("Txt05").Value = DS.Tables(S).Rows(X).Item("Txt05").ToString
                TDataRc1.Fields("Txt06").Value = DS.Tables(S).Rows(X).Item("Txt06").ToString
                TDataRc1.Fields("Txt07").Value = DS.Tables(S).Rows(X).Item("Txt07").ToString
                TDataRc1.Fields("Txt08").Value = DS.Tables(S).Rows(X).Item("Txt08").ToString
                TDataRc1.Fields("Txt09").Value = DS.Tables(S).Rows(X).Item("Txt09").ToString
                TDataRc1.Fields("Txt10").Value = DS.Tables(S).Rows(X).Item("Txt10").ToString
                TDataRc1.Fields("Txt11").Value = DS.Tables(S).Rows(X).Item("Txt11").ToString
                TDataRc1.Fields("Txt12").Value = DS.Tables(S).Rows(X).Item("Txt12").ToString
                TDataRc1.Fields("Txt13").Value = DS.Tables(S).Rows(X).Item("Txt13").ToString
                TDataRc1.Fields("Txt14").Value = DS.Tables(S).Rows(X).Item("Txt14").ToString
                TDataRc1.Fields("Txt15").Value = DS.Tables(S).Rows(X).Item("Txt15").ToString
                TDataRc1.Fields("Txt16").Value = DS.Tables(S).Rows(X).Item("Txt16").ToString
                TDataRc1.Fields("Txt17").Value = DS.Tables(S).Rows(X).Item("Txt17").ToString
                TDataRc1.Fields("Txt18").Value = DS.Tables(S).Rows(X).Item("Txt18").ToString
                TDataRc1.Fields("Txt19").Value = DS.Tables(S).Rows(X).Item("Txt19").ToString
                TDataRc1.Fields("Note1").Value = DS.Tables(S).Rows(X).Item("Note1").ToString
                TDataRc1.Fields("Note2").Value = DS.Tables(S).Rows(X).Item("Note2").ToString
                TDataRc1.Fields("Note3").Value = DS.Tables(S).Rows(X).Item("Note3").ToString
                TDataRc1.Fields("Note4").Value = DS.Tables(S).Rows(X).Item("Note4").ToString
                ' Locked is copied as text like the rest. A Boolean source becomes "True" or
                ' "False" through ToString, and the provider has to convert that back for a
                ' Boolean field.
                TDataRc1.Fields("Locked").Value = DS.Tables(S).Rows(X).Item("Locked").ToString
                ' The NumCode/Code/Name triples come in numbered sets: two here and three in
                ' "Ship_E".
                TDataRc1.Fields("NumCode1").Value = DS.Tables(S).Rows(X).Item("NumCode1").ToString
                TDataRc1.Fields("Code1").Value = DS.Tables(S).Rows(X).Item("Code1").ToString
                TDataRc1.Fields("Name1").Value = DS.Tables(S).Rows(X).Item("Name1").ToString
                TDataRc1.Fields("NumCode2").Value = DS.Tables(S).Rows(X).Item("NumCode2").ToString
                TDataRc1.Fields("Code2").Value = DS.Tables(S).Rows(X).Item("Code2").ToString
                TDataRc1.Fields("Name2").Value = DS.Tables(S).Rows(X).Item("Name2").ToString
                TDataRc1.Fields("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc1.Fields("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
                ' Commits the Ship_A record.
                TDataRc1.Update()
            ' Targets TDataRc2. Its column list matches "Ship_C" up to KgAll, then ends with
            ' Quality and SSize where "Ship_C" has Notes.
            Case "Ship_B"
                ' New TDataRc2 record for this row.
                TDataRc2.AddNew()
                TDataRc2.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc2.Fields("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc2.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc2.Fields("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc2.Fields("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc2.Fields("TypeA").Value = DS.Tables(S).Rows(X).Item("TypeA").ToString
                TDataRc2.Fields("TypeE").Value = DS.Tables(S).Rows(X).Item("TypeE").ToString
                TDataRc2.Fields("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                TDataRc2.Fields("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc2.Fields("SolOne").Value = DS.Tables(S).Rows(X).Item("SolOne").ToString
                TDataRc2.Fields("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc2.Fields("Lines").Value = DS.Tables(S).Rows(X).Item("Lines").ToString
                TDataRc2.Fields("Gomrok").Value = DS.Tables(S).Rows(X).Item("Gomrok").ToString
                TDataRc2.Fields("KgS").Value = DS.Tables(S).Rows(X).Item("KgS").ToString
                TDataRc2.Fields("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc2.Fields("Quality").Value = DS.Tables(S).Rows(X).Item("Quality").ToString
                TDataRc2.Fields("SSize").Value = DS.Tables(S).Rows(X).Item("SSize").ToString
                ' Commits the Ship_B record.
                TDataRc2.Update()
            ' Targets TDataRc3 with the same leading columns as "Ship_B", but it ends with Notes
            ' (plural), unlike the Note field used in most other branches.
            Case "Ship_C"
                ' New TDataRc3 record.
                TDataRc3.AddNew()
                TDataRc3.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc3.Fields("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc3.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc3.Fields("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc3.Fields("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc3.Fields("TypeA").Value = DS.Tables(S).Rows(X).Item("TypeA").ToString
                TDataRc3.Fields("TypeE").Value = DS.Tables(S).Rows(X).Item("TypeE").ToString
                TDataRc3.Fields("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                TDataRc3.Fields("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc3.Fields("SolOne").Value = DS.Tables(S).Rows(X).Item("SolOne").ToString
                TDataRc3.Fields("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc3.Fields("Lines").Value = DS.Tables(S).Rows(X).Item("Lines").ToString
                TDataRc3.Fields("Gomrok").Value = DS.Tables(S).Rows(X).Item("Gomrok").ToString
                TDataRc3.Fields("KgS").Value = DS.Tables(S).Rows(X).Item("KgS").ToString
                TDataRc3.Fields("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                ' The field name is "Notes" here, while other branches use "Note". Reusing the
                ' other spelling would make this assignment fail silently.
                TDataRc3.Fields("Notes").Value = DS.Tables(S).Rows(X).Item("Notes").ToString
                ' Commits the Ship_C record.
                TDataRc3.Update()
            ' Targets TDataRc4 with a reduced version of the Ship_B/Ship_C layout: only Number,
            ' NumP, Code, DescA, DescE, NumTrd, KgAll and Note.
            Case "Ship_D"
                ' New TDataRc4 record.
                TDataRc4.AddNew()
                TDataRc4.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc4.Fields("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc4.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc4.Fields("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc4.Fields("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc4.Fields("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                TDataRc4.Fields("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc4.Fields("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                ' Commits the Ship_D record.
                TDataRc4.Update()
            ' Targets TDataRc1 with three party groups prefixed F, T and O, each having Code,
            ' NameA, AddrA, NameE, AddrE and Phone. It also has two money triples, Sum01 to Sum10,
            ' Text01 to Text05, three code/name triples, a Locked flag and the user stamp.
            Case "Ship_E"
                ' New TDataRc1 record for the row at index X.
                TDataRc1.AddNew()
                TDataRc1.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc1.Fields("NumB").Value = DS.Tables(S).Rows(X).Item("NumB").ToString
                TDataRc1.Fields("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc1.Fields("NumInv").Value = DS.Tables(S).Rows(X).Item("NumInv").ToString
                TDataRc1.Fields("Num_G").Value = DS.Tables(S).Rows(X).Item("Num_G").ToString
                TDataRc1.Fields("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc1.Fields("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc1.Fields("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc1.Fields("NumErs").Value = DS.Tables(S).Rows(X).Item("NumErs").ToString
                TDataRc1.Fields("FCode").Value = DS.Tables(S).Rows(X).Item("FCode").ToString
                TDataRc1.Fields("FNameA").Value = DS.Tables(S).Rows(X).Item("FNameA").ToString
                TDataRc1.Fields("FAddrA").Value = DS.Tables(S).Rows(X).Item("FAddrA").ToString
                TDataRc1.Fields("FNameE").Value = DS.Tables(S).Rows(X).Item("FNameE").ToString
                TDataRc1.Fields("FAddrE").Value = DS.Tables(S).Rows(X).Item("FAddrE").ToString
                TDataRc1.Fields("FPhone").Value = DS.Tables(S).Rows(X).Item("FPhone").ToString
                TDataRc1.Fields("TCode").Value = DS.Tables(S).Rows(X).Item("TCode").ToString
                TDataRc1.Fields("TNameA").Value = DS.Tables(S).Rows(X).Item("TNameA").ToString
                TDataRc1.Fields("TAddrA").Value = DS.Tables(S).Rows(X).Item("TAddrA").ToString
                TDataRc1.Fields("TNameE").Value = DS.Tables(S).Rows(X).Item("TNameE").ToString
                TDataRc1.Fields("TAddrE").Value = DS.Tables(S).Rows(X).Item("TAddrE").ToString
                TDataRc1.Fields("TPhone").Value = DS.Tables(S).Rows(X).Item("TPhone").ToString
                TDataRc1.Fields("OCode").Value = DS.Tables(S).Rows(X).Item("OCode").ToString
                TDataRc1.Fields("ONameA").Value = DS.Tables(S).Rows(X).Item("ONameA").ToString
                TDataRc1.Fields("OAddrA").Value = DS.Tables(S).Rows(X).Item("OAddrA").ToString
                TDataRc1.Fields("ONameE").Value = DS.Tables(S).Rows(X).Item("ONameE").ToString
                TDataRc1.Fields("OAddrE").Value = DS.Tables(S).Rows(X).Item("OAddrE").ToString
                TDataRc1.Fields("OPhone").Value = DS.Tables(S).Rows(X).Item("OPhone").ToString
                ' Money, RMoney and SolM are copied as two numbered sets, Money1/RMoney1/SolM1 and
                ' Money2/RMoney2/SolM2. No values are computed between them; each is copied as-is.
                TDataRc1.Fields("Money1").Value = DS.Tables(S).Rows(X).Item("Money1").ToString
                TDataRc1.Fields("RMoney1").Value = DS.Tables(S).Rows(X).Item("RMoney1").ToString
                TDataRc1.Fields("SolM1").Value = DS.Tables(S).Rows(X).Item("SolM1").ToString
                TDataRc1.Fields("Money2").Value = DS.Tables(S).Rows(X).Item("Money2").ToString
                TDataRc1.Fields("RMoney2").Value = DS.Tables(S).Rows(X).Item("RMoney2").ToString
                TDataRc1.Fields("SolM2").Value = DS.Tables(S).Rows(X).Item("SolM2").ToString
                TDataRc1.Fields("NumTard").Value = DS.Tables(S).Rows(X).Item("NumTard").ToString
                TDataRc1.Fields("FromTard").Value = DS.Tables(S).Rows(X).Item("FromTard").ToString
                TDataRc1.Fields("ToTard").Value = DS.Tables(S).Rows(X).Item("ToTard").ToString
                TDataRc1.Fields("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc1.Fields("KgS").Value = DS.Tables(S).Rows(X).Item("KgS").ToString
                TDataRc1.Fields("KgO").Value = DS.Tables(S).Rows(X).Item("KgO").ToString
                TDataRc1.Fields("SolKg").Value = DS.Tables(S).Rows(X).Item("SolKg").ToString
                ' Sum01 to Sum10 are copied as text like every other column, with no totalling
                ' here.
                TDataRc1.Fields("Sum01").Value = DS.Tables(S).Rows(X).Item("Sum01").ToString
                TDataRc1.Fields("Sum02").Value = DS.Tables(S).Rows(X).Item("Sum02").ToString
                TDataRc1.Fields("Sum03").Value = DS.Tables(S).Rows(X).Item("Sum03").ToString
                TDataRc1.Fields("Sum04").Value = DS.Tables(S).Rows(X).Item("Sum04").ToString
                TDataRc1.Fields("Sum05").Value = DS.Tables(S).Rows(X).Item("Sum05").ToString
                TDataRc1.Fields("Sum06").Value = DS.Tables(S).Rows(X).Item("Sum06").ToString
                TDataRc1.Fields("Sum07").Value = DS.Tables(S).Rows(X).Item("Sum07").ToString
                TDataRc1.Fields("Sum08").Value = DS.Tables(S).Rows(X).Item("Sum08").ToString
                TDataRc1.Fields("Sum09").Value = DS.Tables(S).Rows(X).Item("Sum09").ToString
                TDataRc1.Fields("Sum10").Value = DS.Tables(S).Rows(X).Item("Sum10").ToString
                TDataRc1.Fields("Text01").Value = DS.Tables(S).Rows(X).Item("Text01").ToString
                TDataRc1.Fields("Text02").Value = DS.Tables(S).Rows(X).Item("Text02").ToString
                TDataRc1.Fields("Text03").Value = DS.Tables(S).Rows(X).Item("Text03").ToString
                TDataRc1.Fields("Text04").Value = DS.Tables(S).Rows(X).Item("Text04").ToString
                TDataRc1.Fields("Text05").Value = DS.Tables(S).Rows(X).Item("Text05").ToString
                TDataRc1.Fields("Goods").Value = DS.Tables(S).Rows(X).Item("Goods").ToString
                TDataRc1.Fields("NumCode1").Value = DS.Tables(S).Rows(X).Item("NumCode1").ToString
                TDataRc1.Fields("Code1").Value = DS.Tables(S).Rows(X).Item("Code1").ToString
                TDataRc1.Fields("Name1").Value = DS.Tables(S).Rows(X).Item("Name1").ToString
                TDataRc1.Fields("NumCode2").Value = DS.Tables(S).Rows(X).Item("NumCode2").ToString
                TDataRc1.Fields("Code2").Value = DS.Tables(S).Rows(X).Item("Code2").ToString
                TDataRc1.Fields("Name2").Value = DS.Tables(S).Rows(X).Item("Name2").ToString
                TDataRc1.Fields("NumCode3").Value = DS.Tables(S).Rows(X).Item("NumCode3").ToString
                TDataRc1.Fields("Code3").Value = DS.Tables(S).Rows(X).Item("Code3").ToString
                TDataRc1.Fields("Name3").Value = DS.Tables(S).Rows(X).Item("Name3").ToString
                TDataRc1.Fields("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc1.Fields("Locked").Value = DS.Tables(S).Rows(X).Item("Locked").ToString
                TDataRc1.Fields("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc1.Fields("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
                ' Commits the Ship_E record.
                TDataRc1.Update()
            ' Targets TDataRc2, sharing the DescA/DescE/TypeA/TypeE, Quality, SSize and
            ' SolOne/SolAll columns with "Ship_B". It adds range columns FrmTrd/ToTrd, spelled
            ' differently from FromTard/ToTard in "Ship_E", plus S1 to S3, PType, Num_G and Stock.
            Case "Ship_F"
                ' New TDataRc2 record.
                TDataRc2.AddNew()
                TDataRc2.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc2.Fields("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc2.Fields("NumInv").Value = DS.Tables(S).Rows(X).Item("NumInv").ToString
                TDataRc2.Fields("NumErs").Value = DS.Tables(S).Rows(X).Item("NumErs").ToString
                TDataRc2.Fields("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                ' Spelled "FrmTrd" and "ToTrd", which differs from the "FromTard" and "ToTard"
                ' columns in "Ship_E". Each name must match its own table exactly.
                TDataRc2.Fields("FrmTrd").Value = DS.Tables(S).Rows(X).Item("FrmTrd").ToString
                TDataRc2.Fields("ToTrd").Value = DS.Tables(S).Rows(X).Item("ToTrd").ToString
                TDataRc2.Fields("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc2.Fields("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc2.Fields("TypeA").Value = DS.Tables(S).Rows(X).Item("TypeA").ToString
                TDataRc2.Fields("TypeE").Value = DS.Tables(S).Rows(X).Item("TypeE").ToString
                TDataRc2.Fields("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc2.Fields("KgOne").Value = DS.Tables(S).Rows(X).Item("KgOne").ToString
                TDataRc2.Fields("S1").Value = DS.Tables(S).Rows(X).Item("S1").ToString
                TDataRc2.Fields("S2").Value = DS.Tables(S).Rows(X).Item("S2").ToString
                TDataRc2.Fields("S3").Value = DS.Tables(S).Rows(X).Item("S3").ToString
                TDataRc2.Fields("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc2.Fields("First").Value = DS.Tables(S).Rows(X).Item("First").ToString
                TDataRc2.Fields("SNum").Value = DS.Tables(S).Rows(X).Item("SNum").ToString
                TDataRc2.Fields("SKgOne").Value = DS.Tables(S).Rows(X).Item("SKgOne").ToString
                TDataRc2.Fields("Quality").Value = DS.Tables(S).Rows(X).Item("Quality").ToString
                TDataRc2.Fields("SSize").Value = DS.Tables(S).Rows(X).Item("SSize").ToString
                TDataRc2.Fields("SolOne").Value = DS.Tables(S).Rows(X).Item("SolOne").ToString
                TDataRc2.Fields("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc2.Fields("PType").Value = DS.Tables(S).Rows(X).Item("PType").ToString
                TDataRc2.Fields("Num_G").Value = DS.Tables(S).Rows(X).Item("Num_G").ToString
                TDataRc2.Fields("Stock").Value = DS.Tables(S).Rows(X).Item("Stock").ToString
                ' Commits the Ship_F record.
                TDataRc2.Update()
            ' Targets TDataRc1 with a single name/address/phone set and an S-prefixed second name
            ' and address. It then copies Sum01 to Sum10, tard and weight columns, Goods, Note and
            ' the user stamp.
            Case "Ship_G"
                ' New TDataRc1 record for the row at index X of DS.Tables("Ship_G").
                TDataRc1.AddNew()
                TDataRc1.Fields("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc1.Fields("NumB").Value = DS.Tables(S).Rows(X).Item("NumB").ToString
                TDataRc1.Fields("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc1.Fields("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc1.Fields("Name").Value = DS.Tables(S).Rows(X).Item("Name").ToString
                TDataRc1.Fields("Addr").Value = DS.Tables(S).Rows(X).Item("Addr").ToString
                TDataRc1.Fields("Phone").Value = DS.Tables(S).Rows(X).Item("Phone").ToString
                TDataRc1.Fields("SName").Value = DS.Tables(S).Rows(X).Item("SName").ToString
                TDataRc1.Fields("SAddr").Value = DS.Tables(S).Rows(X).Item("SAddr").ToString

                ' The same ten Sum columns as "Ship_E", copied as text.
                TDataRc1.Fields("Sum01").Value = DS.Tables(S).Rows(X).Item("Sum01").ToString
                TDataRc1.Fields("Sum02").Value = DS.Tables(S).Rows(X).Item("Sum02").ToString
                TDataRc1.Fields("Sum03").Value = DS.Tables(S).Rows(X).Item("Sum03").ToString
                TDataRc1.Fields("Sum04").Value = DS.Tables(S).Rows(X).Item("Sum04").ToString
                TDataRc1.Fields("Sum05").Value = DS.Tables(S).Rows(X).Item("Sum05").ToString
                TDataRc1.Fields("Sum06").Value = DS.Tables(S).Rows(X).Item("Sum06").ToString
                TDataRc1.Fields("Sum07").Value = DS.Tables(S).Rows(X).Item("Sum07").ToString
                TDataRc1.Fields("Sum08").Value = DS.Tables(S).Rows(X).Item("Sum08").ToString
                TDataRc1.Fields("Sum09").Value = DS.Tables(S).Rows(X).Item("Sum09").ToString
                TDataRc1.Fields("Sum10").Value = DS.Tables(S).Rows(X).Item("Sum10").ToString
                TDataRc1.Fields("NumTard").Value = DS.Tables(S).Rows(X).Item("NumTard").ToString
                TDataRc1.Fields("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc1.Fields("Goods").Value = DS.Tables(S).Rows(X).Item("Goods").ToString
                ' STard appears only in this branch.
                TDataRc1.Fields("STard").Value = DS.Tables(S).Rows(X).Item("STard").ToString
                TDataRc1.Fields("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString

                ' UserName and LastDate are carried over from the source row, as in the other
                ' branches that copy them.
                TDataRc1.Fields("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc1.Fields("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
                ' Commits the Ship_G record. This is the last branch, so any S not listed above
                ' falls through the Select with nothing added.
                TDataRc1.Update()
        End Select
    End Sub

End Class
