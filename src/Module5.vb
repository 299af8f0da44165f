' Copies the program's tables into a standalone Access file, and makes and restores whole-database
' backups, on SQL Server or on an Access file depending on DatabaseType. BackUp_Database creates
' the target by compacting the Backup.dat template into the user's chosen path. It then copies 23
' tables one at a time: it fills the shared DataSet DS from the source, and Add_To_Temp appends
' each row through the shared ADODB recordset TDataRc, opened on the same table in the new file.
' Database_BackUp and Database_Restore handle the whole database in one step, with SMO
' backup/restore on SQL Server or JRO compaction on Access, and return True only after catching
' and showing an exception. Backup_Dealy builds a once-per-day file name in the BackUp folder and
' calls Database_BackUp when that file is missing.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.IO
''' <summary>
''' Module-level Dim members are private to the module, so DS, the two adapters and TDataRc can be
''' reached only from these procedures, and they keep their state between calls for the whole
''' program run.
''' </summary>
Module Module5
    ''' <summary>
    ''' During BackUp_Database, DS holds one table's rows at a time. Each table is filled under its
    ''' own name, read by Add_To_Temp through DS.Tables(S), then emptied with DS.Clear. Clear
    ''' removes rows but keeps the DataTable objects, so after a run DS still holds empty tables
    ''' named ACC_A through Ship_G. A later run fills those same tables starting from zero rows.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Adapt is replaced by a new SqlDataAdapter for every table when DatabaseType is True; the
    ''' instance created here is only the starting value and is never used to fill.
    ''' </summary>
    Dim Adapt As New SqlDataAdapter
    ''' <summary>
    ''' AAdapt plays the same part as Adapt on the Access path, rebuilt for each table with
    ''' AccessConnection when DatabaseType is False.
    ''' </summary>
    Dim AAdapt As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' TDataRc is the ADODB recordset on the target file that Add_To_Temp appends to.
    ''' BackUp_Database hands it to Open_Rec for each table and closes it after that table's last
    ''' row, so Add_To_Temp writes into whichever target query was opened last. Field names that the
    ''' open table lacks raise errors that Add_To_Temp skips.
    ''' </summary>
    Dim TDataRc As New ADODB.Recordset
    ''' <summary>
    ''' Appends row X of DS.Tables(S) to TDataRc as one new record. The Select Case on S picks a
    ''' fixed list of column names for that table, and each column is copied by name: the source
    ''' item is turned into a String with ToString and assigned to the target field of the same
    ''' name, leaving ADO to convert the text to the field's type. Only the columns listed in a case
    ''' are copied. DS must hold a table named S, and TDataRc must be open on the matching target
    ''' table and accept AddNew.
    ''' </summary>
    Private Sub Add_To_Temp(ByVal X As Integer, ByVal S As String)
        ' Each failing statement below is skipped and the next one runs. A column missing from the
        ' source or target, or a text the target field will not take, leaves only that field
        ' unset; an X past the last row leaves every field unset. Update still runs. None of these
        ' errors reaches BackUp_Database's BackUpError handler, because this procedure handles its
        ' own errors.
        On Error Resume Next

        ' AddNew starts a pending record in TDataRc. Every assignment below fills that record, and
        ' nothing is stored until Update at the end of the procedure.
        TDataRc.AddNew()
        ' The table name S picks the column list. A name with no matching Case skips every
        ' assignment, so AddNew is followed straight by Update with no field set.
        Select Case S
            ' ACC_A: 39 columns, from Number through LastDate, each copied once in the order
            ' listed.
            Case "ACC_A"
                ' For a DBNull source value ToString returns an empty string, so null columns
                ' arrive as empty text. Where the target field refuses an empty string, the error
                ' is skipped and the field keeps what AddNew gave it. This holds for every
                ' assignment in the procedure.
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("Name").Value = DS.Tables(S).Rows(X).Item("Name").ToString
                TDataRc.Fields.Item("CodeR").Value = DS.Tables(S).Rows(X).Item("CodeR").ToString
                TDataRc.Fields.Item("NameR").Value = DS.Tables(S).Rows(X).Item("NameR").ToString
                TDataRc.Fields.Item("Mos").Value = DS.Tables(S).Rows(X).Item("Mos").ToString
                TDataRc.Fields.Item("NoName").Value = DS.Tables(S).Rows(X).Item("NoName").ToString
                TDataRc.Fields.Item("SNoName").Value = DS.Tables(S).Rows(X).Item("SNoName").ToString
                TDataRc.Fields.Item("NameKh").Value = DS.Tables(S).Rows(X).Item("NameKh").ToString
                TDataRc.Fields.Item("Maden").Value = DS.Tables(S).Rows(X).Item("Maden").ToString
                TDataRc.Fields.Item("Daen").Value = DS.Tables(S).Rows(X).Item("Daen").ToString
                TDataRc.Fields.Item("Sol").Value = DS.Tables(S).Rows(X).Item("Sol").ToString
                TDataRc.Fields.Item("Bak").Value = DS.Tables(S).Rows(X).Item("Bak").ToString
                TDataRc.Fields.Item("Rased").Value = DS.Tables(S).Rows(X).Item("Rased").ToString
                TDataRc.Fields.Item("SRased").Value = DS.Tables(S).Rows(X).Item("SRased").ToString
                TDataRc.Fields.Item("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields.Item("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc.Fields.Item("Kind").Value = DS.Tables(S).Rows(X).Item("Kind").ToString
                TDataRc.Fields.Item("KindR").Value = DS.Tables(S).Rows(X).Item("KindR").ToString
                ' Date goes across as text in the current culture's format. If the target field is
                ' a date, ADO has to convert that text back, and a form it cannot convert leaves
                ' the field unset under Resume Next.
                TDataRc.Fields.Item("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("Nationality").Value = DS.Tables(S).Rows(X).Item("Nationality").ToString
                TDataRc.Fields.Item("Phone1").Value = DS.Tables(S).Rows(X).Item("Phone1").ToString
                TDataRc.Fields.Item("Phone2").Value = DS.Tables(S).Rows(X).Item("Phone2").ToString
                TDataRc.Fields.Item("Phone3").Value = DS.Tables(S).Rows(X).Item("Phone3").ToString
                TDataRc.Fields.Item("Fax").Value = DS.Tables(S).Rows(X).Item("Fax").ToString
                TDataRc.Fields.Item("Identity").Value = DS.Tables(S).Rows(X).Item("Identity").ToString
                TDataRc.Fields.Item("EMail").Value = DS.Tables(S).Rows(X).Item("EMail").ToString
                TDataRc.Fields.Item("Web").Value = DS.Tables(S).Rows(X).Item("Web").ToString
                TDataRc.Fields.Item("Addr1").Value = DS.Tables(S).Rows(X).Item("Addr1").ToString
                TDataRc.Fields.Item("Addr2").Value = DS.Tables(S).Rows(X).Item("Addr2").ToString
                TDataRc.Fields.Item("Addr3").Value = DS.Tables(S).Rows(X).Item("Addr3").ToString
                TDataRc.Fields.Item("Addr4").Value = DS.Tables(S).Rows(X).Item("Addr4").ToString
                TDataRc.Fields.Item("Addr5").Value = DS.Tables(S).Rows(X).Item("Addr5").ToString
                TDataRc.Fields.Item("Addr6").Value = DS.Tables(S).Rows(X).Item("Addr6").ToString
                TDataRc.Fields.Item("SP").Value = DS.Tables(S).Rows(X).Item("SP").ToString
                TDataRc.Fields.Item("Select").Value = DS.Tables(S).Rows(X).Item("Select").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' ACC_B: 18 columns. Unlike ACC_A it has NameA and NameE instead of Name, and AddrA
            ' and AddrE instead of the numbered Addr1 to Addr6.
            Case "ACC_B"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("NameA").Value = DS.Tables(S).Rows(X).Item("NameA").ToString
                TDataRc.Fields.Item("NameE").Value = DS.Tables(S).Rows(X).Item("NameE").ToString
                TDataRc.Fields.Item("CodeR").Value = DS.Tables(S).Rows(X).Item("CodeR").ToString
                TDataRc.Fields.Item("NameR").Value = DS.Tables(S).Rows(X).Item("NameR").ToString
                TDataRc.Fields.Item("NoName").Value = DS.Tables(S).Rows(X).Item("NoName").ToString
                TDataRc.Fields.Item("SNoName").Value = DS.Tables(S).Rows(X).Item("SNoName").ToString
                TDataRc.Fields.Item("Mos").Value = DS.Tables(S).Rows(X).Item("Mos").ToString
                TDataRc.Fields.Item("AddrA").Value = DS.Tables(S).Rows(X).Item("AddrA").ToString
                TDataRc.Fields.Item("AddrE").Value = DS.Tables(S).Rows(X).Item("AddrE").ToString
                TDataRc.Fields.Item("Phone1").Value = DS.Tables(S).Rows(X).Item("Phone1").ToString
                TDataRc.Fields.Item("Phone2").Value = DS.Tables(S).Rows(X).Item("Phone2").ToString
                TDataRc.Fields.Item("Phone3").Value = DS.Tables(S).Rows(X).Item("Phone3").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("FileName").Value = DS.Tables(S).Rows(X).Item("FileName").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' ACC_D: 24 columns, among them the reference numbers NumB, NumRec and NumInv and the
            ' Audit, Send and SSend columns.
            Case "ACC_D"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc.Fields.Item("NumB").Value = DS.Tables(S).Rows(X).Item("NumB").ToString
                TDataRc.Fields.Item("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc.Fields.Item("NumInv").Value = DS.Tables(S).Rows(X).Item("NumInv").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("NoInv").Value = DS.Tables(S).Rows(X).Item("NoInv").ToString
                TDataRc.Fields.Item("Maden").Value = DS.Tables(S).Rows(X).Item("Maden").ToString
                TDataRc.Fields.Item("Daen").Value = DS.Tables(S).Rows(X).Item("Daen").ToString
                TDataRc.Fields.Item("Betwen").Value = DS.Tables(S).Rows(X).Item("Betwen").ToString
                TDataRc.Fields.Item("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields.Item("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc.Fields.Item("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc.Fields.Item("NumCodeD").Value = DS.Tables(S).Rows(X).Item("NumCodeD").ToString
                TDataRc.Fields.Item("CodeD").Value = DS.Tables(S).Rows(X).Item("CodeD").ToString
                TDataRc.Fields.Item("NameD").Value = DS.Tables(S).Rows(X).Item("NameD").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("Abeer").Value = DS.Tables(S).Rows(X).Item("Abeer").ToString
                TDataRc.Fields.Item("SP").Value = DS.Tables(S).Rows(X).Item("SP").ToString
                TDataRc.Fields.Item("Audit").Value = DS.Tables(S).Rows(X).Item("Audit").ToString
                TDataRc.Fields.Item("Send").Value = DS.Tables(S).Rows(X).Item("Send").ToString
                TDataRc.Fields.Item("SSend").Value = DS.Tables(S).Rows(X).Item("SSend").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' ACC_E: 13 columns. It is one of the cases that copy neither UserName nor LastDate,
            ' so those target columns, if present, stay as AddNew left them.
            Case "ACC_E"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc.Fields.Item("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields.Item("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc.Fields.Item("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc.Fields.Item("NumCode").Value = DS.Tables(S).Rows(X).Item("NumCode").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("Name").Value = DS.Tables(S).Rows(X).Item("Name").ToString
                TDataRc.Fields.Item("Maden").Value = DS.Tables(S).Rows(X).Item("Maden").ToString
                TDataRc.Fields.Item("Daen").Value = DS.Tables(S).Rows(X).Item("Daen").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("Abeer").Value = DS.Tables(S).Rows(X).Item("Abeer").ToString
                TDataRc.Fields.Item("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
            ' ACC_W: 13 columns, including the five Stage columns that Ship_A also carries.
            Case "ACC_W"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc.Fields.Item("RCity").Value = DS.Tables(S).Rows(X).Item("RCity").ToString
                TDataRc.Fields.Item("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields.Item("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc.Fields.Item("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc.Fields.Item("Stage1").Value = DS.Tables(S).Rows(X).Item("Stage1").ToString
                TDataRc.Fields.Item("Stage2").Value = DS.Tables(S).Rows(X).Item("Stage2").ToString
                TDataRc.Fields.Item("Stage3").Value = DS.Tables(S).Rows(X).Item("Stage3").ToString
                TDataRc.Fields.Item("Stage4").Value = DS.Tables(S).Rows(X).Item("Stage4").ToString
                TDataRc.Fields.Item("Stage5").Value = DS.Tables(S).Rows(X).Item("Stage5").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' ACC_X: four columns, namely Number, Note and the UserName and LastDate pair.
            Case "ACC_X"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' ACC_Y: 9 columns, made up of three money columns (Money, RMoney, PMoney), three Sol
            ' columns (SolM, SolN, SolO), Number, UserName and LastDate.
            Case "ACC_Y"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields.Item("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc.Fields.Item("PMoney").Value = DS.Tables(S).Rows(X).Item("PMoney").ToString
                TDataRc.Fields.Item("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc.Fields.Item("SolN").Value = DS.Tables(S).Rows(X).Item("SolN").ToString
                TDataRc.Fields.Item("SolO").Value = DS.Tables(S).Rows(X).Item("SolO").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' ACC_Z: the same four-column shape as ACC_X, with Ras in place of Note.
            Case "ACC_Z"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Ras").Value = DS.Tables(S).Rows(X).Item("Ras").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' Constants: 70 columns in all, namely Number, the 40 Check columns from the loop and
            ' 29 named columns. It copies UserName but not LastDate.
            Case "Constants"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                ' The loop bounds give exactly Check0 to Check39. Any Check column outside that
                ' range is not copied, and one missing from either table is skipped under Resume
                ' Next.
                For I As Integer = 0 To 39
                    ' The name is built by plain concatenation with no padding, so I = 7 reads and
                    ' writes the column Check7, and I = 12 the column Check12.
                    TDataRc.Fields.Item("Check" & I).Value = DS.Tables(S).Rows(X).Item("Check" & I).ToString
                Next
                TDataRc.Fields.Item("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields.Item("Money1").Value = DS.Tables(S).Rows(X).Item("Money1").ToString
                TDataRc.Fields.Item("RMoney1").Value = DS.Tables(S).Rows(X).Item("RMoney1").ToString
                TDataRc.Fields.Item("SolM1").Value = DS.Tables(S).Rows(X).Item("SolM1").ToString
                TDataRc.Fields.Item("Money2").Value = DS.Tables(S).Rows(X).Item("Money2").ToString
                TDataRc.Fields.Item("RMoney2").Value = DS.Tables(S).Rows(X).Item("RMoney2").ToString
                TDataRc.Fields.Item("SolM2").Value = DS.Tables(S).Rows(X).Item("SolM2").ToString
                TDataRc.Fields.Item("Money3").Value = DS.Tables(S).Rows(X).Item("Money3").ToString
                TDataRc.Fields.Item("RMoney3").Value = DS.Tables(S).Rows(X).Item("RMoney3").ToString
                TDataRc.Fields.Item("SolM3").Value = DS.Tables(S).Rows(X).Item("SolM3").ToString
                TDataRc.Fields.Item("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc.Fields.Item("Code1").Value = DS.Tables(S).Rows(X).Item("Code1").ToString
                TDataRc.Fields.Item("Name1").Value = DS.Tables(S).Rows(X).Item("Name1").ToString
                TDataRc.Fields.Item("Code2").Value = DS.Tables(S).Rows(X).Item("Code2").ToString
                TDataRc.Fields.Item("Name2").Value = DS.Tables(S).Rows(X).Item("Name2").ToString
                TDataRc.Fields.Item("Code3").Value = DS.Tables(S).Rows(X).Item("Code3").ToString
                TDataRc.Fields.Item("Name3").Value = DS.Tables(S).Rows(X).Item("Name3").ToString
                TDataRc.Fields.Item("Code4").Value = DS.Tables(S).Rows(X).Item("Code4").ToString
                TDataRc.Fields.Item("Name4").Value = DS.Tables(S).Rows(X).Item("Name4").ToString
                TDataRc.Fields.Item("NumCode1").Value = DS.Tables(S).Rows(X).Item("NumCode1").ToString
                TDataRc.Fields.Item("NumCode2").Value = DS.Tables(S).Rows(X).Item("NumCode2").ToString
                TDataRc.Fields.Item("NumCode3").Value = DS.Tables(S).Rows(X).Item("NumCode3").ToString
                TDataRc.Fields.Item("NumCode4").Value = DS.Tables(S).Rows(X).Item("NumCode4").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("Title1").Value = DS.Tables(S).Rows(X).Item("Title1").ToString
                TDataRc.Fields.Item("Title2").Value = DS.Tables(S).Rows(X).Item("Title2").ToString
                TDataRc.Fields.Item("Title3").Value = DS.Tables(S).Rows(X).Item("Title3").ToString
                TDataRc.Fields.Item("Digits").Value = DS.Tables(S).Rows(X).Item("Digits").ToString
                TDataRc.Fields.Item("DataBase").Value = DS.Tables(S).Rows(X).Item("DataBase").ToString
            ' Items1, Items2 and Items3 copy 5, 7 and 5 columns, and none of them copies UserName
            ' or LastDate.
            Case "Items1"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("Desc").Value = DS.Tables(S).Rows(X).Item("Desc").ToString
                TDataRc.Fields.Item("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc.Fields.Item("Price").Value = DS.Tables(S).Rows(X).Item("Price").ToString
            ' Items2 adds Num and Type to the Items1 shape and names its description columns Item
            ' and ItemE instead of Desc and DescE.
            Case "Items2"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("Item").Value = DS.Tables(S).Rows(X).Item("Item").ToString
                TDataRc.Fields.Item("ItemE").Value = DS.Tables(S).Rows(X).Item("ItemE").ToString
                TDataRc.Fields.Item("Price").Value = DS.Tables(S).Rows(X).Item("Price").ToString
                TDataRc.Fields.Item("Type").Value = DS.Tables(S).Rows(X).Item("Type").ToString
            ' Items3 has no Code or description column. It carries Number and Num, then City,
            ' Price and Type.
            Case "Items3"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc.Fields.Item("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc.Fields.Item("Price").Value = DS.Tables(S).Rows(X).Item("Price").ToString
                TDataRc.Fields.Item("Type").Value = DS.Tables(S).Rows(X).Item("Type").ToString
            ' List is the only case without a Number column; its 9 columns start with Table_Number
            ' and Serial_Number.
            Case "List"
                TDataRc.Fields.Item("Table_Number").Value = DS.Tables(S).Rows(X).Item("Table_Number").ToString
                TDataRc.Fields.Item("Serial_Number").Value = DS.Tables(S).Rows(X).Item("Serial_Number").ToString
                TDataRc.Fields.Item("Field_Name").Value = DS.Tables(S).Rows(X).Item("Field_Name").ToString
                TDataRc.Fields.Item("Field_Caption1").Value = DS.Tables(S).Rows(X).Item("Field_Caption1").ToString
                TDataRc.Fields.Item("Field_Caption2").Value = DS.Tables(S).Rows(X).Item("Field_Caption2").ToString
                TDataRc.Fields.Item("Field_Width").Value = DS.Tables(S).Rows(X).Item("Field_Width").ToString
                TDataRc.Fields.Item("Def_Field_Caption2").Value = DS.Tables(S).Rows(X).Item("Def_Field_Caption2").ToString
                TDataRc.Fields.Item("Def_Field_Width").Value = DS.Tables(S).Rows(X).Item("Def_Field_Width").ToString
                TDataRc.Fields.Item("Field_Type").Value = DS.Tables(S).Rows(X).Item("Field_Type").ToString
            ' Panel: 6 columns, with no UserName or LastDate.
            Case "Panel"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Desc").Value = DS.Tables(S).Rows(X).Item("Desc").ToString
                TDataRc.Fields.Item("Type").Value = DS.Tables(S).Rows(X).Item("Type").ToString
                TDataRc.Fields.Item("Alert").Value = DS.Tables(S).Rows(X).Item("Alert").ToString
                TDataRc.Fields.Item("SAlert").Value = DS.Tables(S).Rows(X).Item("SAlert").ToString
                TDataRc.Fields.Item("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
            ' Phones: 29 columns, using the same Phone1 to Phone3, Fax, EMail, Web and Addr1 to
            ' Addr6 names as ACC_A.
            Case "Phones"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("FirstName").Value = DS.Tables(S).Rows(X).Item("FirstName").ToString
                TDataRc.Fields.Item("LastName").Value = DS.Tables(S).Rows(X).Item("LastName").ToString
                TDataRc.Fields.Item("Father").Value = DS.Tables(S).Rows(X).Item("Father").ToString
                TDataRc.Fields.Item("Mother").Value = DS.Tables(S).Rows(X).Item("Mother").ToString
                ' The column name Palce is used exactly as spelled here. It must match both the
                ' source and the target column name, or the value is skipped.
                TDataRc.Fields.Item("Palce").Value = DS.Tables(S).Rows(X).Item("Palce").ToString
                TDataRc.Fields.Item("Birthday").Value = DS.Tables(S).Rows(X).Item("Birthday").ToString
                TDataRc.Fields.Item("DateBegin").Value = DS.Tables(S).Rows(X).Item("DateBegin").ToString
                TDataRc.Fields.Item("DateEnd").Value = DS.Tables(S).Rows(X).Item("DateEnd").ToString
                TDataRc.Fields.Item("Nationality").Value = DS.Tables(S).Rows(X).Item("Nationality").ToString
                TDataRc.Fields.Item("Phone1").Value = DS.Tables(S).Rows(X).Item("Phone1").ToString
                TDataRc.Fields.Item("Phone2").Value = DS.Tables(S).Rows(X).Item("Phone2").ToString
                TDataRc.Fields.Item("Phone3").Value = DS.Tables(S).Rows(X).Item("Phone3").ToString
                TDataRc.Fields.Item("Fax").Value = DS.Tables(S).Rows(X).Item("Fax").ToString
                TDataRc.Fields.Item("EMail").Value = DS.Tables(S).Rows(X).Item("EMail").ToString
                TDataRc.Fields.Item("Web").Value = DS.Tables(S).Rows(X).Item("Web").ToString
                TDataRc.Fields.Item("Addr1").Value = DS.Tables(S).Rows(X).Item("Addr1").ToString
                TDataRc.Fields.Item("Addr2").Value = DS.Tables(S).Rows(X).Item("Addr2").ToString
                TDataRc.Fields.Item("Addr3").Value = DS.Tables(S).Rows(X).Item("Addr3").ToString
                TDataRc.Fields.Item("Addr4").Value = DS.Tables(S).Rows(X).Item("Addr4").ToString
                TDataRc.Fields.Item("Addr5").Value = DS.Tables(S).Rows(X).Item("Addr5").ToString
                TDataRc.Fields.Item("Addr6").Value = DS.Tables(S).Rows(X).Item("Addr6").ToString
                TDataRc.Fields.Item("Job").Value = DS.Tables(S).Rows(X).Item("Job").ToString
                TDataRc.Fields.Item("Mark").Value = DS.Tables(S).Rows(X).Item("Mark").ToString
                TDataRc.Fields.Item("ByName").Value = DS.Tables(S).Rows(X).Item("ByName").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' Ship_A has 72 columns, the most of any case except Users. Text01 to Text14 and Txt01
            ' to Txt19 are written out one by one rather than looped.
            Case "Ship_A"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc.Fields.Item("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc.Fields.Item("Customer").Value = DS.Tables(S).Rows(X).Item("Customer").ToString
                TDataRc.Fields.Item("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc.Fields.Item("NumErs").Value = DS.Tables(S).Rows(X).Item("NumErs").ToString
                TDataRc.Fields.Item("FNameA").Value = DS.Tables(S).Rows(X).Item("FNameA").ToString
                TDataRc.Fields.Item("FAddrA").Value = DS.Tables(S).Rows(X).Item("FAddrA").ToString
                TDataRc.Fields.Item("TNameA").Value = DS.Tables(S).Rows(X).Item("TNameA").ToString
                TDataRc.Fields.Item("TAddrA").Value = DS.Tables(S).Rows(X).Item("TAddrA").ToString
                TDataRc.Fields.Item("FNameE").Value = DS.Tables(S).Rows(X).Item("FNameE").ToString
                TDataRc.Fields.Item("FAddrE").Value = DS.Tables(S).Rows(X).Item("FAddrE").ToString
                TDataRc.Fields.Item("TNameE").Value = DS.Tables(S).Rows(X).Item("TNameE").ToString
                TDataRc.Fields.Item("TAddrE").Value = DS.Tables(S).Rows(X).Item("TAddrE").ToString
                TDataRc.Fields.Item("Money").Value = DS.Tables(S).Rows(X).Item("Money").ToString
                TDataRc.Fields.Item("RMoney").Value = DS.Tables(S).Rows(X).Item("RMoney").ToString
                TDataRc.Fields.Item("SolM").Value = DS.Tables(S).Rows(X).Item("SolM").ToString
                TDataRc.Fields.Item("NumTard").Value = DS.Tables(S).Rows(X).Item("NumTard").ToString
                TDataRc.Fields.Item("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc.Fields.Item("KgNet").Value = DS.Tables(S).Rows(X).Item("KgNet").ToString
                TDataRc.Fields.Item("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc.Fields.Item("Stage1").Value = DS.Tables(S).Rows(X).Item("Stage1").ToString
                TDataRc.Fields.Item("Stage2").Value = DS.Tables(S).Rows(X).Item("Stage2").ToString
                TDataRc.Fields.Item("Stage3").Value = DS.Tables(S).Rows(X).Item("Stage3").ToString
                TDataRc.Fields.Item("Stage4").Value = DS.Tables(S).Rows(X).Item("Stage4").ToString
                TDataRc.Fields.Item("Stage5").Value = DS.Tables(S).Rows(X).Item("Stage5").ToString
                ' The Text and Txt names carry two-digit numbers (Text01, not Text1), so they do
                ' not follow the unpadded naming that the Check loop in Constants produces.
                TDataRc.Fields.Item("Text01").Value = DS.Tables(S).Rows(X).Item("Text01").ToString
                TDataRc.Fields.Item("Text02").Value = DS.Tables(S).Rows(X).Item("Text02").ToString
                TDataRc.Fields.Item("Text03").Value = DS.Tables(S).Rows(X).Item("Text03").ToString
                TDataRc.Fields.Item("Text04").Value = DS.Tables(S).Rows(X).Item("Text04").ToString
                TDataRc.Fields.Item("Text05").Value = DS.Tables(S).Rows(X).Item("Text05").ToString
                TDataRc.Fields.Item("Text06").Value = DS.Tables(S).Rows(X).Item("Text06").ToString
                TDataRc.Fields.Item("Text07").Value = DS.Tables(S).Rows(X).Item("Text07").ToString
                TDataRc.Fields.Item("Text08").Value = DS.Tables(S).Rows(X).Item("Text08").ToString
                TDataRc.Fields.Item("Text09").Value = DS.Tables(S).Rows(X).Item("Text09").ToString
                TDataRc.Fields.Item("Text10").Value = DS.Tables(S).Rows(X).Item("Text10").ToString
                TDataRc.Fields.Item("Text11").Value = DS.Tables(S).Rows(X).Item("Text11").ToString
                TDataRc.Fields.Item("Text12").Value = DS.Tables(S).Rows(X).Item("Text12").ToString
                TDataRc.Fields.Item("Text13").Value = DS.Tables(S).Rows(X).Item("Text13").ToString
                TDataRc.Fields.Item("Text14").Value = DS.Tables(S).Rows(X).Item("Text14").ToString
                TDataRc.Fields.Item("Txt01").Value = DS.Tables(S).Rows(X).Item("Txt01").ToString
                TDataRc.Fields.Item("Txt02").Value = DS.Tables(S).Rows(X).Item("Txt02").ToString
                TDataRc.Fields.Item("Txt03").Value = DS.Tables(S).Rows(X).Item("Txt03").ToString
                TDataRc.Fields.Item("Txt04").Value = DS.Tables(S).Rows(X).Item("Txt04").ToString
                TDataRc.Fields.Item("Txt05").Value = DS.Tables(S).Rows(X).Item("Txt05").ToString
                TDataRc.Fields.Item("Txt06").Value = DS.Tables(S).Rows(X).Item("Txt06").ToString
                TDataRc.Fields.Item("Txt07").Value = DS.Tables(S).Rows(X).Item("Txt07").ToString
                TDataRc.Fields.Item("Txt08").Value = DS.Tables(S).Rows(X).Item("Txt08").ToString
                TDataRc.Fields.Item("Txt09").Value = DS.Tables(S).Rows(X).Item("Txt09").ToString
                TDataRc.Fields.Item("Txt10").Value = DS.Tables(S).Rows(X).Item("Txt10").ToString
                TDataRc.Fields.Item("Txt11").Value = DS.Tables(S).Rows(X).Item("Txt11").ToString
                TDataRc.Fields.Item("Txt12").Value = DS.Tables(S).Rows(X).Item("Txt12").ToString
                TDataRc.Fields.Item("Txt13").Value = DS.Tables(S).Rows(X).Item("Txt13").ToString
                TDataRc.Fields.Item("Txt14").Value = DS.Tables(S).Rows(X).Item("Txt14").ToString
                TDataRc.Fields.Item("Txt15").Value = DS.Tables(S).Rows(X).Item("Txt15").ToString
                TDataRc.Fields.Item("Txt16").Value = DS.Tables(S).Rows(X).Item("Txt16").ToString
                TDataRc.Fields.Item("Txt17").Value = DS.Tables(S).Rows(X).Item("Txt17").ToString
                TDataRc.Fields.Item("Txt18").Value = DS.Tables(S).Rows(X).Item("Txt18").ToString
                TDataRc.Fields.Item("Txt19").Value = DS.Tables(S).Rows(X).Item("Txt19").ToString
                TDataRc.Fields.Item("Note1").Value = DS.Tables(S).Rows(X).Item("Note1").ToString
                TDataRc.Fields.Item("Note2").Value = DS.Tables(S).Rows(X).Item("Note2").ToString
                TDataRc.Fields.Item("Note3").Value = DS.Tables(S).Rows(X).Item("Note3").ToString
                TDataRc.Fields.Item("Note4").Value = DS.Tables(S).Rows(X).Item("Note4").ToString
                ' Locked is copied as text like every other column; a Boolean source value becomes
                ' "True" or "False" through ToString.
                TDataRc.Fields.Item("Locked").Value = DS.Tables(S).Rows(X).Item("Locked").ToString
                TDataRc.Fields.Item("NumCode1").Value = DS.Tables(S).Rows(X).Item("NumCode1").ToString
                TDataRc.Fields.Item("Code1").Value = DS.Tables(S).Rows(X).Item("Code1").ToString
                TDataRc.Fields.Item("Name1").Value = DS.Tables(S).Rows(X).Item("Name1").ToString
                TDataRc.Fields.Item("NumCode2").Value = DS.Tables(S).Rows(X).Item("NumCode2").ToString
                TDataRc.Fields.Item("Code2").Value = DS.Tables(S).Rows(X).Item("Code2").ToString
                TDataRc.Fields.Item("Name2").Value = DS.Tables(S).Rows(X).Item("Name2").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' Ship_B: 17 columns. Ship_B and Ship_C share their first 15 columns; Ship_B ends with
            ' Quality and SSize, and Ship_C with Notes.
            Case "Ship_B"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc.Fields.Item("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc.Fields.Item("TypeA").Value = DS.Tables(S).Rows(X).Item("TypeA").ToString
                TDataRc.Fields.Item("TypeE").Value = DS.Tables(S).Rows(X).Item("TypeE").ToString
                TDataRc.Fields.Item("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                TDataRc.Fields.Item("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc.Fields.Item("SolOne").Value = DS.Tables(S).Rows(X).Item("SolOne").ToString
                TDataRc.Fields.Item("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc.Fields.Item("Lines").Value = DS.Tables(S).Rows(X).Item("Lines").ToString
                TDataRc.Fields.Item("Gomrok").Value = DS.Tables(S).Rows(X).Item("Gomrok").ToString
                TDataRc.Fields.Item("KgS").Value = DS.Tables(S).Rows(X).Item("KgS").ToString
                TDataRc.Fields.Item("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc.Fields.Item("Quality").Value = DS.Tables(S).Rows(X).Item("Quality").ToString
                TDataRc.Fields.Item("SSize").Value = DS.Tables(S).Rows(X).Item("SSize").ToString
            ' Ship_C: 16 columns. Its last column is named Notes, while Ship_D and Ship_E use
            ' Note.
            Case "Ship_C"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc.Fields.Item("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc.Fields.Item("TypeA").Value = DS.Tables(S).Rows(X).Item("TypeA").ToString
                TDataRc.Fields.Item("TypeE").Value = DS.Tables(S).Rows(X).Item("TypeE").ToString
                TDataRc.Fields.Item("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                TDataRc.Fields.Item("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc.Fields.Item("SolOne").Value = DS.Tables(S).Rows(X).Item("SolOne").ToString
                TDataRc.Fields.Item("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc.Fields.Item("Lines").Value = DS.Tables(S).Rows(X).Item("Lines").ToString
                TDataRc.Fields.Item("Gomrok").Value = DS.Tables(S).Rows(X).Item("Gomrok").ToString
                TDataRc.Fields.Item("KgS").Value = DS.Tables(S).Rows(X).Item("KgS").ToString
                TDataRc.Fields.Item("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc.Fields.Item("Notes").Value = DS.Tables(S).Rows(X).Item("Notes").ToString
            ' Ship_D: 8 columns, all of them Ship_B names except the final Note.
            Case "Ship_D"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc.Fields.Item("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc.Fields.Item("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                TDataRc.Fields.Item("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
            ' Ship_E: 69 columns. They cover F, T and O parties (each with Code, NameA, AddrA,
            ' NameE, AddrE and Phone), two Money/RMoney/SolM triples, Sum01 to Sum10, Text01 to
            ' Text05, and three NumCode/Code/Name triples.
            Case "Ship_E"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("NumB").Value = DS.Tables(S).Rows(X).Item("NumB").ToString
                TDataRc.Fields.Item("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc.Fields.Item("NumInv").Value = DS.Tables(S).Rows(X).Item("NumInv").ToString
                TDataRc.Fields.Item("Num_G").Value = DS.Tables(S).Rows(X).Item("Num_G").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                TDataRc.Fields.Item("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc.Fields.Item("City").Value = DS.Tables(S).Rows(X).Item("City").ToString
                TDataRc.Fields.Item("NumErs").Value = DS.Tables(S).Rows(X).Item("NumErs").ToString
                TDataRc.Fields.Item("FCode").Value = DS.Tables(S).Rows(X).Item("FCode").ToString
                TDataRc.Fields.Item("FNameA").Value = DS.Tables(S).Rows(X).Item("FNameA").ToString
                TDataRc.Fields.Item("FAddrA").Value = DS.Tables(S).Rows(X).Item("FAddrA").ToString
                TDataRc.Fields.Item("FNameE").Value = DS.Tables(S).Rows(X).Item("FNameE").ToString
                TDataRc.Fields.Item("FAddrE").Value = DS.Tables(S).Rows(X).Item("FAddrE").ToString
                TDataRc.Fields.Item("FPhone").Value = DS.Tables(S).Rows(X).Item("FPhone").ToString
                TDataRc.Fields.Item("TCode").Value = DS.Tables(S).Rows(X).Item("TCode").ToString
                TDataRc.Fields.Item("TNameA").Value = DS.Tables(S).Rows(X).Item("TNameA").ToString
                TDataRc.Fields.Item("TAddrA").Value = DS.Tables(S).Rows(X).Item("TAddrA").ToString
                TDataRc.Fields.Item("TNameE").Value = DS.Tables(S).Rows(X).Item("TNameE").ToString
                TDataRc.Fields.Item("TAddrE").Value = DS.Tables(S).Rows(X).Item("TAddrE").ToString
                TDataRc.Fields.Item("TPhone").Value = DS.Tables(S).Rows(X).Item("TPhone").ToString
                TDataRc.Fields.Item("OCode").Value = DS.Tables(S).Rows(X).Item("OCode").ToString
                TDataRc.Fields.Item("ONameA").Value = DS.Tables(S).Rows(X).Item("ONameA").ToString
                TDataRc.Fields.Item("OAddrA").Value = DS.Tables(S).Rows(X).Item("OAddrA").ToString
                TDataRc.Fields.Item("ONameE").Value = DS.Tables(S).Rows(X).Item("ONameE").ToString
                TDataRc.Fields.Item("OAddrE").Value = DS.Tables(S).Rows(X).Item("OAddrE").ToString
                TDataRc.Fields.Item("OPhone").Value = DS.Tables(S).Rows(X).Item("OPhone").ToString
                TDataRc.Fields.Item("Money1").Value = DS.Tables(S).Rows(X).Item("Money1").ToString
                TDataRc.Fields.Item("RMoney1").Value = DS.Tables(S).Rows(X).Item("RMoney1").ToString
                TDataRc.Fields.Item("SolM1").Value = DS.Tables(S).Rows(X).Item("SolM1").ToString
                TDataRc.Fields.Item("Money2").Value = DS.Tables(S).Rows(X).Item("Money2").ToString
                TDataRc.Fields.Item("RMoney2").Value = DS.Tables(S).Rows(X).Item("RMoney2").ToString
                TDataRc.Fields.Item("SolM2").Value = DS.Tables(S).Rows(X).Item("SolM2").ToString
                TDataRc.Fields.Item("NumTard").Value = DS.Tables(S).Rows(X).Item("NumTard").ToString
                TDataRc.Fields.Item("FromTard").Value = DS.Tables(S).Rows(X).Item("FromTard").ToString
                TDataRc.Fields.Item("ToTard").Value = DS.Tables(S).Rows(X).Item("ToTard").ToString
                TDataRc.Fields.Item("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc.Fields.Item("KgS").Value = DS.Tables(S).Rows(X).Item("KgS").ToString
                TDataRc.Fields.Item("KgO").Value = DS.Tables(S).Rows(X).Item("KgO").ToString
                TDataRc.Fields.Item("SolKg").Value = DS.Tables(S).Rows(X).Item("SolKg").ToString
                TDataRc.Fields.Item("Sum01").Value = DS.Tables(S).Rows(X).Item("Sum01").ToString
                TDataRc.Fields.Item("Sum02").Value = DS.Tables(S).Rows(X).Item("Sum02").ToString
                TDataRc.Fields.Item("Sum03").Value = DS.Tables(S).Rows(X).Item("Sum03").ToString
                TDataRc.Fields.Item("Sum04").Value = DS.Tables(S).Rows(X).Item("Sum04").ToString
                TDataRc.Fields.Item("Sum05").Value = DS.Tables(S).Rows(X).Item("Sum05").ToString
                TDataRc.Fields.Item("Sum06").Value = DS.Tables(S).Rows(X).Item("Sum06").ToString
                TDataRc.Fields.Item("Sum07").Value = DS.Tables(S).Rows(X).Item("Sum07").ToString
                TDataRc.Fields.Item("Sum08").Value = DS.Tables(S).Rows(X).Item("Sum08").ToString
                TDataRc.Fields.Item("Sum09").Value = DS.Tables(S).Rows(X).Item("Sum09").ToString
                TDataRc.Fields.Item("Sum10").Value = DS.Tables(S).Rows(X).Item("Sum10").ToString
                TDataRc.Fields.Item("Text01").Value = DS.Tables(S).Rows(X).Item("Text01").ToString
                TDataRc.Fields.Item("Text02").Value = DS.Tables(S).Rows(X).Item("Text02").ToString
                TDataRc.Fields.Item("Text03").Value = DS.Tables(S).Rows(X).Item("Text03").ToString
                TDataRc.Fields.Item("Text04").Value = DS.Tables(S).Rows(X).Item("Text04").ToString
                TDataRc.Fields.Item("Text05").Value = DS.Tables(S).Rows(X).Item("Text05").ToString
                TDataRc.Fields.Item("Goods").Value = DS.Tables(S).Rows(X).Item("Goods").ToString
                TDataRc.Fields.Item("NumCode1").Value = DS.Tables(S).Rows(X).Item("NumCode1").ToString
                TDataRc.Fields.Item("Code1").Value = DS.Tables(S).Rows(X).Item("Code1").ToString
                TDataRc.Fields.Item("Name1").Value = DS.Tables(S).Rows(X).Item("Name1").ToString
                TDataRc.Fields.Item("NumCode2").Value = DS.Tables(S).Rows(X).Item("NumCode2").ToString
                TDataRc.Fields.Item("Code2").Value = DS.Tables(S).Rows(X).Item("Code2").ToString
                TDataRc.Fields.Item("Name2").Value = DS.Tables(S).Rows(X).Item("Name2").ToString
                TDataRc.Fields.Item("NumCode3").Value = DS.Tables(S).Rows(X).Item("NumCode3").ToString
                TDataRc.Fields.Item("Code3").Value = DS.Tables(S).Rows(X).Item("Code3").ToString
                TDataRc.Fields.Item("Name3").Value = DS.Tables(S).Rows(X).Item("Name3").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("Locked").Value = DS.Tables(S).Rows(X).Item("Locked").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' Ship_F: 27 columns. Its range columns are spelled FrmTrd and ToTrd, while Ship_E
            ' uses FromTard and ToTard, so each case keeps its own spelling.
            Case "Ship_F"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("NumP").Value = DS.Tables(S).Rows(X).Item("NumP").ToString
                TDataRc.Fields.Item("NumInv").Value = DS.Tables(S).Rows(X).Item("NumInv").ToString
                TDataRc.Fields.Item("NumErs").Value = DS.Tables(S).Rows(X).Item("NumErs").ToString
                TDataRc.Fields.Item("NumTrd").Value = DS.Tables(S).Rows(X).Item("NumTrd").ToString
                TDataRc.Fields.Item("FrmTrd").Value = DS.Tables(S).Rows(X).Item("FrmTrd").ToString
                TDataRc.Fields.Item("ToTrd").Value = DS.Tables(S).Rows(X).Item("ToTrd").ToString
                TDataRc.Fields.Item("DescA").Value = DS.Tables(S).Rows(X).Item("DescA").ToString
                TDataRc.Fields.Item("DescE").Value = DS.Tables(S).Rows(X).Item("DescE").ToString
                TDataRc.Fields.Item("TypeA").Value = DS.Tables(S).Rows(X).Item("TypeA").ToString
                TDataRc.Fields.Item("TypeE").Value = DS.Tables(S).Rows(X).Item("TypeE").ToString
                TDataRc.Fields.Item("Num").Value = DS.Tables(S).Rows(X).Item("Num").ToString
                TDataRc.Fields.Item("KgOne").Value = DS.Tables(S).Rows(X).Item("KgOne").ToString
                TDataRc.Fields.Item("S1").Value = DS.Tables(S).Rows(X).Item("S1").ToString
                TDataRc.Fields.Item("S2").Value = DS.Tables(S).Rows(X).Item("S2").ToString
                TDataRc.Fields.Item("S3").Value = DS.Tables(S).Rows(X).Item("S3").ToString
                TDataRc.Fields.Item("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc.Fields.Item("First").Value = DS.Tables(S).Rows(X).Item("First").ToString
                TDataRc.Fields.Item("SNum").Value = DS.Tables(S).Rows(X).Item("SNum").ToString
                TDataRc.Fields.Item("SKgOne").Value = DS.Tables(S).Rows(X).Item("SKgOne").ToString
                TDataRc.Fields.Item("Quality").Value = DS.Tables(S).Rows(X).Item("Quality").ToString
                TDataRc.Fields.Item("SSize").Value = DS.Tables(S).Rows(X).Item("SSize").ToString
                TDataRc.Fields.Item("SolOne").Value = DS.Tables(S).Rows(X).Item("SolOne").ToString
                TDataRc.Fields.Item("SolAll").Value = DS.Tables(S).Rows(X).Item("SolAll").ToString
                TDataRc.Fields.Item("PType").Value = DS.Tables(S).Rows(X).Item("PType").ToString
                TDataRc.Fields.Item("Num_G").Value = DS.Tables(S).Rows(X).Item("Num_G").ToString
                TDataRc.Fields.Item("Stock").Value = DS.Tables(S).Rows(X).Item("Stock").ToString
            ' Ship_G: 26 columns. It shares Sum01 to Sum10, NumTard, KgAll and Goods with Ship_E.
            Case "Ship_G"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("NumB").Value = DS.Tables(S).Rows(X).Item("NumB").ToString
                TDataRc.Fields.Item("NumRec").Value = DS.Tables(S).Rows(X).Item("NumRec").ToString
                TDataRc.Fields.Item("Date").Value = DS.Tables(S).Rows(X).Item("Date").ToString
                TDataRc.Fields.Item("Name").Value = DS.Tables(S).Rows(X).Item("Name").ToString
                TDataRc.Fields.Item("Addr").Value = DS.Tables(S).Rows(X).Item("Addr").ToString
                TDataRc.Fields.Item("Phone").Value = DS.Tables(S).Rows(X).Item("Phone").ToString
                TDataRc.Fields.Item("SName").Value = DS.Tables(S).Rows(X).Item("SName").ToString
                TDataRc.Fields.Item("SAddr").Value = DS.Tables(S).Rows(X).Item("SAddr").ToString
                TDataRc.Fields.Item("Sum01").Value = DS.Tables(S).Rows(X).Item("Sum01").ToString
                TDataRc.Fields.Item("Sum02").Value = DS.Tables(S).Rows(X).Item("Sum02").ToString
                TDataRc.Fields.Item("Sum03").Value = DS.Tables(S).Rows(X).Item("Sum03").ToString
                TDataRc.Fields.Item("Sum04").Value = DS.Tables(S).Rows(X).Item("Sum04").ToString
                TDataRc.Fields.Item("Sum05").Value = DS.Tables(S).Rows(X).Item("Sum05").ToString
                TDataRc.Fields.Item("Sum06").Value = DS.Tables(S).Rows(X).Item("Sum06").ToString
                TDataRc.Fields.Item("Sum07").Value = DS.Tables(S).Rows(X).Item("Sum07").ToString
                TDataRc.Fields.Item("Sum08").Value = DS.Tables(S).Rows(X).Item("Sum08").ToString
                TDataRc.Fields.Item("Sum09").Value = DS.Tables(S).Rows(X).Item("Sum09").ToString
                TDataRc.Fields.Item("Sum10").Value = DS.Tables(S).Rows(X).Item("Sum10").ToString
                TDataRc.Fields.Item("NumTard").Value = DS.Tables(S).Rows(X).Item("NumTard").ToString
                TDataRc.Fields.Item("KgAll").Value = DS.Tables(S).Rows(X).Item("KgAll").ToString
                TDataRc.Fields.Item("Goods").Value = DS.Tables(S).Rows(X).Item("Goods").ToString
                TDataRc.Fields.Item("STard").Value = DS.Tables(S).Rows(X).Item("STard").ToString
                TDataRc.Fields.Item("Note").Value = DS.Tables(S).Rows(X).Item("Note").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                TDataRc.Fields.Item("LastDate").Value = DS.Tables(S).Rows(X).Item("LastDate").ToString
            ' Users: 5 named columns followed by 169 columns whose names are just the numbers 1 to
            ' 169, 174 in all.
            Case "Users"
                TDataRc.Fields.Item("Number").Value = DS.Tables(S).Rows(X).Item("Number").ToString
                TDataRc.Fields.Item("UserName").Value = DS.Tables(S).Rows(X).Item("UserName").ToString
                ' PassWord is copied as whatever text the source holds, the same as any other
                ' column.
                TDataRc.Fields.Item("PassWord").Value = DS.Tables(S).Rows(X).Item("PassWord").ToString
                TDataRc.Fields.Item("Net").Value = DS.Tables(S).Rows(X).Item("Net").ToString
                TDataRc.Fields.Item("Code").Value = DS.Tables(S).Rows(X).Item("Code").ToString
                ' The range is fixed at 1 to 169. Numbered columns beyond 169 are not copied, and
                ' ones missing from either table are skipped by Resume Next.
                For I As Integer = 1 To 169
                    ' Str puts a leading space before a non-negative number (Str(7) is " 7"), so
                    ' Trim is needed to get the column name "7". Without it, every lookup would
                    ' miss and be skipped.
                    TDataRc.Fields.Item(Trim(Str(I))).Value = DS.Tables(S).Rows(X).Item(Trim(Str(I))).ToString
                Next
        End Select
        ' Update writes the pending record to the target file. It runs whichever case matched,
        ' including none, so each call attempts to store one record.
        TDataRc.Update()

    End Sub
    ''' <summary>
    ''' The user picks the target path. The target is created from Backup.dat, and the tables are
    ''' copied in this fixed order: ACC_A, ACC_B, ACC_D, ACC_E, ACC_W, ACC_X, ACC_Y, ACC_Z, Items1
    ''' to Items3, Phones, Constants, Users, List, Panel, and Ship_A to Ship_G. FrmMain's cursor,
    ''' the Bar1 progress bar and the SP7 status text report progress, and both the success path and
    ''' BackUpError restore them.
    ''' </summary>
    Public Sub BackUp_Database()
        ' A failing statement stops the copy and is shown (BackUpError); the file is then not a
        ' whole backup.
        On Error GoTo BackUpError
        ' The filter only offers .MDB names in the dialog. The extension is still enforced
        ' separately below, because a typed name may lack it.
        FrmMain.SaveFileDialog1.Filter = "Microsoft Office Access Files (*.MDB) | *.MDB"
        ' Clearing FileName before ShowDialog is what detects a cancel: cancelling leaves FileName
        ' empty, and the If below then skips the whole copy.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Access نسخ قاعدة البيانات إلى ملف"
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        ' With ValidateNames off, the dialog does not reject names it considers invalid. A bad
        ' path then fails in a later statement and lands in BackUpError.
        FrmMain.SaveFileDialog1.ValidateNames = False
        ' The DialogResult is not examined; the decision rests only on FileName.
        FrmMain.SaveFileDialog1.ShowDialog()
        If FrmMain.SaveFileDialog1.FileName <> "" Then
            ' appAccess is untyped, so the JRO object created below is called late-bound through
            ' COM.
            Dim appAccess
            ' Takes the last four characters of the name and compares them upper-cased. For a name
            ' ending in \Data the four are "DATA", so ".MDB" is appended; for \Data.mdb they are
            ' ".MDB" and the name is kept.
            If UCase(Mid(FrmMain.SaveFileDialog1.FileName, Len(FrmMain.SaveFileDialog1.FileName) - 3, 4)) <> ".MDB" Then
                FrmMain.SaveFileDialog1.FileName = FrmMain.SaveFileDialog1.FileName & ".MDB"
            End If
            ' CompactDatabase below needs a destination that does not exist yet, so an existing
            ' file at the chosen path is deleted first.
            If File.Exists(FrmMain.SaveFileDialog1.FileName) Then File.Delete(FrmMain.SaveFileDialog1.FileName)
            ' The wait cursor stays until the success path or BackUpError resets it.
            FrmMain.Cursor = Cursors.WaitCursor
            appAccess = CreateObject("JRO.JetEngine")
            ' Compacting Backup.dat from the program folder into the chosen path produces the new
            ' file with whatever tables Backup.dat defines. The rows copied afterwards go into
            ' those tables, so the target tables and their columns come from Backup.dat.
            appAccess.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Backup.dat", _
                                      "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FrmMain.SaveFileDialog1.FileName)
            ' dbTemp may still be open from earlier use, so it is closed before being pointed at
            ' the new file; opening an ADO connection that is already open raises an error.
            If dbTemp.State = ADODB.ObjectStateEnum.adStateOpen Then dbTemp.Close()
            ' From here on, dbTemp is the connection to the new file, and it is what Open_Rec
            ' receives for TDataRc.
            dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FrmMain.SaveFileDialog1.FileName, "", "", -1)
            ' Bar1 shows progress per table. Its Maximum is reset to each table's row count, so
            ' the bar restarts for every table rather than tracking the whole run.
            FrmMain.Bar1.Visible = True
            FrmMain.SP7.Text = "جاري نسخ جدول الحسابات"
            ' Each table goes through the same steps. Open_Rec receives dbTemp, TDataRc and the
            ' target query; DS is filled from the source; every row goes through Add_To_Temp; then
            ' TDataRc is closed and DS cleared. TDataRc must be open before the loop because
            ' Add_To_Temp writes into it, and closed before the next Open_Rec reuses the same
            ' object.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_A")
            ' DatabaseType True reads the source through SqlClient and GSQLConnection, False
            ' through OleDb and AccessConnection. Either way, Fill opens a closed connection for
            ' the call and puts the rows into a DS table named after the source table, which is
            ' the name Add_To_Temp looks up.
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A]", GSQLConnection)
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A]", AccessConnection)
                AAdapt.Fill(DS, "ACC_A")
            End If
            ' An empty table gives Maximum 0 and a loop from 0 To -1 that runs no times, so the
            ' target table stays empty and the run goes on.
            FrmMain.Bar1.Maximum = DS.Tables("ACC_A").Rows.Count
            ' Row indexes run from 0 to Count - 1, the range of X that Add_To_Temp expects.
            For I As Integer = 0 To DS.Tables("ACC_A").Rows.Count - 1
                Add_To_Temp(I, "ACC_A")
                ' Value is set to the number of rows done, so after the last row it equals
                ' Maximum.
                FrmMain.Bar1.Value = I + 1
                ' DoEvents lets FrmMain repaint the bar and status text between rows. It also
                ' processes other input, so the form stays responsive while the copy runs.
                Application.DoEvents()
            Next
            ' Closing TDataRc here is required before Open_Rec reuses the same recordset for the
            ' next table.
            TDataRc.Close()
            ' Clearing DS drops the rows just copied, so DS never holds more than one table's
            ' rows.
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جدول الزبائن"
            ' ACC_B goes through the same steps. Each later block differs only in the table name
            ' and in whether SP7 gets new text.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_B")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_B]", GSQLConnection)
                Adapt.Fill(DS, "ACC_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B]", AccessConnection)
                AAdapt.Fill(DS, "ACC_B")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("ACC_B").Rows.Count
            For I As Integer = 0 To DS.Tables("ACC_B").Rows.Count - 1
                Add_To_Temp(I, "ACC_B")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جداول سندات القيد"
            ' ACC_D is copied here, and ACC_E right after it under the same status text.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_D")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D]", GSQLConnection)
                Adapt.Fill(DS, "ACC_D")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_D]", AccessConnection)
                AAdapt.Fill(DS, "ACC_D")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("ACC_D").Rows.Count
            For I As Integer = 0 To DS.Tables("ACC_D").Rows.Count - 1
                Add_To_Temp(I, "ACC_D")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' ACC_E sets no status text of its own, so SP7 still shows the ACC_D message while
            ' this table is copied.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_E")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E]", GSQLConnection)
                Adapt.Fill(DS, "ACC_E")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_E]", AccessConnection)
                AAdapt.Fill(DS, "ACC_E")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("ACC_E").Rows.Count
            For I As Integer = 0 To DS.Tables("ACC_E").Rows.Count - 1
                Add_To_Temp(I, "ACC_E")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جدول المدن والوجهات"
            ' ACC_W, ACC_X, ACC_Y and ACC_Z each get their own status text before their block
            ' starts.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_W")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_W]", GSQLConnection)
                Adapt.Fill(DS, "ACC_W")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W]", AccessConnection)
                AAdapt.Fill(DS, "ACC_W")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("ACC_W").Rows.Count
            For I As Integer = 0 To DS.Tables("ACC_W").Rows.Count - 1
                Add_To_Temp(I, "ACC_W")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جدول الإختصارات الخاصة"
            ' ACC_X rows carry four columns each through Add_To_Temp.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_X")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_X]", GSQLConnection)
                Adapt.Fill(DS, "ACC_X")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_X]", AccessConnection)
                AAdapt.Fill(DS, "ACC_X")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("ACC_X").Rows.Count
            For I As Integer = 0 To DS.Tables("ACC_X").Rows.Count - 1
                Add_To_Temp(I, "ACC_X")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جدول العملات"
            ' ACC_Y rows carry three money and three Sol columns; the Maximum and Value pair
            ' restarts at this table's own count.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_Y")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y]", GSQLConnection)
                Adapt.Fill(DS, "ACC_Y")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Y]", AccessConnection)
                AAdapt.Fill(DS, "ACC_Y")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("ACC_Y").Rows.Count
            For I As Integer = 0 To DS.Tables("ACC_Y").Rows.Count - 1
                Add_To_Temp(I, "ACC_Y")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جدول الأرصدة الخاصة"
            ' ACC_Z is the last of the ACC tables; the Items tables follow.
            Open_Rec(dbTemp, TDataRc, "Select * From ACC_Z")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Z]", GSQLConnection)
                Adapt.Fill(DS, "ACC_Z")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Z]", AccessConnection)
                AAdapt.Fill(DS, "ACC_Z")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("ACC_Z").Rows.Count
            For I As Integer = 0 To DS.Tables("ACC_Z").Rows.Count - 1
                Add_To_Temp(I, "ACC_Z")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جداول الأصناف التجارية"
            ' Items1 is announced in SP7, and Items2 and Items3 follow under the same text.
            Open_Rec(dbTemp, TDataRc, "Select * From Items1")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Items1]", GSQLConnection)
                Adapt.Fill(DS, "Items1")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items1]", AccessConnection)
                AAdapt.Fill(DS, "Items1")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Items1").Rows.Count
            For I As Integer = 0 To DS.Tables("Items1").Rows.Count - 1
                Add_To_Temp(I, "Items1")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' Items2 sets no status text, so the Items1 message stays.
            Open_Rec(dbTemp, TDataRc, "Select * From Items2")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Items2]", GSQLConnection)
                Adapt.Fill(DS, "Items2")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items2]", AccessConnection)
                AAdapt.Fill(DS, "Items2")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Items2").Rows.Count
            For I As Integer = 0 To DS.Tables("Items2").Rows.Count - 1
                Add_To_Temp(I, "Items2")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' Items3 likewise keeps the Items1 message.
            Open_Rec(dbTemp, TDataRc, "Select * From Items3")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Items3]", GSQLConnection)
                Adapt.Fill(DS, "Items3")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items3]", AccessConnection)
                AAdapt.Fill(DS, "Items3")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Items3").Rows.Count
            For I As Integer = 0 To DS.Tables("Items3").Rows.Count - 1
                Add_To_Temp(I, "Items3")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جدول دليل الهاتف"
            ' Phones rows carry 29 columns each.
            Open_Rec(dbTemp, TDataRc, "Select * From Phones")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Phones]", GSQLConnection)
                Adapt.Fill(DS, "Phones")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Phones]", AccessConnection)
                AAdapt.Fill(DS, "Phones")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Phones").Rows.Count
            For I As Integer = 0 To DS.Tables("Phones").Rows.Count - 1
                Add_To_Temp(I, "Phones")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جداول أذونات المستثمرين"
            ' Constants rows carry 70 columns, 40 of them from the Check loop. Users, List and
            ' Panel then follow under this same status text.
            Open_Rec(dbTemp, TDataRc, "Select * From Constants")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Constants]", GSQLConnection)
                Adapt.Fill(DS, "Constants")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Constants]", AccessConnection)
                AAdapt.Fill(DS, "Constants")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Constants").Rows.Count
            For I As Integer = 0 To DS.Tables("Constants").Rows.Count - 1
                Add_To_Temp(I, "Constants")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' Users rows carry 174 columns each, the most of any table, so this loop does the most
            ' field work per row.
            Open_Rec(dbTemp, TDataRc, "Select * From Users")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Users]", GSQLConnection)
                Adapt.Fill(DS, "Users")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Users]", AccessConnection)
                AAdapt.Fill(DS, "Users")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Users").Rows.Count
            For I As Integer = 0 To DS.Tables("Users").Rows.Count - 1
                Add_To_Temp(I, "Users")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' List rows are identified by Table_Number and Serial_Number rather than Number.
            Open_Rec(dbTemp, TDataRc, "Select * From List")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [List]", GSQLConnection)
                Adapt.Fill(DS, "List")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [List]", AccessConnection)
                AAdapt.Fill(DS, "List")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("List").Rows.Count
            For I As Integer = 0 To DS.Tables("List").Rows.Count - 1
                Add_To_Temp(I, "List")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' Panel is the last table before the Ship group.
            Open_Rec(dbTemp, TDataRc, "Select * From Panel")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Panel]", GSQLConnection)
                Adapt.Fill(DS, "Panel")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Panel]", AccessConnection)
                AAdapt.Fill(DS, "Panel")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Panel").Rows.Count
            For I As Integer = 0 To DS.Tables("Panel").Rows.Count - 1
                Add_To_Temp(I, "Panel")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جداول إرساليات الشحن"
            ' Ship_A is announced, and Ship_B, Ship_C and Ship_D follow under the same text.
            Open_Rec(dbTemp, TDataRc, "Select * From Ship_A")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A]", GSQLConnection)
                Adapt.Fill(DS, "Ship_A")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A]", AccessConnection)
                AAdapt.Fill(DS, "Ship_A")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Ship_A").Rows.Count
            For I As Integer = 0 To DS.Tables("Ship_A").Rows.Count - 1
                Add_To_Temp(I, "Ship_A")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            Open_Rec(dbTemp, TDataRc, "Select * From Ship_B")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_B]", GSQLConnection)
                Adapt.Fill(DS, "Ship_B")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_B]", AccessConnection)
                AAdapt.Fill(DS, "Ship_B")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Ship_B").Rows.Count
            For I As Integer = 0 To DS.Tables("Ship_B").Rows.Count - 1
                Add_To_Temp(I, "Ship_B")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            Open_Rec(dbTemp, TDataRc, "Select * From Ship_C")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_C]", GSQLConnection)
                Adapt.Fill(DS, "Ship_C")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_C]", AccessConnection)
                AAdapt.Fill(DS, "Ship_C")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Ship_C").Rows.Count
            For I As Integer = 0 To DS.Tables("Ship_C").Rows.Count - 1
                Add_To_Temp(I, "Ship_C")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' Ship_D closes the group that started with Ship_A's status text.
            Open_Rec(dbTemp, TDataRc, "Select * From Ship_D")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_D]", GSQLConnection)
                Adapt.Fill(DS, "Ship_D")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_D]", AccessConnection)
                AAdapt.Fill(DS, "Ship_D")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Ship_D").Rows.Count
            For I As Integer = 0 To DS.Tables("Ship_D").Rows.Count - 1
                Add_To_Temp(I, "Ship_D")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جداول بيانات التعبئة"
            ' Ship_E is announced, and Ship_F follows under the same text.
            Open_Rec(dbTemp, TDataRc, "Select * From Ship_E")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E]", GSQLConnection)
                Adapt.Fill(DS, "Ship_E")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E]", AccessConnection)
                AAdapt.Fill(DS, "Ship_E")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Ship_E").Rows.Count
            For I As Integer = 0 To DS.Tables("Ship_E").Rows.Count - 1
                Add_To_Temp(I, "Ship_E")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' Ship_F rows carry 27 columns, with their own spellings FrmTrd and ToTrd.
            Open_Rec(dbTemp, TDataRc, "Select * From Ship_F")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_F]", GSQLConnection)
                Adapt.Fill(DS, "Ship_F")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_F]", AccessConnection)
                AAdapt.Fill(DS, "Ship_F")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Ship_F").Rows.Count
            For I As Integer = 0 To DS.Tables("Ship_F").Rows.Count - 1
                Add_To_Temp(I, "Ship_F")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            FrmMain.SP7.Text = "جاري نسخ جدول إيصالات التسليم"
            ' Ship_G is the last table; after it the target connection is closed.
            Open_Rec(dbTemp, TDataRc, "Select * From Ship_G")
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_G]", GSQLConnection)
                Adapt.Fill(DS, "Ship_G")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_G]", AccessConnection)
                AAdapt.Fill(DS, "Ship_G")
            End If
            FrmMain.Bar1.Maximum = DS.Tables("Ship_G").Rows.Count
            For I As Integer = 0 To DS.Tables("Ship_G").Rows.Count - 1
                Add_To_Temp(I, "Ship_G")
                FrmMain.Bar1.Value = I + 1
                Application.DoEvents()
            Next
            TDataRc.Close()
            DS.Clear()
            ' dbTemp is closed only after TDataRc, which was opened over it, has been closed
            ' above.
            dbTemp.Close()
            FrmMain.Cursor = Cursors.Default
            FrmMain.Bar1.Visible = False
            ' SP7 goes back to NameData, the same text the handler below sets.
            FrmMain.SP7.Text = NameData
            ' This message is reached only when no statement in this procedure raised an error.
            ' Errors inside Add_To_Temp are absorbed there and do not prevent it.
            MessageBox.Show("تمت عملية نسخة قاعدة البيانات بنجاح", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Exit Sub keeps the normal path, including a cancelled dialog, from falling into the
        ' handler below.
        Exit Sub
' The handler resets the same UI state as the success path and shows Err.Description. It empties
' DS so a later run starts with no rows, and closes dbTemp if it is open.
BackUpError:
        FrmMain.Cursor = Cursors.Default
        FrmMain.Bar1.Visible = False
        FrmMain.SP7.Text = NameData
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        DS.Clear()
        ' State 1 is ADODB's adStateOpen, the same test made with the named constant before the
        ' copy.
        If dbTemp.State = 1 Then dbTemp.Close()
    End Sub
    ''' <summary>
    ''' Returns the bare file name of an Access path, without folder or extension, or the input
    ''' unchanged when DatabaseType is True. Two backward scans find the last "\" and the last ".",
    ''' and the characters between them are copied. Example: for C:\Data\Shop.mdb the last "\" is at
    ''' 8 and the last "." at 13, so IS1 = 9, IS2 = 12 and the result is Shop.
    ''' </summary>
    Private Function Safe_Datafile(ByVal SFile As String) As String
        ' Resume Next matters when the path has no "\". IS1 stays 0, Mid(SFile, 0, 1) raises an
        ' error that is skipped, and copying goes on from position 1, so Shop.mdb still gives
        ' Shop.
        On Error Resume Next
        ' The parsing applies only to the Access case. In the SQL Server case Database_BackUp uses
        ' DataName as a database name, so Backup_Dealy gets it back whole.
        If DatabaseType Then Return SFile
        Dim Uf As String = ""
        Dim I, IS1, IS2 As Integer
        ' Scanning from the end finds the last separator, so only the final path segment is kept;
        ' IS1 is the position just after it.
        For I = Len(SFile) To 1 Step -1
            If Mid(SFile, I, 1) = "\" Then
                IS1 = I + 1
                Exit For
            End If
        Next
        ' The second scan finds the last "." anywhere in the string, and IS2 is the position just
        ' before it. With no "." IS2 stays 0. If the last "." lies in a folder name before the
        ' final "\", IS2 is below IS1. In both cases the result is an empty string.
        For I = Len(SFile) To 1 Step -1
            If Mid(SFile, I, 1) = "." Then
                IS2 = I - 1
                Exit For
            End If
        Next
        ' Positions IS1 to IS2 inclusive are appended one character at a time. When IS2 is below
        ' IS1 the loop does not run.
        For I = IS1 To IS2
            Uf = Uf & Mid(SFile, I, 1)
        Next
        ' An empty result is possible as shown above, and Backup_Dealy would then build a file
        ' name that starts with "_".
        Return Uf
    End Function
    ''' <summary>
    ''' Writes a full backup of the current database to path SS. It returns True only when the
    ''' backup raised an exception, after showing it; False means either success or that SS already
    ''' existed. On SQL Server it runs an SMO full backup of DataName to the file SS. On Access it
    ''' closes AccessConnection, compacts the DataName file into SS and then calls
    ''' GeneralConnection(DataName, False), whether or not the compaction worked.
    ''' </summary>
    Public Function Database_BackUp(ByVal SS As String) As Boolean
        Database_BackUp = False
        ' An existing SS is never overwritten: the function returns False at once without touching
        ' it. The Access path relies on this, because CompactDatabase needs a destination that
        ' does not exist.
        If File.Exists(SS) Then
            Exit Function
        End If

        ' On this path DataName is a database name on the server named by SrvrConnectionString; on
        ' the Access path below it is a file path.
        If DatabaseType Then
            ' The SMO objects are built outside the Try, so an error while creating them leaves
            ' this function as an exception rather than as a True result.
            Dim conn As New SqlConnection(SrvrConnectionString)
            Dim svrConnection As New ServerConnection(conn)
            Dim server As New Microsoft.SqlServer.Management.Smo.Server(svrConnection)

            ' Action Database with Incremental False makes a full backup of DataName, not a
            ' differential one.
            Dim bkup As New Backup()
            bkup.Action = BackupActionType.Database
            bkup.Database = DataName
            ' The description and set name carry DataName and today's short date. They label the
            ' backup set inside the file and do not affect the file path.
            bkup.BackupSetDescription = "Database " + DataName + " Backup " + Date.Today.ToShortDateString
            bkup.BackupSetName = DataName + "_backup"
            bkup.Incremental = False
            ' Checksum True asks SQL Server to verify page checksums while reading and to store a
            ' checksum in the backup, which Database_Restore's SqlVerify and Checksum settings can
            ' then check.
            bkup.Checksum = True
            bkup.LogTruncation = BackupTruncateLogType.Truncate
            ' SS is given to SQL Server as a file device, so the server opens it, not this
            ' program. The File.Exists test above looks at the same path from this machine, and
            ' the two agree only when both see the same file system.
            Dim bdi As New BackupDeviceItem(SS, DeviceType.File)
            bkup.Devices.Add(bdi)
            Try
                ' SqlBackup runs synchronously and returns when the backup is complete, or throws.
                bkup.SqlBackup(server)
            Catch ex As Exception
                MessageBox.Show("فشلت عملية إنشاء النسخة الإحتياطية لقاعدة البيانات" + vbCrLf + _
                                "Exception message :" + vbCrLf + vbTab + ex.Message, STitle, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' True signals failure to the caller; the message has already been shown here.
                Database_BackUp = True
            End Try
        Else
            Try
                ' The JRO engine is created late-bound inside the Try, so a machine where it
                ' cannot be created ends in the Catch.
                Dim appAccess = CreateObject("JRO.JetEngine")
                ' CompactDatabase needs exclusive access to the source file, so the program's own
                ' AccessConnection is closed first.
                AccessConnection.Close()
                ' Compacting DataName into SS writes a complete, compacted copy of the database to
                ' the new file; DataName itself is only read.
                appAccess.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataName, _
                                        "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SS)
                ' GeneralConnection(DataName, False) follows here on the success path and is
                ' repeated in the Catch, so it runs whichever way the Try ended.
                GeneralConnection(DataName, False)
            Catch ex As Exception
                MessageBox.Show("فشلت عملية إنشاء النسخة الإحتياطية لقاعدة البيانات" + vbCrLf + _
                                "Exception message :" + vbCrLf + vbTab + ex.Message, STitle, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                GeneralConnection(DataName, False)
                ' As on the SQL Server path, True means the backup failed.
                Database_BackUp = True
            End Try
        End If
    End Function
    ''' <summary>
    ''' Replaces the current database with the backup in SS and returns True only when an exception
    ''' was caught and shown. On SQL Server the backup is verified first. Only if verification
    ''' passes are the sessions on DataName ended, the database detached and the backup restored in
    ''' its place; a failed verification returns False with no change. On Access the backup is
    ''' compacted into a temporary file next to DataName, which then replaces DataName.
    ''' </summary>
    Public Function Database_Restore(ByVal SS As String) As Boolean
        Database_Restore = False
        If DatabaseType Then
            Dim conn As New SqlConnection(SrvrConnectionString)
            Dim svrConnection As New ServerConnection(conn)
            Dim server As New Microsoft.SqlServer.Management.Smo.Server(svrConnection)

            Dim rstr As New Restore()
            rstr.Action = RestoreActionType.Database
            ' Checksum True makes the restore check the checksums that Database_BackUp's backup
            ' stored.
            rstr.Checksum = True
            ' ContinueAfterError lets the restore go on past damaged data instead of stopping at
            ' the first error.
            rstr.ContinueAfterError = True
            rstr.Database = DataName
            rstr.Devices.Add(New BackupDeviceItem(SS, DeviceType.File))
            ' ReplaceDatabase lets the restore write over an existing database, or files of the
            ' same name, instead of refusing.
            rstr.ReplaceDatabase = True
            ' Partial False restores the whole database rather than selected filegroups.
            rstr.Partial = False
            Try
                ' SqlVerify checks that the backup set in SS is complete and readable without
                ' restoring it. Only a True result lets the destructive steps below run.
                If rstr.SqlVerify(server) Then
                    ' This ends every session on DataName, including any the program itself holds.
                    ' The detach that follows cannot proceed while the database is in use.
                    server.KillAllProcesses(DataName)
                    ' After the detach, DataName no longer exists on the server, so the restore
                    ' recreates it from SS. If SqlRestore then throws, the Catch reports it, but
                    ' the earlier kill and detach are not undone.
                    server.DetachDatabase(DataName, True)
                    ' SqlRestore runs synchronously and returns once the database has been rebuilt
                    ' from the backup set.
                    rstr.SqlRestore(server)
                End If
            Catch ex As Exception
                MessageBox.Show("فشلت عملية استعادة قاعدة البيانات من النسخة الإحتياطية" + vbCrLf + _
                                "Exception message :" + vbCrLf + vbTab + ex.Message, STitle, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' True reports failure. A False result does not tell success apart from a failed
                ' verification.
                Database_Restore = True
            End Try
        Else
            Try
                ' The JRO engine is created late-bound, as in Database_BackUp.
                Dim appAccess = CreateObject("JRO.JetEngine")
                ' AccessConnection is closed so that this program does not hold DataName open when
                ' the file is deleted and replaced below.
                AccessConnection.Close()
                ' CompactDatabase cannot write over an existing file, so the backup is compacted
                ' into a new file beside DataName first; only when that succeeds is the current
                ' file deleted and replaced by it. SS itself is only read.
                If File.Exists(DataName & ".tmp") Then File.Delete(DataName & ".tmp")
                ' The backup is compacted into DataName & ".tmp"; for C:\Data\Shop.mdb that is
                ' C:\Data\Shop.mdb.tmp, in the same folder as the database.
                appAccess.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SS, _
                                        "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataName & ".tmp")
                ' DataName is deleted before File.Move because File.Move fails when the
                ' destination exists. If the compaction above threw, this point is never reached
                ' and DataName is left as it was.
                If File.Exists(DataName) Then File.Delete(DataName)
                ' A move within the same folder renames the compacted copy to DataName.
                File.Move(DataName & ".tmp", DataName)
                ' GeneralConnection(DataName, False) is called on both paths: after the
                ' replacement here, or after the error in the Catch.
                GeneralConnection(DataName, False)
            Catch ex As Exception
                MessageBox.Show("فشلت عملية استعادة قاعدة البيانات من النسخة الإحتياطية" + vbCrLf + _
                                "Exception message :" + vbCrLf + vbTab + ex.Message, STitle, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                GeneralConnection(DataName, False)
                Database_Restore = True
            End Try
        End If
    End Function

    ''' <summary>
    ''' Makes at most one automatic backup per day for each database name. When Users_Check(2)
    ''' returns True, it builds the path BackUp\&lt;name&gt;_&lt;ddMMyyyy&gt;.BAK under the program
    ''' folder and calls Database_BackUp if that file does not exist yet. The result of
    ''' Database_BackUp is not used; a failure has already been shown to the user inside it.
    ''' </summary>
    Public Sub Backup_Dealy()
        If Users_Check(2) = True Then
            FrmMain.Cursor = Cursors.WaitCursor
            ' On Access, DName is the file name without folder or extension; on SQL Server it is
            ' DataName unchanged. Both come from Safe_Datafile.
            Dim DName As String = Safe_Datafile(DataName)
            ' Day and month are padded to two digits and the year to four, so day 5 of month 3
            ' gives "0503" followed by the four-digit year. The file name therefore changes once
            ' per calendar day.
            Dim MDates As String = Format(Now.Day, "00") & Format(Now.Month, "00") & Format(Now.Year, "0000")
            ' Example: DataName C:\Data\Shop.mdb on day 5 of month 3 gives <startup
            ' folder>\BackUp\Shop_0503yyyy.BAK, where yyyy is the current year. Database_BackUp
            ' repeats this existence test itself; checking here only avoids the call.
            If Not File.Exists(Application.StartupPath & "\BackUp\" & DName & "_" & MDates & ".BAK") Then
                ' The same path is passed on both backends. On SQL Server the server opens it, so
                ' it names the program folder only where the server shares this file system.
                Database_BackUp(Application.StartupPath & "\BackUp\" & DName & "_" & MDates & ".BAK")
            End If
            ' The wait cursor set above covers the whole backup, which runs synchronously on both
            ' paths before this line resets it.
            FrmMain.Cursor = Cursors.Default
        End If
    End Sub
End Module
