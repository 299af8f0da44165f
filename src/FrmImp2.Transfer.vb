Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmImp2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the OK button in one of two modes. With RadioButton1 checked, it exports the
    ''' shipments ticked in the NumErs list, plus the rows that depend on them, from the live
    ''' database into a new Access file. Otherwise, after a confirmation, it imports every shipment
    ''' from the file named in FrmMain.OpenFileDialog1 into the live database, re-keying child rows
    ''' to the numbers the live side assigns. Each section follows the same cycle: read a parent,
    ''' copy or insert its children by its key, then clear the scratch tables so the next parent
    ''' starts empty.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' With Resume Next in force, a failing statement is skipped and execution carries on at
        ' the next one. Only the explicit Err.Number checks after opening dbTemp send control to
        ' TransferError, so a failure elsewhere does not stop the run.
        On Error Resume Next
        Dim i As Integer
        Dim J As Integer
        Dim K As Integer
        ' Left untyped so it can hold the late-bound JRO COM object created below and call
        ' CompactDatabase on it without a reference to that library.
        Dim dbEngine
        ' Export branch. It always ends with Exit Sub, so the import code below only runs when
        ' RadioButton1 is not checked.
        If RadioButton1.Checked = True Then
            FrmMain.SaveFileDialog1.Filter = "Microsoft Office Access Files (*.MDB) | *.MDB"
            ' Clearing FileName before showing the dialog is what lets the empty-name test below
            ' detect a cancelled dialog, since the dialog's return value is not inspected.
            FrmMain.SaveFileDialog1.FileName = ""
            FrmMain.SaveFileDialog1.Title = "Access تصدير إرساليات الشحن إلى ملف"
            FrmMain.SaveFileDialog1.InitialDirectory = ""
            ' With name validation off, the dialog accepts names that do not form a valid existing
            ' path, and the extension check below still normalises the result.
            FrmMain.SaveFileDialog1.ValidateNames = False
            FrmMain.SaveFileDialog1.ShowDialog()
            If FrmMain.SaveFileDialog1.FileName = "" Then Exit Sub
            ' Compares the last four characters, upper-cased, with ".MDB". For example,
            ' "C:\Out\ship.mdb" yields ".MDB" and is kept, while "C:\Out\ship" yields "ship" and
            ' becomes "C:\Out\ship.MDB". A name shorter than four characters makes Mid's start
            ' position below 1, and Resume Next skips that statement.
            If UCase(Mid(FrmMain.SaveFileDialog1.FileName, Len(FrmMain.SaveFileDialog1.FileName) - 3, 4)) <> ".MDB" Then
                FrmMain.SaveFileDialog1.FileName = FrmMain.SaveFileDialog1.FileName & ".MDB"
            End If
            ' A failure from here to the opening of the new file stops the export (TransferError).
            Err.Clear()
            ' CompactDatabase needs a destination that does not yet exist, so any file already at
            ' the chosen path is deleted first and the export always writes to a fresh file.
            If System.IO.File.Exists(FrmMain.SaveFileDialog1.FileName) = True Then System.IO.File.Delete(FrmMain.SaveFileDialog1.FileName)
            Me.Cursor = Cursors.WaitCursor
            ' SS is rebuilt from the current ticks on every run, so a filter left from an earlier
            ' export is not reused.
            SS = ""
            dbEngine = CreateObject("JRO.JetEngine")
            ' Creates the export file as a compacted copy of Backup.dat in the application folder.
            ' The new file therefore starts with Backup.dat's tables, which the destination
            ' recordsets below open by name.
            dbEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Backup.dat", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FrmMain.SaveFileDialog1.FileName)
            ' The buttons are disabled because the copy loops call Application.DoEvents. Without
            ' this, a second click could start another transfer while this one is still running.
            ' Both the success path and TransferError turn them back on.
            CmdOk.Enabled = False
            CmdCancel.Enabled = False
            CmdEdit.Enabled = False
            ' Builds one WHERE clause covering every ticked shipment number. For example, ticking
            ' "A1" and "B2" gives " Where [NumErs] = 'A1' OR [NumErs] = 'B2'". If nothing is
            ' ticked, SS stays empty and the Ship_A and Ship_E reads below take every row.
            For i = 0 To NumErs.Items.Count - 1
                If NumErs.GetItemChecked(i) = True Then
                    If SS = "" Then
                        SS = " Where [NumErs] = '" & NumErs.Items(i) & "'"
                    Else
                        SS = SS & " OR [NumErs] = '" & NumErs.Items(i) & "'"
                    End If
                End If
            Next
            ' A State of 1 is ADO's open state. dbTemp is a shared connection, so any connection
            ' left open elsewhere is closed before it is reopened on the new file.
            If dbTemp.State = 1 Then dbTemp.Close()
            dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FrmMain.SaveFileDialog1.FileName)
            ' Err was cleared before the delete, compact and open steps, so a failure in any of
            ' them lands here and aborts the export before any rows are copied.
            If Err.Number <> 0 Then GoTo TransferError
            Label1.Text = "جاري نسخ جدول المدن والوجهات"
            ' TDataRc1 is opened on the destination ACC_W table and stays open while the rows are
            ' copied, then is closed afterwards. Each later section opens its destination tables
            ' on TDataRc1 to TDataRc4 in the same way before its copy loop.
            Open_Rec(dbTemp, TDataRc1, "Select * From ACC_W")
            ' DatabaseType selects the live store. When true, reads go through a SqlDataAdapter on
            ' GSQLConnection; otherwise they go through an OleDbDataAdapter on AccessConnection.
            ' Every read in this method repeats this branch with the same SQL text.
            If DatabaseType Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W]", GSQLConnection)
                Adapt.Fill(DS, "ACC_W")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W]", AccessConnection)
                AAdapt.Fill(DS, "ACC_W")
            End If
            ' ACC_W is copied in full and is not limited by the SS filter, so the export file
            ' holds every live row of that table.
            For i = 0 To DS.Tables("ACC_W").Rows.Count - 1
                Add_To_Temp(i, "ACC_W")
                ' Maximum is set to the row count before Value is set to i + 1, so Value runs from
                ' 1 to Count and never passes Maximum. For example, three rows give values 1, 2
                ' and 3 against a maximum of 3.
                Bar1.Maximum = DS.Tables("ACC_W").Rows.Count
                Bar1.Value = i + 1
                Application.DoEvents()
            Next i
            ' Fill adds to any rows already held under a table name. Clearing DS here makes sure
            ' the next Fill calls start from empty tables.
            DS.Clear()
            TDataRc1.Close()
            Label1.Text = "جاري نسخ جداول إرساليات الشحن"
            Open_Rec(dbTemp, TDataRc1, "Select * From Ship_A")
            Open_Rec(dbTemp, TDataRc2, "Select * From Ship_B")
            Open_Rec(dbTemp, TDataRc3, "Select * From Ship_C")
            Open_Rec(dbTemp, TDataRc4, "Select * From Ship_D")
            If DatabaseType Then
                ' Only the ticked shipments are read, through SS, and they are ordered by Number
                ' so they are copied in that order.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_A]" & SS & " Order By [Number]", GSQLConnection)
                Adapt.Fill(DS, "Ship_A")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A]" & SS & " Order By [Number]", AccessConnection)
                AAdapt.Fill(DS, "Ship_A")
            End If
            ' For each selected shipment, its Ship_B, Ship_C and Ship_D rows are copied by the
            ' shipment's Number, followed by the two ACC_A accounts named in its Code1 and Code2
            ' fields.
            For i = 0 To DS.Tables("Ship_A").Rows.Count - 1
                Add_To_Temp(i, "Ship_A")
                Bar1.Maximum = DS.Tables("Ship_A").Rows.Count
                Bar1.Value = i + 1
                Application.DoEvents()
                If DatabaseType Then
                    ' Number is placed into the SQL without quotes, so the query only works if the
                    ' column holds a numeric value.
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & DS.Tables("Ship_A").Rows(i).Item("Number").ToString & " Order By [NumP]", GSQLConnection)
                    Adapt.Fill(DS, "Ship_B")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & DS.Tables("Ship_A").Rows(i).Item("Number").ToString & " Order By [NumP]", AccessConnection)
                    AAdapt.Fill(DS, "Ship_B")
                End If
                ' The bar is rescaled to the child row count, so during the inner loop it shows
                ' progress through that shipment's children. The next outer pass rescales it back
                ' to the shipment count.
                Bar1.Maximum = DS.Tables("Ship_B").Rows.Count
                For J = 0 To DS.Tables("Ship_B").Rows.Count - 1
                    Add_To_Temp(J, "Ship_B")
                    Bar1.Value = J + 1
                    Application.DoEvents()
                Next J
                ' Only the Ship_B table is cleared, not all of DS. The outer loop still reads
                ' DS.Tables("Ship_A").Rows(i), and clearing everything would empty that table
                ' partway through the loop.
                DS.Tables("Ship_B").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_C] Where [Number] = " & DS.Tables("Ship_A").Rows(i).Item("Number").ToString & " Order By [NumP]", GSQLConnection)
                    Adapt.Fill(DS, "Ship_C")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_C] Where [Number] = " & DS.Tables("Ship_A").Rows(i).Item("Number").ToString & " Order By [NumP]", AccessConnection)
                    AAdapt.Fill(DS, "Ship_C")
                End If
                Bar1.Maximum = DS.Tables("Ship_C").Rows.Count
                For K = 0 To DS.Tables("Ship_C").Rows.Count - 1
                    Add_To_Temp(K, "Ship_C")
                    Bar1.Value = K + 1
                    Application.DoEvents()
                Next K
                DS.Tables("Ship_C").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_D] Where [Number] = " & DS.Tables("Ship_A").Rows(i).Item("Number").ToString & " Order By [NumP]", GSQLConnection)
                    Adapt.Fill(DS, "Ship_D")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_D] Where [Number] = " & DS.Tables("Ship_A").Rows(i).Item("Number").ToString & " Order By [NumP]", AccessConnection)
                    AAdapt.Fill(DS, "Ship_D")
                End If
                Bar1.Maximum = DS.Tables("Ship_D").Rows.Count
                For L = 0 To DS.Tables("Ship_D").Rows.Count - 1
                    Add_To_Temp(L, "Ship_D")
                    Bar1.Value = L + 1
                    Application.DoEvents()
                Next L
                DS.Tables("Ship_D").Clear()
                If DatabaseType Then
                    ' Account rows are fetched one code at a time from the live ACC_A table.
                    ' Several shipments can name the same account, so the check below decides
                    ' whether this row still needs copying.
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_A").Rows(i).Item("Code1").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_A").Rows(i).Item("Code1").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                ' The account is copied only when two things hold: Open_Rec on the destination
                ' ACC_A returns 0 for this Code, and the live read found a row. Without this
                ' check, an account shared by several exported shipments would be copied once for
                ' each of them.
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & DS.Tables("Ship_A").Rows(i).Item("Code1").ToString & "'") = 0 And DS.Tables("ACC_A").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_A")
                End If
                ' TDataRc is reused for every destination lookup, so it is closed before the next
                ' code is checked.
                TDataRc.Close()
                DS.Tables("ACC_A").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_A").Rows(i).Item("Code2").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_A").Rows(i).Item("Code2").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & DS.Tables("Ship_A").Rows(i).Item("Code2").ToString & "'") = 0 And DS.Tables("ACC_A").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_A")
                End If
                TDataRc.Close()
                DS.Tables("ACC_A").Clear()
            Next
            ' After all shipments are done, the scratch tables and the four destination recordsets
            ' are released before the packing section reuses them.
            DS.Clear()
            TDataRc1.Close()
            TDataRc2.Close()
            TDataRc3.Close()
            TDataRc4.Close()

            Label1.Text = "جاري نسخ جداول بيانات التعبئة"
            Open_Rec(dbTemp, TDataRc1, "Select * From Ship_E")
            Open_Rec(dbTemp, TDataRc2, "Select * From Ship_F")
            ' TDataRc3 and TDataRc4 are opened on the destination ACC_D and ACC_E tables. Both
            ' tables receive rows inside the packing loop below.
            Open_Rec(dbTemp, TDataRc3, "Select * From ACC_D")
            Open_Rec(dbTemp, TDataRc4, "Select * From ACC_E")
            If DatabaseType Then
                ' Ship_E uses the same SS filter as Ship_A, so only packing rows whose NumErs was
                ' ticked are exported.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E]" & SS & " Order By [Number]", GSQLConnection)
                Adapt.Fill(DS, "Ship_E")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E]" & SS & " Order By [Number]", AccessConnection)
                AAdapt.Fill(DS, "Ship_E")
            End If
            ' For each packing row, the code copies its Ship_F children, three ACC_B entries
            ' (FCode, TCode, OCode), three ACC_A accounts (Code1 to Code3), and the ACC_D header
            ' and ACC_E lines found under Num_G, together with each line's account.
            For i = 0 To DS.Tables("Ship_E").Rows.Count - 1
                Add_To_Temp(i, "Ship_E")
                Bar1.Maximum = DS.Tables("Ship_E").Rows.Count
                Bar1.Value = i + 1
                Application.DoEvents()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_F] Where [Number] = " & DS.Tables("Ship_E").Rows(i).Item("Number").ToString & " Order By [NumP]", GSQLConnection)
                    Adapt.Fill(DS, "Ship_F")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_F] Where [Number] = " & DS.Tables("Ship_E").Rows(i).Item("Number").ToString & " Order By [NumP]", AccessConnection)
                    AAdapt.Fill(DS, "Ship_F")
                End If
                Bar1.Maximum = DS.Tables("Ship_F").Rows.Count
                For J = 0 To DS.Tables("Ship_F").Rows.Count - 1
                    Add_To_Temp(J, "Ship_F")
                    Bar1.Value = J + 1
                    Application.DoEvents()
                Next J
                DS.Tables("Ship_F").Clear()
                If DatabaseType Then
                    ' ACC_B rows follow the same copy-once rule as ACC_A. A code is copied only
                    ' when the destination has no row with it yet and the live read found one.
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("FCode").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_B")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("FCode").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_B")
                End If
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_B Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("FCode").ToString & "'") = 0 And DS.Tables("ACC_B").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_B")
                End If
                TDataRc.Close()
                DS.Tables("ACC_B").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("TCode").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_B")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("TCode").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_B")
                End If
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_B Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("TCode").ToString & "'") = 0 And DS.Tables("ACC_B").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_B")
                End If
                TDataRc.Close()
                DS.Tables("ACC_B").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("OCode").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_B")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("OCode").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_B")
                End If
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_B Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("OCode").ToString & "'") = 0 And DS.Tables("ACC_B").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_B")
                End If
                TDataRc.Close()
                DS.Tables("ACC_B").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code1").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code1").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code1").ToString & "'") = 0 And DS.Tables("ACC_A").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_A")
                End If
                TDataRc.Close()
                DS.Tables("ACC_A").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code2").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code2").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code2").ToString & "'") = 0 And DS.Tables("ACC_A").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_A")
                End If
                TDataRc.Close()
                DS.Tables("ACC_A").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code3").ToString & "'", GSQLConnection)
                    Adapt.Fill(DS, "ACC_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code3").ToString & "'", AccessConnection)
                    AAdapt.Fill(DS, "ACC_A")
                End If
                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & DS.Tables("Ship_E").Rows(i).Item("Code3").ToString & "'") = 0 And DS.Tables("ACC_A").Rows.Count > 0 Then
                    Add_To_Temp(0, "ACC_A")
                End If
                TDataRc.Close()
                DS.Tables("ACC_A").Clear()
                If DatabaseType Then
                    ' Num_G is placed into the SQL without quotes, so it must hold a number. The
                    ' ACC_D and ACC_E rows are both found by that value in their Number column.
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & DS.Tables("Ship_E").Rows(i).Item("Num_G").ToString, GSQLConnection)
                    Adapt.Fill(DS, "ACC_D")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & DS.Tables("Ship_E").Rows(i).Item("Num_G").ToString, AccessConnection)
                    AAdapt.Fill(DS, "ACC_D")
                End If
                ' Only the first ACC_D row found is copied, and the destination is not checked for
                ' an existing copy first, unlike the account tables.
                If DS.Tables("ACC_D").Rows.Count > 0 Then Add_To_Temp(0, "ACC_D")
                DS.Tables("ACC_D").Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DS.Tables("Ship_E").Rows(i).Item("Num_G").ToString, GSQLConnection)
                    Adapt.Fill(DS, "ACC_E")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DS.Tables("Ship_E").Rows(i).Item("Num_G").ToString, AccessConnection)
                    AAdapt.Fill(DS, "ACC_E")
                End If
                Bar1.Maximum = DS.Tables("ACC_E").Rows.Count
                ' Each ACC_E line is copied and then its own account is resolved. The account read
                ' uses the separate ACC_A table, so clearing it inside the loop leaves the ACC_E
                ' rows that K indexes untouched.
                For K = 0 To DS.Tables("ACC_E").Rows.Count - 1
                    Add_To_Temp(K, "ACC_E")
                    Bar1.Value = K + 1
                    Application.DoEvents()
                    If DatabaseType Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("ACC_E").Rows(K).Item("Code").ToString & "'", GSQLConnection)
                        Adapt.Fill(DS, "ACC_A")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & DS.Tables("ACC_E").Rows(K).Item("Code").ToString & "'", AccessConnection)
                        AAdapt.Fill(DS, "ACC_A")
                    End If
                    If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & DS.Tables("ACC_E").Rows(K).Item("Code").ToString & "'") = 0 And DS.Tables("ACC_A").Rows.Count > 0 Then
                        Add_To_Temp(0, "ACC_A")
                    End If
                    TDataRc.Close()
                    DS.Tables("ACC_A").Clear()
                Next K
                ' The ACC_E rows for this packing row are cleared so the next row's Num_G lookup
                ' starts from an empty table.
                DS.Tables("ACC_E").Clear()
            Next
            DS.Clear()
            TDataRc1.Close()
            TDataRc2.Close()
            TDataRc3.Close()
            TDataRc4.Close()
            ' The Items tables are exported only when Check2 is ticked. Items1 is copied in full,
            ' with no SS filter, and each item's Items2 and Items3 rows are copied by its Number.
            If Check2.Checked = True Then
                Label1.Text = "جاري نسخ جداول الأصناف التجارية"
                Open_Rec(dbTemp, TDataRc1, "Select * From Items1")
                Open_Rec(dbTemp, TDataRc2, "Select * From Items2")
                Open_Rec(dbTemp, TDataRc3, "Select * From Items3")
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Items1] Order By [Number]", GSQLConnection)
                    Adapt.Fill(DS, "Items1")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items1] Order By [Number]", AccessConnection)
                    AAdapt.Fill(DS, "Items1")
                End If
                For i = 0 To DS.Tables("Items1").Rows.Count - 1
                    Add_To_Temp(i, "Items1")
                    Bar1.Maximum = DS.Tables("Items1").Rows.Count
                    Bar1.Value = i + 1
                    Application.DoEvents()
                    If DatabaseType Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Items2] Where [Number] = " & DS.Tables("Items1").Rows(i).Item("Number").ToString & " Order By [Num]", GSQLConnection)
                        Adapt.Fill(DS, "Items2")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items2] Where [Number] = " & DS.Tables("Items1").Rows(i).Item("Number").ToString & " Order By [Num]", AccessConnection)
                        AAdapt.Fill(DS, "Items2")
                    End If
                    Bar1.Maximum = DS.Tables("Items2").Rows.Count
                    For J = 0 To DS.Tables("Items2").Rows.Count - 1
                        Add_To_Temp(J, "Items2")
                        Bar1.Value = J + 1
                        Application.DoEvents()
                    Next J
                    ' As in the shipment loop, only the child table is cleared, so Items1 stays
                    ' readable by index i for the rest of the outer loop.
                    DS.Tables("Items2").Clear()
                    If DatabaseType Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Items3] Where [Number] = " & DS.Tables("Items1").Rows(i).Item("Number").ToString & " Order By [Num]", GSQLConnection)
                        Adapt.Fill(DS, "Items3")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Items3] Where [Number] = " & DS.Tables("Items1").Rows(i).Item("Number").ToString & " Order By [Num]", AccessConnection)
                        AAdapt.Fill(DS, "Items3")
                    End If
                    Bar1.Maximum = DS.Tables("Items3").Rows.Count
                    For K = 0 To DS.Tables("Items3").Rows.Count - 1
                        Add_To_Temp(K, "Items3")
                        Bar1.Value = K + 1
                        Application.DoEvents()
                    Next K
                    DS.Tables("Items3").Clear()
                Next
                DS.Clear()
                TDataRc1.Close()
                TDataRc2.Close()
                TDataRc3.Close()
            End If
            ' Closing the connection releases the export file before the success message is shown.
            dbTemp.Close()
            Me.Cursor = Cursors.Default
            MessageBox.Show("تمت عملية التصدير بنجاح", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CmdOk.Enabled = True
            CmdCancel.Enabled = True
            CmdEdit.Enabled = True
            ' The form closes after a completed export, so the buttons are re-enabled only for the
            ' case where the same instance is shown again.
            Me.Close()
            Exit Sub
        End If
        ' Import branch. Nothing is read or written until the user confirms. Answering No falls
        ' through to the plain Exit Sub below with nothing changed.
        If MsgBox("هل أنت متأكد من الاستيراد ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Err.Clear()
            ' SSS.dat in the application folder is a working copy. Any leftover copy is deleted
            ' because the compact step needs a destination that does not yet exist.
            If System.IO.File.Exists(Application.StartupPath & "\SSS.dat") = True Then System.IO.File.Delete(Application.StartupPath & "\SSS.dat")
            dbEngine = CreateObject("JRO.JetEngine")
            ' The chosen file is compacted into SSS.dat and dbTemp is opened on that copy. The
            ' NumCode, NumB and Num_G values written back through the recordsets below therefore
            ' change only the copy, and the user's file is left as it was.
            dbEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FrmMain.OpenFileDialog1.FileName, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\SSS.dat")
            CmdOk.Enabled = False
            CmdCancel.Enabled = False
            CmdEdit.Enabled = False
            If dbTemp.State = 1 Then dbTemp.Close()
            dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\SSS.dat")
            ' As in the export branch, a failure in the delete, compact or open steps ends the
            ' import here, before any live rows are added.
            If Err.Number <> 0 Then GoTo TransferError
            ' Each source ACC_W row is matched against the live table by City alone, and a row is
            ' added only when no live row has that City. Re-importing the same file therefore adds
            ' no duplicate cities.
            Open_Rec(dbTemp, TDataRc1, "Select * From ACC_W Order By [Number]")
            i = 0
            Do While TDataRc1.EOF = False
                Label1.Text = "جاري استيراد جدول المدن والوجهات"
                Bar1.Maximum = TDataRc1.RecordCount
                Bar1.Value = i + 1
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
                    ' Appending "" turns a null field into an empty string, so the parameter
                    ' always has a value. A null City is therefore matched against empty strings
                    ' in the live table.
                    Adapt.SelectCommand.Parameters.AddWithValue("@City", TDataRc1.Fields("City").Value & "")
                    Adapt.Fill(DS, "ACC_W")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@City", TDataRc1.Fields("City").Value & "")
                    AAdapt.Fill(DS, "ACC_W")
                End If
                If DS.Tables("ACC_W").Rows.Count = 0 Then
                    ' The value returned by Add_Rec_Empty is used as the new row's number and
                    ' passed on to Add_To_Data for that same table.
                    T_NumRec = Add_Rec_Empty(17, "ACC_W")
                    Add_To_Data(T_NumRec, "ACC_W")
                End If
                DS.Clear()
                TDataRc1.MoveNext()
                Application.DoEvents()
                i = i + 1
            Loop
            TDataRc1.Close()
            ' Each source shipment is matched in the live Ship_A table by NumErs. If it is already
            ' there, its live Number is reused and its children are not imported again. If not,
            ' its accounts are resolved and the header and its Ship_B, Ship_C and Ship_D rows are
            ' added under a new number. Its packing rows are handled in both cases.
            Open_Rec(dbTemp, TDataRc1, "Select * From Ship_A Order By [Number]")
            i = 0
            Do While TDataRc1.EOF = False
                Label1.Text = "جاري استيراد جداول إرساليات الشحن"
                Bar1.Maximum = TDataRc1.RecordCount
                Bar1.Value = i + 1
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_A] Where [NumErs] = @NumErs", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@NumErs", TDataRc1.Fields("NumErs").Value & "")
                    Adapt.Fill(DS, "Ship_A")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A] Where [NumErs] = ?", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@NumErs", TDataRc1.Fields("NumErs").Value & "")
                    AAdapt.Fill(DS, "Ship_A")
                End If
                If DS.Tables("Ship_A").Rows.Count > 0 Then
                    ' NumInv holds the live shipment number. The packing rows below use it both to
                    ' find and to link their Ship_E records.
                    NumInv = DS.Tables("Ship_A").Rows(0).Item("Number").ToString
                Else
                    ' Account resolution for Code1. A live ACC_A row matching both Code and Name
                    ' supplies NumCode1. Otherwise, if the working copy holds an account with that
                    ' Code, a new live account is created from it and NumCode1 points to the new
                    ' row. If neither is found, NumCode1 is set to 0.
                    If DatabaseType Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [Name] = @Name", GSQLConnection)
                        Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc1.Fields("Code1").Value & "")
                        Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc1.Fields("Name1").Value & "")
                        Adapt.Fill(DS, "ACC_A")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [Name] = ?", AccessConnection)
                        ' OLE DB binds ? placeholders by position, not by name, so these
                        ' parameters must be added in the same order as the ? marks in the SQL.
                        AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc1.Fields("Code1").Value & "")
                        AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc1.Fields("Name1").Value & "")
                        AAdapt.Fill(DS, "ACC_A")
                    End If
                    If DS.Tables("ACC_A").Rows.Count > 0 Then
                        ' The resolved live number is written back into the working-copy row
                        ' before the shipment header is added below, so the header is stored with
                        ' live account numbers rather than the source file's.
                        TDataRc1.Fields("NumCode1").Value = DS.Tables("ACC_A").Rows(0).Item("Number").ToString
                        TDataRc1.Update()
                    Else
                        ' A live account with the same Code but a different Name does not match
                        ' the read above. It goes down this branch, so a new account is created as
                        ' long as the working copy has that Code.
                        If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & Sql_Text(TDataRc1.Fields("Code1").Value) & "'") > 0 Then
                            ' The value returned by Add_Rec_Empty becomes both the new account's
                            ' number and the NumCode1 value stored on the shipment.
                            tNumInv = Add_Rec_Empty(10, "ACC_A")
                            Add_To_Data(tNumInv, "ACC_A")
                            TDataRc1.Fields("NumCode1").Value = tNumInv
                            TDataRc1.Update()
                        Else
                            TDataRc1.Fields("NumCode1").Value = 0
                            TDataRc1.Update()
                        End If
                        TDataRc.Close()
                    End If
                    DS.Tables("ACC_A").Clear()
                    If DatabaseType Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [Name] = @Name", GSQLConnection)
                        Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc1.Fields("Code2").Value & "")
                        Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc1.Fields("Name2").Value & "")
                        Adapt.Fill(DS, "ACC_A")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [Name] = ?", AccessConnection)
                        AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc1.Fields("Code2").Value & "")
                        AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc1.Fields("Name2").Value & "")
                        AAdapt.Fill(DS, "ACC_A")
                    End If
                    If DS.Tables("ACC_A").Rows.Count > 0 Then
                        TDataRc1.Fields("NumCode2").Value = DS.Tables("ACC_A").Rows(0).Item("Number").ToString
                        TDataRc1.Update()
                    Else
                        If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & Sql_Text(TDataRc1.Fields("Code2").Value) & "'") > 0 Then
                            tNumInv = Add_Rec_Empty(10, "ACC_A")
                            Add_To_Data(tNumInv, "ACC_A")
                            TDataRc1.Fields("NumCode2").Value = tNumInv
                            TDataRc1.Update()
                        Else
                            TDataRc1.Fields("NumCode2").Value = 0
                            TDataRc1.Update()
                        End If
                        TDataRc.Close()
                    End If
                    DS.Tables("ACC_A").Clear()
                    ' NumInv now holds the new live shipment number. The Ship_B, Ship_C and Ship_D
                    ' rows are read by the source Number but added under NumInv, which moves them
                    ' onto the live key.
                    NumInv = Add_Rec_Empty(1, "Ship_A")
                    Add_To_Data(NumInv, "Ship_A")
                    ' TDataRc1.Fields("Number") is the key from the source file, not the live one.
                    ' It is used only to find this shipment's children in the working copy.
                    Open_Rec(dbTemp, TDataRc2, "Select * From Ship_B Where [Number] = " & TDataRc1.Fields("Number").Value & " Order By [NumP]")
                    Bar1.Maximum = TDataRc2.RecordCount
                    J = 0
                    Do While TDataRc2.EOF = False
                        Add_To_Data(NumInv, "Ship_B")
                        Bar1.Value = J + 1
                        Application.DoEvents()
                        TDataRc2.MoveNext()
                        J = J + 1
                    Loop
                    TDataRc2.Close()
                    Open_Rec(dbTemp, TDataRc2, "Select * From Ship_C Where [Number] = " & TDataRc1.Fields("Number").Value & " Order By [NumP]")
                    Bar1.Maximum = TDataRc2.RecordCount
                    J = 0
                    Do While TDataRc2.EOF = False
                        Add_To_Data(NumInv, "Ship_C")
                        Bar1.Value = J + 1
                        Application.DoEvents()
                        TDataRc2.MoveNext()
                        J = J + 1
                    Loop
                    TDataRc2.Close()
                    Open_Rec(dbTemp, TDataRc2, "Select * From Ship_D Where [Number] = " & TDataRc1.Fields("Number").Value & " Order By [NumP]")
                    Bar1.Maximum = TDataRc2.RecordCount
                    J = 0
                    Do While TDataRc2.EOF = False
                        Add_To_Data(NumInv, "Ship_D")
                        Bar1.Value = J + 1
                        Application.DoEvents()
                        TDataRc2.MoveNext()
                        J = J + 1
                    Loop
                    TDataRc2.Close()
                End If
                ' Only Ship_A is cleared here. ACC_A was already cleared after each lookup, and
                ' the Ship_E pass below fills its own tables.
                DS.Tables("Ship_A").Clear()
                J = 0
                Label1.Text = "جاري استيراد جداول بيانات التعبئة"
                ' Packing rows are found in the working copy by the shipment's NumErs, with quotes
                ' doubled by Sql_Text. For example, O'Neil becomes O''Neil. They are processed in
                ' NumB order.
                If Open_Rec(dbTemp, TDataRc2, "Select * From Ship_E Where [NumErs] = '" & Sql_Text(TDataRc1.Fields("NumErs").Value) & "' Order By [NumB]") > 0 Then
                    Do While TDataRc2.EOF = False
                        Bar1.Maximum = TDataRc2.RecordCount
                        Bar1.Value = J + 1
                        If DatabaseType Then
                            ' A packing row counts as already imported when the live Ship_E has a
                            ' row with the same NumInv, FromTard and ToTard. NumInv is a live
                            ' number, so it goes into the SQL directly, while the two Tard values
                            ' are passed as parameters.
                            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E] Where [NumInv] = " & NumInv & " And [FromTard] = @FromTard And [ToTard] = @ToTard", GSQLConnection)
                            Adapt.SelectCommand.Parameters.AddWithValue("@FromTard", TDataRc2.Fields("FromTard").Value)
                            Adapt.SelectCommand.Parameters.AddWithValue("@ToTard", TDataRc2.Fields("ToTard").Value)
                            Adapt.Fill(DS, "Ship_E")
                        Else
                            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E] Where [NumInv] = " & NumInv & " And [FromTard] = ? And [ToTard] = ?", AccessConnection)
                            AAdapt.SelectCommand.Parameters.AddWithValue("@FromTard", TDataRc2.Fields("FromTard").Value)
                            AAdapt.SelectCommand.Parameters.AddWithValue("@ToTard", TDataRc2.Fields("ToTard").Value)
                            AAdapt.Fill(DS, "Ship_E")
                        End If
                        ' The branch below runs only for packing rows that are new to the live
                        ' database. It resolves the accounts, rebuilds the voucher and inserts the
                        ' Ship_E and Ship_F rows. The Else branch only takes the existing row's
                        ' number.
                        If DS.Tables("Ship_E").Rows.Count = 0 Then
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = @Code And [NameA] = @Name", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("FCode").Value & "")
                                Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("FNameA").Value & "")
                                Adapt.Fill(DS, "ACC_B")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = ? And [NameA] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("FCode").Value & "")
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("FNameA").Value & "")
                                AAdapt.Fill(DS, "ACC_B")
                            End If
                            ' ACC_B entries are matched on Code and NameA. When nothing matches, a
                            ' new live entry is added only if the working copy has that Code.
                            ' Unlike ACC_A, no number is written back to the packing row.
                            If DS.Tables("ACC_B").Rows.Count = 0 Then
                                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_B Where [Code] = '" & Sql_Text(TDataRc2.Fields("FCode").Value) & "'") > 0 Then
                                    tNumInv = Add_Rec_Empty(19, "ACC_B")
                                    Add_To_Data(tNumInv, "ACC_B")
                                End If
                                TDataRc.Close()
                            End If
                            DS.Tables("ACC_B").Clear()
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = @Code And [NameA] = @Name", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("TCode").Value & "")
                                Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("TNameA").Value & "")
                                Adapt.Fill(DS, "ACC_B")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = ? And [NameA] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("TCode").Value & "")
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("TNameA").Value & "")
                                AAdapt.Fill(DS, "ACC_B")
                            End If
                            If DS.Tables("ACC_B").Rows.Count = 0 Then
                                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_B Where [Code] = '" & Sql_Text(TDataRc2.Fields("TCode").Value) & "'") > 0 Then
                                    tNumInv = Add_Rec_Empty(19, "ACC_B")
                                    Add_To_Data(tNumInv, "ACC_B")
                                End If
                                TDataRc.Close()
                            End If
                            DS.Tables("ACC_B").Clear()
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_B] Where [Code] = @Code And [NameA] = @Name", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("OCode").Value & "")
                                Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("ONameA").Value & "")
                                Adapt.Fill(DS, "ACC_B")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_B] Where [Code] = ? And [NameA] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("OCode").Value & "")
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("ONameA").Value & "")
                                AAdapt.Fill(DS, "ACC_B")
                            End If
                            If DS.Tables("ACC_B").Rows.Count = 0 Then
                                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_B Where [Code] = '" & Sql_Text(TDataRc2.Fields("OCode").Value) & "'") > 0 Then
                                    tNumInv = Add_Rec_Empty(19, "ACC_B")
                                    Add_To_Data(tNumInv, "ACC_B")
                                End If
                                TDataRc.Close()
                            End If
                            DS.Tables("ACC_B").Clear()
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [Name] = @Name", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("Code1").Value & "")
                                Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("Name1").Value & "")
                                Adapt.Fill(DS, "ACC_A")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [Name] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("Code1").Value & "")
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("Name1").Value & "")
                                AAdapt.Fill(DS, "ACC_A")
                            End If
                            ' The same three-way resolution used for shipment accounts applies to
                            ' Code1 to Code3 here. A match by Code and Name gives the live number,
                            ' a source-only Code creates a new account, and anything else stores
                            ' 0.
                            If DS.Tables("ACC_A").Rows.Count > 0 Then
                                TDataRc2.Fields("NumCode1").Value = DS.Tables("ACC_A").Rows(0).Item("Number").ToString
                                TDataRc2.Update()
                            Else
                                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & Sql_Text(TDataRc2.Fields("Code1").Value) & "'") > 0 Then
                                    tNumInv = Add_Rec_Empty(10, "ACC_A")
                                    Add_To_Data(tNumInv, "ACC_A")
                                    TDataRc2.Fields("NumCode1").Value = tNumInv
                                    TDataRc2.Update()
                                Else
                                    TDataRc2.Fields("NumCode1").Value = 0
                                    TDataRc2.Update()
                                End If
                                TDataRc.Close()
                            End If
                            DS.Tables("ACC_A").Clear()
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [Name] = @Name", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("Code2").Value & "")
                                Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("Name2").Value & "")
                                Adapt.Fill(DS, "ACC_A")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [Name] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("Code2").Value & "")
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("Name2").Value & "")
                                AAdapt.Fill(DS, "ACC_A")
                            End If
                            If DS.Tables("ACC_A").Rows.Count > 0 Then
                                TDataRc2.Fields("NumCode2").Value = DS.Tables("ACC_A").Rows(0).Item("Number").ToString
                                TDataRc2.Update()
                            Else
                                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & Sql_Text(TDataRc2.Fields("Code2").Value) & "'") > 0 Then
                                    tNumInv = Add_Rec_Empty(10, "ACC_A")
                                    Add_To_Data(tNumInv, "ACC_A")
                                    TDataRc2.Fields("NumCode2").Value = tNumInv
                                    TDataRc2.Update()
                                Else
                                    TDataRc2.Fields("NumCode2").Value = 0
                                    TDataRc2.Update()
                                End If
                                TDataRc.Close()
                            End If
                            DS.Tables("ACC_A").Clear()
                            If DatabaseType Then
                                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [Name] = @Name", GSQLConnection)
                                Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("Code3").Value & "")
                                Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("Name3").Value & "")
                                Adapt.Fill(DS, "ACC_A")
                            Else
                                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [Name] = ?", AccessConnection)
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc2.Fields("Code3").Value & "")
                                AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc2.Fields("Name3").Value & "")
                                AAdapt.Fill(DS, "ACC_A")
                            End If
                            If DS.Tables("ACC_A").Rows.Count > 0 Then
                                TDataRc2.Fields("NumCode3").Value = DS.Tables("ACC_A").Rows(0).Item("Number").ToString
                                TDataRc2.Update()
                            Else
                                If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & Sql_Text(TDataRc2.Fields("Code3").Value) & "'") > 0 Then
                                    tNumInv = Add_Rec_Empty(10, "ACC_A")
                                    Add_To_Data(tNumInv, "ACC_A")
                                    TDataRc2.Fields("NumCode3").Value = tNumInv
                                    TDataRc2.Update()
                                Else
                                    TDataRc2.Fields("NumCode3").Value = 0
                                    TDataRc2.Update()
                                End If
                                TDataRc.Close()
                            End If
                            DS.Tables("ACC_A").Clear()
                            ' NumB and NumInv are passed in here. The value NumB holds afterwards
                            ' is what gets stored in the packing row's NumB field before the row
                            ' is added.
                            Read_NumRec_Ship_E("", "", NumB, NumInv)
                            ' The new Ship_E number is reserved before the voucher is built,
                            ' because the voucher's NumInv field is set to this number.
                            T_NumRec = Add_Rec_Empty(5, "Ship_E")
                            ' When the working copy has an ACC_D header for Num_G, a new live
                            ' header is created (NumQ). Its fields are then set with Data_UpDate,
                            ' copying the source values and fixing NoInv, Betwen, Code, Send,
                            ' NumInv and SSend. Numbers go through CDbl, dates through Format with
                            ' S_Date, and text through Sql_Text.
                            If Open_Rec(dbTemp, TDataRc3, "Select * From ACC_D Where [Number] = " & TDataRc2.Fields("Num_G").Value) > 0 Then
                                Read_NumB_ACC_D("بيان تعبئة", NumB1, "")
                                NumQ = Add_Rec_Empty(12, "ACC_D")
                                Data_UpDate("ACC_D", "[NoInv] = 'بيان تعبئة', [Betwen] = 0, [NumB] = " & NumB1 & ", [Code] = 3, " & _
                                "[Date] = '" & Sql_Text(Format(TDataRc3.Fields("Date").Value, S_Date)) & "', " & _
                                "[NumRec] = '" & Sql_Text(TDataRc3.Fields("NumRec").Value) & "', " & _
                                "[Maden] = " & CDbl(TDataRc3.Fields("Maden").Value) & ", " & _
                                "[Daen] = " & CDbl(TDataRc3.Fields("Daen").Value) & ", " & _
                                "[Money] = '" & Sql_Text(TDataRc3.Fields("Money").Value) & "', " & _
                                "[RMoney] = '" & Sql_Text(TDataRc3.Fields("RMoney").Value) & "', " & _
                                "[SolM] = " & CDbl(TDataRc3.Fields("SolM").Value) & ", " & _
                                "[Note] = '" & Sql_Text(TDataRc3.Fields("Note").Value) & "', " & _
                                "[Send] = " & Change_To_String(True) & ", " & _
                                "[NumInv] = " & T_NumRec & ", [SSend] = 'مرحل', " & _
                                "[UserName] = '" & Sql_Text(TDataRc3.Fields("UserName").Value) & "', " & _
                                "[LastDate] = '" & Sql_Text(Format(TDataRc3.Fields("LastDate").Value, S_Date)) & "'", " Where [Number] = " & NumQ)
                            Else
                                ' With no source header, NumQ is 0. The ACC_E lines below are then
                                ' added under 0, and the packing row's Num_G becomes 0.
                                NumQ = 0
                            End If
                            TDataRc3.Close()
                            ' Each voucher line has its account resolved and written to NumCode.
                            ' It is then added under the new header NumQ, and Make_HR is called
                            ' with the side that holds the amount.
                            If Open_Rec(dbTemp, TDataRc3, "Select * From ACC_E Where [Number] = " & TDataRc2.Fields("Num_G").Value & " Order By [Num]") > 0 Then
                                Bar1.Maximum = TDataRc3.RecordCount
                                K = 0
                                Do While TDataRc3.EOF = False
                                    If DatabaseType Then
                                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [Name] = @Name", GSQLConnection)
                                        Adapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc3.Fields("Code").Value & "")
                                        Adapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc3.Fields("Name").Value & "")
                                        Adapt.Fill(DS, "ACC_A")
                                    Else
                                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [Name] = ?", AccessConnection)
                                        AAdapt.SelectCommand.Parameters.AddWithValue("@Code", TDataRc3.Fields("Code").Value & "")
                                        AAdapt.SelectCommand.Parameters.AddWithValue("@Name", TDataRc3.Fields("Name").Value & "")
                                        AAdapt.Fill(DS, "ACC_A")
                                    End If
                                    If DS.Tables("ACC_A").Rows.Count > 0 Then
                                        TDataRc3.Fields("NumCode").Value = DS.Tables("ACC_A").Rows(0).Item("Number").ToString
                                        TDataRc3.Update()
                                    Else
                                        If Open_Rec(dbTemp, TDataRc, "Select * From ACC_A Where [Code] = '" & Sql_Text(TDataRc3.Fields("Code").Value) & "'") > 0 Then
                                            tNumInv = Add_Rec_Empty(10, "ACC_A")
                                            Add_To_Data(tNumInv, "ACC_A")
                                            TDataRc3.Fields("NumCode").Value = tNumInv
                                            TDataRc3.Update()
                                        Else
                                            TDataRc3.Fields("NumCode").Value = 0
                                            TDataRc3.Update()
                                        End If
                                        TDataRc.Close()
                                    End If
                                    DS.Tables("ACC_A").Clear()
                                    Add_To_Data(NumQ, "ACC_E")
                                    ' A non-zero Maden chooses the debit call. For example, Maden
                                    ' 150 with Daen 0 calls Make_HR(150, SolM, Money, True, Code),
                                    ' while Maden 0 with Daen 80 calls Make_HR(80, SolM, Money,
                                    ' False, Code).
                                    If TDataRc3.Fields("Maden").Value <> 0 Then
                                        Make_HR(TDataRc3.Fields("Maden").Value, TDataRc3.Fields("SolM").Value, TDataRc3.Fields("Money").Value, True, TDataRc3.Fields("Code").Value)
                                    Else
                                        Make_HR(TDataRc3.Fields("Daen").Value, TDataRc3.Fields("SolM").Value, TDataRc3.Fields("Money").Value, False, TDataRc3.Fields("Code").Value)
                                    End If
                                    Bar1.Value = K + 1
                                    Application.DoEvents()
                                    TDataRc3.MoveNext()
                                    K = K + 1
                                Loop
                            End If
                            TDataRc3.Close()
                            ' NumB and the new voucher number are written into the working-copy
                            ' row before it is added, so the live Ship_E record stores these
                            ' values instead of the source file's.
                            TDataRc2.Fields("NumB").Value = NumB
                            TDataRc2.Fields("Num_G").Value = NumQ
                            TDataRc2.Update()
                            Add_To_Data(T_NumRec, "Ship_E")
                            ' Ship_F rows are read by the packing row's source Number and added
                            ' under T_NumRec, the new live Ship_E number.
                            Open_Rec(dbTemp, TDataRc3, "Select * From Ship_F Where [Number] = " & TDataRc2.Fields("Number").Value & " Order By [NumP]")
                            Bar1.Maximum = TDataRc3.RecordCount
                            K = 0
                            Do While TDataRc3.EOF = False
                                Add_To_Data(T_NumRec, "Ship_F")
                                Bar1.Value = K + 1
                                Application.DoEvents()
                                TDataRc3.MoveNext()
                                K = K + 1
                            Loop
                            TDataRc3.Close()
                        Else
                            ' For a packing row that already exists, nothing is inserted. Val
                            ' turns the live row's Number into the value held in T_NumRec.
                            T_NumRec = Val(DS.Tables("Ship_E").Rows(0).Item("Number").ToString)
                        End If
                        DS.Tables("Ship_E").Clear()
                        J = J + 1
                        TDataRc2.MoveNext()
                        Application.DoEvents()
                    Loop
                End If
                TDataRc2.Close()
                TDataRc1.MoveNext()
                Application.DoEvents()
                i = i + 1
            Loop
            TDataRc1.Close()
            ' With Check2 ticked, every Items1 row in the file is added as a new live item without
            ' any existence check. Its Items2 and Items3 rows follow under the new number from
            ' Add_Rec_Empty.
            If Check2.Checked = True Then
                Open_Rec(dbTemp, TDataRc1, "Select * From Items1")
                i = 0
                Do While TDataRc1.EOF = False
                    Label1.Text = "جاري استيراد جداول الأصناف التجارية"
                    Bar1.Maximum = TDataRc1.RecordCount
                    Bar1.Value = i + 1
                    T_NumRec = Add_Rec_Empty(3, "Items1")
                    Add_To_Data(T_NumRec, "Items1")
                    ' The source Number selects the children in the working copy, while T_NumRec
                    ' is the live key they are added under.
                    Open_Rec(dbTemp, TDataRc2, "Select * From Items2 Where [Number] = " & TDataRc1.Fields("Number").Value & " Order By [Num]")
                    Bar1.Maximum = TDataRc2.RecordCount
                    J = 0
                    Do While TDataRc2.EOF = False
                        Add_To_Data(T_NumRec, "Items2")
                        Bar1.Value = J + 1
                        Application.DoEvents()
                        TDataRc2.MoveNext()
                        J = J + 1
                    Loop
                    TDataRc2.Close()
                    Open_Rec(dbTemp, TDataRc2, "Select * From Items3 Where [Number] = " & TDataRc1.Fields("Number").Value & " Order By [Num]")
                    Bar1.Maximum = TDataRc2.RecordCount
                    J = 0
                    Do While TDataRc2.EOF = False
                        Add_To_Data(T_NumRec, "Items3")
                        Bar1.Value = J + 1
                        Application.DoEvents()
                        TDataRc2.MoveNext()
                        J = J + 1
                    Loop
                    TDataRc2.Close()
                    TDataRc1.MoveNext()
                    Application.DoEvents()
                    i = i + 1
                Loop
                TDataRc1.Close()
            End If
            ' The connection on SSS.dat is closed before the file is deleted, because the delete
            ' cannot remove a file that is still open.
            dbTemp.Close()
            Me.Cursor = Cursors.Default
            System.IO.File.Delete(Application.StartupPath & "\SSS.dat")
            MessageBox.Show("تمت عملية الإستيراد بنجاح", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CmdOk.Enabled = True
            CmdCancel.Enabled = True
            CmdEdit.Enabled = True
            Me.Close()
            Exit Sub
        End If
        ' Reached only when the import confirmation is answered No. Without this line, that case
        ' would fall into TransferError and show an empty error message.
        Exit Sub
' Error exit for the export and import paths. It restores the cursor, shows the pending error's
' description and re-enables the buttons. The form stays open so the user can try again.
TransferError:
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        CmdOk.Enabled = True
        CmdCancel.Enabled = True
        CmdEdit.Enabled = True
    End Sub

    ''' <summary>
    ''' Prepares a value for a single-quoted SQL literal. Appending "" turns Nothing or a database
    ''' null into an empty string, and each single quote is doubled. For example, "O'Hara" becomes
    ''' "O''Hara".
    ''' </summary>
    Private Function Sql_Text(ByVal Value As Object) As String
        Return Replace(Value & "", "'", "''")
    End Function
End Class
