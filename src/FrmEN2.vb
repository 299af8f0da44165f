' Edits one Ship_G record, identified by NumRec (its Number, or 0 for a new record), together with
' a grid of Ship_E_F rows linked to it through F_Num_G. Fill_Card loads the header fields and then
' Ref reloads the grid. Typing in grid column 0 or 1 opens the floating Text1 box through
' pEditGrid and Activation_Item, and PSetCellValue commits it through Check_Wafa lookups that fill
' rows and call SumNumbers. Saving runs S_Save, then Is_Older, then SS_Save. Every query takes the
' SqlClient path when DatabaseType is True and the OleDb path otherwise, and all of them share the
' one DS DataSet, which is cleared after each use.
Imports System.Data.SqlClient
Imports System.data.OleDb

Public Class FrmEN2
    ''' <summary>
    ''' Ok carries the result of Is_Older and SS_Save back to S_Save and to the New and Exit
    ''' handlers. DS is shared by every query in the form, so each user must clear it, or the next
    ''' Fill appends to old rows. LastCol and LastRow remember the cell that the Text1 box covers.
    ''' </summary>
    Dim Ok As Boolean, DS As New DataSet, Adapt As New SqlDataAdapter, LastCol As Integer, LastRow As Integer
    ''' <summary>
    ''' NumRec is the Number of the Ship_G row being edited, and 0 while the card is new. NumB comes
    ''' from Read_NumRec_Ship_G or from the loaded row, and it is written back on save.
    ''' </summary>
    Dim NumRec As Integer, NumB As Integer, i As Integer, j As Integer
    ''' <summary>
    ''' bDoNotEdit is True while Text1 is open over a cell. bF2Key is True only during a pEditGrid
    ''' call made from the F2 key.
    ''' </summary>
    Dim bDoNotEdit As Boolean, AAdapt As New OleDbDataAdapter, bF2Key As Boolean
    ''' <summary>
    ''' Gives fixed widths to columns 0–3 and 5–9 and lets column 4 take the remaining width;
    ''' columns 10–17 are left as they are. Under Resume Next, a missing column is simply skipped.
    ''' </summary>
    Private Sub DG_Size()
        On Error Resume Next
        With DG
            .Columns(0).Width = 80
            .Columns(1).Width = 60
            .Columns(2).Width = 60
            .Columns(3).Width = 60
            .Columns(5).Width = 60
            .Columns(6).Width = 60
            .Columns(7).Width = 60
            .Columns(8).Width = 70
            .Columns(9).Width = 150
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    Private Sub Ref()
        On Error Resume Next
        With DG
            ' RowCount is read once when the loop starts, and row 0 is removed that many times,
            ' which empties the grid before it is reloaded.
            For i As Integer = 0 To .RowCount - 1
                DG.Rows.RemoveAt(0)
            Next i
            If DatabaseType Then
                ' The F_Num_G <> 0 test means a new card (NumRec 0) returns no rows and starts
                ' with an empty grid.
                Adapt = New SqlDataAdapter("SELECT * FROM Ship_E_F Where F_Num_G = " & NumRec & " And F_Num_G <> 0 Order By [City], [NumErs], [FromTard], [NumP]", GSQLConnection)
                Adapt.Fill(DS, "Ship_E_F")
                Call DG_Size()
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_E_F Where F_Num_G = " & NumRec & " And F_Num_G <> 0 Order By [City], [NumErs], [FromTard], [NumP]", AccessConnection)
                AAdapt.Fill(DS, "Ship_E_F")
                Call DG_Size()
            End If
            ' Copies each row into fixed column positions. SS_Save, SumNumbers and Check_Wafa read
            ' columns 1–3, 7, 10–14 and 17 by index, so this order must stay the same as theirs.
            For i As Integer = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                .RowCount += 1
                .Item(0, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumErs").ToString
                .Item(1, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("FrmTrd").ToString
                .Item(2, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("ToTrd").ToString
                .Item(3, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumTrd").ToString
                .Item(4, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("DescA").ToString
                .Item(5, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("SNum").ToString
                .Item(6, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("TypeA").ToString
                .Item(7, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("SKgOne").ToString
                .Item(8, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("SolAll").ToString
                .Item(9, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("FNameA").ToString
                .Item(10, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Number").ToString
                .Item(11, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumP").ToString
                .Item(12, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("First").ToString
                .Item(13, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Code").ToString
                .Item(14, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum07").ToString
                .Item(15, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum08").ToString
                .Item(16, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum09").ToString
                .Item(17, i).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum03").ToString
            Next i
            ' Adds 50 blank rows below the loaded ones so the user has empty lines to type new
            ' entries into.
            .RowCount += 50
            ' Clears the rows so the next Ref or lookup doesn't append to them.
            DS.Tables("Ship_E_F").Clear()
        End With
    End Sub
    ''' <summary>
    ''' Resolves what was typed into column 0 or 1 of Row, in one of three cases. In column 0 with a
    ''' zero column 1, it checks Ship_A. In column 0 with a FrmTrd already in column 1, it checks
    ''' unassigned Ship_E_F rows that start at that FrmTrd. In column 1 with column 0 filled, it
    ''' fetches every unassigned Ship_E_F row whose FrmTrd..ToTrd range contains the typed number
    ''' and spreads them over the grid.
    ''' </summary>
    Private Sub Check_Wafa(ByVal TextValue As String, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        With DG
            ' Val of an empty cell is 0, so a blank column 1 takes this branch.
            If Col = 0 And TextValue <> "" And Val(.Item(1, Row).Value) = 0 Then
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [NumErs] = @NumErs And [Locked] = 'X'", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@NumErs", TextValue)
                    Adapt.Fill(DS, "Ship_A")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [NumErs] = ? And [Locked] = 'X'", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@NumErs", TextValue)
                    AAdapt.Fill(DS, "Ship_A")
                End If
                ' The cell changes only when a match exists, and then it gets the database's own
                ' NumErs text. Nothing else copies Text1 into the grid, so unmatched input is
                ' dropped and the cell keeps its earlier value.
                If DS.Tables("Ship_A").Rows.Count > 0 Then .Item(0, Row).Value = DS.Tables("Ship_A").Rows(0).Item("NumErs").ToString
                ' DS.Clear empties every table in DS, not only Ship_A.
                DS.Clear()
            ElseIf Col = 0 And TextValue <> "" And Val(.Item(1, Row).Value) <> 0 Then
                If DatabaseType Then
                    ' Only rows with F_Num_G = 0 are matched, so rows already attached elsewhere
                    ' aren't offered again.
                    Adapt = New SqlDataAdapter("SELECT * FROM Ship_E_F Where [NumErs] = @NumErs And [F_Num_G] = 0 And [FrmTrd] = " & Val(.Item(1, Row).Value) & " And [Locked] = 'X'", GSQLConnection)
                    Adapt.SelectCommand.Parameters.AddWithValue("@NumErs", TextValue)
                    Adapt.Fill(DS, "Ship_E_F")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_E_F Where [NumErs] = ? And [F_Num_G] = 0 And [FrmTrd] = " & Val(.Item(1, Row).Value) & " And [Locked] = 'X'", AccessConnection)
                    AAdapt.SelectCommand.Parameters.AddWithValue("@NumErs", TextValue)
                    AAdapt.Fill(DS, "Ship_E_F")
                End If
                If DS.Tables("Ship_E_F").Rows.Count > 0 Then .Item(0, Row).Value = DS.Tables("Ship_E_F").Rows(0).Item("NumErs").ToString
                DS.Clear()
            Else
                If Col = 1 And TextValue <> "" And .Item(0, Row).Value <> "" Then
                    If DatabaseType Then
                        ' Example: typing 15 with a NumErs in column 0 matches a row whose range
                        ' is 10..20 but not one whose range is 16..20. Non-numeric text gives Val
                        ' 0. The Order By decides which match lands on the current line.
                        Adapt = New SqlDataAdapter("SELECT * FROM Ship_E_F Where [NumErs] = @NumErs And [F_Num_G] = 0 And [FrmTrd] <= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & " And [Locked] = 'X' Order By [FrmTrd], [First] DESC, [NumP]", GSQLConnection)
                        Adapt.SelectCommand.Parameters.AddWithValue("@NumErs", .Item(0, Row).Value)
                        Adapt.Fill(DS, "Ship_E_F")
                    Else
                        AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_E_F Where [NumErs] = ? And [F_Num_G] = 0 And [FrmTrd] " & "<= " & Val(TextValue) & " And [ToTrd] >= " & Val(TextValue) & " And [Locked] = 'X' Order By [FrmTrd], [First] DESC, [NumP]", AccessConnection)
                        AAdapt.SelectCommand.Parameters.AddWithValue("@NumErs", .Item(0, Row).Value)
                        AAdapt.Fill(DS, "Ship_E_F")
                    End If
                    If DS.Tables("Ship_E_F").Rows.Count > 0 Then
                        ' The first match overwrites the current row. Each later match inserts a
                        ' new row below it, so three matches fill Row, Row+1 and Row+2 and push
                        ' existing rows down. The last match inserts nothing, so no stray empty
                        ' line appears.
                        For i As Integer = 0 To DS.Tables("Ship_E_F").Rows.Count - 1
                            .Item(0, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumErs").ToString
                            .Item(1, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("FrmTrd").ToString
                            .Item(2, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("ToTrd").ToString
                            .Item(3, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumTrd").ToString
                            .Item(4, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("DescA").ToString
                            .Item(5, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("SNum").ToString
                            .Item(6, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("TypeA").ToString
                            .Item(7, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("SKgOne").ToString
                            .Item(8, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("SolAll").ToString
                            .Item(9, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("FNameA").ToString
                            .Item(10, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("Number").ToString
                            .Item(11, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("NumP").ToString
                            .Item(12, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("First").ToString
                            .Item(13, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("Code").ToString
                            .Item(14, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum07").ToString
                            .Item(15, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum08").ToString
                            .Item(16, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum09").ToString
                            .Item(17, Row).Value = DS.Tables("Ship_E_F").Rows(i).Item("Sum03").ToString
                            If i < DS.Tables("Ship_E_F").Rows.Count - 1 Then
                                Row += 1
                                DG.Rows.Insert(Row)
                                ' Moving the current cell along means that after the lookup the
                                ' current row is the last filled one, and the Enter handling in
                                ' Text1_KeyDown continues below the whole group.
                                DG.CurrentCell = DG.Rows(Row).Cells(DG.CurrentCell.ColumnIndex)
                            End If
                        Next i
                        ' Totals are recomputed only on this column-1 path, because only this path
                        ' fills whole rows.
                        Call SumNumbers()
                    End If
                    DS.Clear()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Commits the floating editor. Only columns 0 and 1 trigger a lookup. Text1 is then hidden and
    ''' bDoNotEdit cleared, so further grid clicks no longer commit; if Text1 was already hidden,
    ''' only the flag is reset.
    ''' </summary>
    Private Sub PSetCellValue(ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        If Text1.Visible = True Then
            If Col = 0 Or Col = 1 Then Call Check_Wafa(Text1.Text, Col, Row)
            Text1.Visible = False
        End If
        bDoNotEdit = False
    End Sub
    ''' <summary>
    ''' Places Text1 over the current cell and records LastRow and LastCol. The later commit then
    ''' applies to this cell even if the grid selection moves before it.
    ''' </summary>
    Private Sub Activation_Item()
        On Error Resume Next
        Dim cel As DataGridViewCell, rect As Rectangle
        bDoNotEdit = True
        LastRow = DG.CurrentCell.RowIndex : LastCol = DG.CurrentCell.ColumnIndex : cel = DG.CurrentCell
        rect = DG.GetCellDisplayRectangle(cel.ColumnIndex, cel.RowIndex, True)
        Text1.Size = DG.CurrentCell.Size
        ' Mirrors the cell's horizontal offset across the grid width, as in a right-to-left
        ' layout. Example: with DG.Left 10, DG.Width 500, rect.Left 100 and rect.Width 60,
        ' Text1.Left = 500 − 60 − 100 + 10 = 350.
        Text1.Left = DG.Width - rect.Width - rect.Left + DG.Left
        Text1.Top = rect.Top + DG.Top
        Text1.BackColor = DG.CurrentCell.Style.BackColor
        Text1.ForeColor = DG.CurrentCell.Style.ForeColor
        Text1.Visible = True
        Text1.Focus()
    End Sub
    ''' <summary>
    ''' Opens the editor only for columns 0 and 1, and Enter (13) and Escape (27) never open it. F2
    ''' opens it holding the cell's current value. Any other key opens it empty and replays that key
    ''' into it, so the first typed character isn't lost.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next
        If Col > 1 Then Exit Sub
        If Asc(KeyCode) <> 13 And Asc(KeyCode) <> 27 Then
            ' Chr(Keys.F2) has code 113, the same as the character q. The bF2Key test keeps a
            ' typed q from being taken as F2.
            If Asc(KeyCode) = 113 And bF2Key Then
                Call Activation_Item()
                Text1.Text = DG.Item(Col, Row).Value
                ' {End} puts the caret after the existing text so the user can keep typing.
                SendKeys.Send("{End}")
            Else
                Call Activation_Item()
                Text1.Text = ""
                ' The key passes through SendKeyText and is then sent to Text1, which now has
                ' focus.
                SendKeys.Send(SendKeyText(KeyCode))
                SendKeys.Send("{End}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets every header field, then loads the Ship_G row whose Number equals NumRec. When no row
    ''' exists, as for NumRec 0, the caption shows the current user and a new marker instead of the
    ''' saving user and NumB. It then calls Majed for the buttons and Ref for the grid.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next
        SNumRec.Text = ""
        SDate.Value = Now.Date
        SName.Text = ""
        Addr.Text = ""
        Note.Text = ""
        Name1.Text = ""
        Addr1.Text = ""
        NumTard.Text = 0
        Sum01.Text = 0
        Sum02.Text = 0
        Sum03.Text = 0
        Sum04.Text = 0
        KgAll.Text = 0
        ' Runs before the load, so a new card keeps what Read_NumRec_Ship_G gives SNumRec and
        ' NumB, while an existing record's values below overwrite them.
        NumB = 0 : Call Read_NumRec_Ship_G(SNumRec.Text, NumB)
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_G] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_G")
            Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_G] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_G")
            AAdapt.Dispose()
        End If
        If DS.Tables("Ship_G").Rows.Count > 0 Then
            NumB = DS.Tables("Ship_G").Rows(0).Item("NumB").ToString
            SNumRec.Text = DS.Tables("Ship_G").Rows(0).Item("NumRec").ToString
            SDate.Value = DS.Tables("Ship_G").Rows(0).Item("Date").ToString
            SName.Text = DS.Tables("Ship_G").Rows(0).Item("Name").ToString
            Addr.Text = DS.Tables("Ship_G").Rows(0).Item("Addr").ToString
            Name1.Text = DS.Tables("Ship_G").Rows(0).Item("SName").ToString
            Addr1.Text = DS.Tables("Ship_G").Rows(0).Item("SAddr").ToString
            KgAll.Text = DS.Tables("Ship_G").Rows(0).Item("KgAll").ToString
            NumTard.Text = DS.Tables("Ship_G").Rows(0).Item("NumTard").ToString
            Sum01.Text = DS.Tables("Ship_G").Rows(0).Item("Sum01").ToString
            Sum02.Text = DS.Tables("Ship_G").Rows(0).Item("Sum02").ToString
            Sum03.Text = DS.Tables("Ship_G").Rows(0).Item("Sum03").ToString
            Sum04.Text = DS.Tables("Ship_G").Rows(0).Item("Sum04").ToString
            Note.Text = DS.Tables("Ship_G").Rows(0).Item("Note").ToString
            Me.Text = "إيصال تسليم بضائع / " & DS.Tables("Ship_G").Rows(0).Item("UserName").ToString & " - " & DS.Tables("Ship_G").Rows(0).Item("NumB").ToString
        Else
            Me.Text = "إيصال تسليم بضائع / " & Users_UserName & " - جديد"
        End If
        ' DS is cleared before Ref, because Ref fills the same DataSet.
        DS.Clear()
        Call Majed()
        Call Ref()
    End Sub
    ''' <summary>
    ''' Sets Ok to False only when the entered SNumRec already belongs to a Ship_G row with a
    ''' different Number, and only the first matching row is read. Example: with NumRec 7, a value
    ''' found on Number 7 or not found at all keeps Ok True, and one found on Number 9 makes it
    ''' False.
    ''' </summary>
    Private Sub Is_Older()
        On Error Resume Next
        If DatabaseType Then
            GSQLCmd.Parameters.Clear()
            GSQLCmd.CommandText = "Select [Number] From [Ship_G] Where [NumRec] = @NumRec"
            GSQLCmd.Parameters.AddWithValue("@NumRec", SNumRec.Text)
            ' GSQLCmd is shared, so its parameters are cleared straight after executing. Read is
            ' called before HasRows, which reports whether the query returned any row.
            GDR = GSQLCmd.ExecuteReader() : GSQLCmd.Parameters.Clear() : GDR.Read()
            If Not GDR.HasRows Then
                Ok = True
            ElseIf GDR("Number") = NumRec Then
                Ok = True
            ElseIf GDR("Number") <> NumRec Then
                Ok = False
            End If
            GDR.Close()
        Else
            ' Same check through the OleDb command for the Access path.
            AccessCmd.Parameters.Clear()
            AccessCmd.CommandText = "Select [Number] From [Ship_G] Where [NumRec] = ?"
            AccessCmd.Parameters.AddWithValue("@NumRec", SNumRec.Text)
            AccessDR = AccessCmd.ExecuteReader() : AccessCmd.Parameters.Clear() : AccessDR.Read()
            If Not AccessDR.HasRows Then
                Ok = True
            ElseIf AccessDR("Number") = NumRec Then
                Ok = True
            ElseIf AccessDR("Number") <> NumRec Then
                Ok = False
            End If
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' Opens the connection and first sets Num_G to 0 on every Ship_F row tied to NumRec. A new
    ''' record then gets a NumRec from Add_Rec_Empty. Each filled grid row is attached to NumRec by
    ''' matching Number, NumP, FrmTrd and First. The text summaries and all header fields are then
    ''' written to Ship_G. Any error jumps to SaveError.
    ''' </summary>
    Private Sub SS_Save()
        On Error GoTo SaveError
        Dim ItemDesc As String = "", STard As String = ""
        Cursor = Cursors.WaitCursor : Call Open_Net()
        ' Detaching everything first means rows deleted from the grid with F8 are released, while
        ' rows still in the grid are attached again by the loop below.
        If NumRec > 0 Then Call Data_UpDate("Ship_F", "[Num_G] = 0", " Where [Num_G] = " & NumRec)
        If NumRec = 0 Then Call Read_NumRec_Ship_G("", NumB) : NumRec = Add_Rec_Empty(6, "Ship_G")
        With DG
            For i As Integer = 0 To .RowCount - 1
                ' Blank padding rows, and rows with no FrmTrd, are skipped both for attaching and
                ' for STard.
                If .Item(0, i).Value <> "" And Not Val(.Item(1, i).Value) = 0 Then
                    Call Data_UpDate("Ship_F", "[Num_G] = " & NumRec, " Where [Number] = " & Val(.Item(10, i).Value) & " And [NumP] = " & Val(.Item(11, i).Value) & " And [FrmTrd] = " & Val(.Item(1, i).Value) & " And [First] = " & Val(.Item(12, i).Value))
                    ' STard lists each row's range joined by " - ", and a single value stands for
                    ' itself. Example: rows 5..5 and 10..12 give "5 - 10..12", which passes
                    ' through Check_STard before it is saved.
                    If STard = "" Then
                        If Val(.Item(1, i).Value) = Val(.Item(2, i).Value) Then
                            STard = Val(.Item(1, i).Value)
                        Else
                            STard = Val(.Item(1, i).Value) & ".." & Val(.Item(2, i).Value)
                        End If
                    Else
                        If Val(.Item(1, i).Value) = Val(.Item(2, i).Value) Then
                            STard = STard & " - " & Val(.Item(1, i).Value)
                        Else
                            STard = STard & " - " & Val(.Item(1, i).Value) & ".." & Val(.Item(2, i).Value)
                        End If
                    End If
                End If
            Next i
        End With
        If DatabaseType Then
            ' Group By gives one row per distinct DescA among the rows now attached, and these are
            ' joined with " - " into the Goods value.
            Adapt = New SqlDataAdapter("SELECT [DescA] FROM [Ship_F] Where [Num_G] = " & NumRec & " Group By [DescA]", GSQLConnection)
            Adapt.Fill(DS, "Ship_F")
            Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT [DescA] FROM [Ship_F] Where [Num_G] = " & NumRec & " Group By [DescA]", AccessConnection)
            AAdapt.Fill(DS, "Ship_F")
            AAdapt.Dispose()
        End If
        For j As Integer = 0 To DS.Tables("Ship_F").Rows.Count - 1
            If ItemDesc = "" Then
                ItemDesc = DS.Tables("Ship_F").Rows(j).Item("DescA").ToString
            Else
                ItemDesc &= " - " & DS.Tables("Ship_F").Rows(j).Item("DescA").ToString
            End If
        Next j
        DS.Clear()
        ' Cols and Values are parallel: Values(k) is written to Cols(k). Values has one extra last
        ' entry, NumRec, which fills the Where parameter. A new column needs its value inserted at
        ' the same position, before NumRec.
        Dim Cols() As String = {"NumB", "NumRec", "Date", "Name", "Addr", "SName", "SAddr", "NumTard", "KgAll", "Sum01", "Sum02", "Sum03", "Sum04", "Goods", "STard", "Note", "UserName", "LastDate"}
        Dim Values() As Object = {NumB, SNumRec.Text, Format(SDate.Value, S_Date), SName.Text, Addr.Text, Name1.Text, Addr1.Text, Val(NumTard.Text), Val(KgAll.Text), Val(Sum01.Text), Val(Sum02.Text), Val(Sum03.Text), Val(Sum04.Text), ItemDesc, Check_STard(STard), Note.Text, Users_UserName, Format(Now.Date, S_Date), NumRec}
        Dim UpdSql As String = "UPDATE [Ship_G] SET "
        For k As Integer = 0 To Cols.Length - 1
            If k > 0 Then UpdSql &= ", "
            ' SQL Server gets the named parameters @P0…@P17 and @P18 for the Where clause. Access
            ' gets positional ?, so there only the order in which parameters are added matters.
            UpdSql &= "[" & Cols(k) & "] = " & If(DatabaseType, "@P" & k, "?")
        Next k
        UpdSql &= " Where [Number] = " & If(DatabaseType, "@P" & Cols.Length, "?")
        If DatabaseType Then
            GSQLCmd.Parameters.Clear()
            GSQLCmd.CommandText = UpdSql
            For k As Integer = 0 To Values.Length - 1
                ' Nothing is replaced by an empty string before binding, so every placeholder
                ' receives a value.
                GSQLCmd.Parameters.AddWithValue("@P" & k, If(Values(k) Is Nothing, CObj(""), Values(k)))
            Next k
            GSQLCmd.ExecuteNonQuery()
            GSQLCmd.Parameters.Clear()
        Else
            AccessCmd.Parameters.Clear()
            AccessCmd.CommandText = UpdSql
            For k As Integer = 0 To Values.Length - 1
                AccessCmd.Parameters.AddWithValue("@P" & k, If(Values(k) Is Nothing, CObj(""), Values(k)))
            Next k
            AccessCmd.ExecuteNonQuery()
            AccessCmd.Parameters.Clear()
        End If
        Me.Text = "إيصال تسليم بضائع /  " & Users_UserName & " - " & NumB
        Call Close_Net() : Cursor = Cursors.Default
        Exit Sub
' Setting Ok to False here makes S_Save stop before Majed and before marking the card as saved.
SaveError:
        Ok = False
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        Close_Net()
    End Sub
    ''' <summary>
    ''' Starts with Ok True and lets Is_Older clear it. On a duplicate number it warns the user,
    ''' calls Read_NumRec_Ship_G with the current SNumRec, and leaves Ok False, so the New and Exit
    ''' handlers don't go on to reset or close.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        Ok = True : Call Is_Older()
        If Ok = True Then
            Call SS_Save()
            If Not Ok Then Exit Sub
            Call Majed()
            ' Is_Save(13) is set only after a successful SS_Save.
            Is_Save(13) = True
            SNumRec.Focus()
        Else
            MsgBox("رقم الإيصال المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", MsgBoxStyle.Exclamation, STitle)
            Call Read_NumRec_Ship_G(SNumRec.Text, NumB) : Ok = False
            SNumRec.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Save depends on New_Edit(13), and New and Print depend on Users_CheckL. Print also stays off
    ''' while NumRec is 0, that is, until SS_Save has given the record a Number.
    ''' </summary>
    Private Sub Majed()
        On Error Resume Next
        CmdSave.Enabled = New_Edit(13) : CmdNew.Enabled = Users_CheckL(83) : CmdPrint.Enabled = Users_CheckL(85)
        If NumRec = 0 Then CmdPrint.Enabled = False
    End Sub
    ''' <summary>
    ''' Recomputes the header totals from the grid. NumTard adds column 3 × column 12 for every row,
    ''' and KgAll adds column 7 for every row. Sum03, and Sum01 and Sum02 only when Code (column 13)
    ''' is 1, are added once each time Number (column 10) changes from the previous row. Example:
    ''' Numbers 4, 4, 5 with column 17 values 10, 10, 3 give Sum03 = 13.
    ''' </summary>
    Private Sub SumNumbers()
        On Error Resume Next
        Dim OldItem As Integer = 0
        Sum01.Text = 0
        Sum02.Text = 0
        Sum03.Text = 0
        NumTard.Text = 0
        KgAll.Text = 0
        ' Sum04 is zeroed here, but the Sum01/Sum02 TextChanged handler sets it again as those
        ' sums change.
        Sum04.Text = 0
        With DG
            If .RowCount > 0 Then
                For i As Integer = 0 To .RowCount - 1
                    NumTard.Text = Val(NumTard.Text) + (Val(.Item(3, i).Value) * Val(.Item(12, i).Value))
                    KgAll.Text = Val(KgAll.Text) + Val(.Item(7, i).Value)
                    ' OldItem starts at 0, so leading blank rows, whose Val is 0, add nothing.
                    If OldItem <> Val(.Item(10, i).Value) Then
                        OldItem = Val(.Item(10, i).Value)
                        If Val(.Item(13, i).Value) = 1 Then
                            Sum01.Text = Val(Sum01.Text) + Val(.Item(14, i).Value)
                            Sum02.Text = Val(Sum02.Text) + Val(.Item(15, i).Value)
                        End If
                        Sum03.Text = Val(Sum03.Text) + Val(.Item(17, i).Value)
                    End If
                Next i
                ' Rounding to Users_Digits happens only after summing, so the intermediate totals
                ' aren't rounded.
                KgAll.Text = Math.Round(Val(KgAll.Text), Users_Digits)
                Sum01.Text = Math.Round(Val(Sum01.Text), Users_Digits)
                Sum02.Text = Math.Round(Val(Sum02.Text), Users_Digits)
                Sum03.Text = Math.Round(Val(Sum03.Text), Users_Digits)
                Sum04.Text = Math.Round(Val(Sum04.Text), Users_Digits)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Loads the Ship_G row and all Ship_E_F rows with F_Num_G = NumRec into DS, passes DS to
    ''' Print_Crystal with 66, and then clears it.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        On Error Resume Next
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM Ship_G Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_G")
            Adapt = New SqlDataAdapter("SELECT * FROM Ship_E_F Where [F_Num_G] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_E_F")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_G Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_G")
            AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_E_F Where [F_Num_G] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_E_F")
        End If
        Call Print_Crystal(DS, 66, True)
        DS.Clear()
    End Sub
    ''' <summary>
    ''' Offers to save only when Save is enabled and Users_Check(0) passes, and Cancel leaves
    ''' everything as it is. The card is reset to a new blank one (NumRec 0, then Fill_Card) only
    ''' while Ok is still True, so a failed or duplicate save keeps the current card.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Ok = True
        If CmdSave.Enabled And Users_Check(0) Then
            Dim Res As Integer = MsgBox("هل تريد حفظ الإيصال قبل إنشاء إيصال جديد ؟", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, STitle)
            If Res = MsgBoxResult.Cancel Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If Res = MsgBoxResult.Yes Then Call S_Save()
        End If
        If Ok Then New_Edit(13) = True : NumRec = 0 : Call Fill_Card() : SNumRec.Focus()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call S_Save()
    End Sub
    ''' <summary>
    ''' Uses the same save prompt as CmdNew and closes only if Ok survives the optional save.
    ''' Without the prompt it closes at once.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        If CmdSave.Enabled And Users_Check(3) Then
            Dim Res As Integer = MsgBox("هل تريد حفظ الإيصال قبل الإغلاق ؟", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, STitle)
            If Res = MsgBoxResult.Cancel Then Exit Sub
            Ok = True : Me.Cursor = Cursors.WaitCursor
            If Res = MsgBoxResult.Yes Then Call S_Save()
            Me.Cursor = Cursors.Default : If Ok Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' F9, F10 and F12 act as New, Save and Exit by focusing the button and sending Enter, so the
    ''' Enabled checks apply to New and Save. F12 has no such check.
    ''' </summary>
    Private Sub FrmBN2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 And CmdNew.Enabled Then
            CmdNew.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F12 Then
            Me.CmdExit.Focus() : SendKeys.Send("{Enter}")
        End If
    End Sub
    ''' <summary>
    ''' Note is passed to Read_Text with Ship_G and Note, and NumRec comes from T_NumRec. A value of
    ''' 0 gives a new card.
    ''' </summary>
    Private Sub FrmEN2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Read_Text(Note, "Ship_G", "Note") : NumRec = T_NumRec : Call Fill_Card()
    End Sub
    ''' <summary>
    ''' Keeps Sum04 equal to Sum01 + Sum02, rounded to Users_Digits, whenever either one changes,
    ''' including changes made by SumNumbers and Fill_Card.
    ''' </summary>
    Private Sub Sum01_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sum02.TextChanged, Sum01.TextChanged
        Sum04.Text = Math.Round(Val(Sum01.Text) + Val(Sum02.Text), Users_Digits)
    End Sub
    ''' <summary>
    ''' Enter moves to the next header field as Tab does.
    ''' </summary>
    Private Sub SNumRec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumTard.KeyDown, Name1.KeyDown, Addr1.KeyDown, Addr.KeyDown, SName.KeyDown, Sum03.KeyDown, Sum02.KeyDown, Sum04.KeyDown, KgAll.KeyDown, Sum01.KeyDown, SNumRec.KeyDown, SDate.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Enter commits and moves from column 0 to column 1 of the same row, or from any other column
    ''' to column 0 of the next row. Escape hides the box without any lookup. Up and Down commit and
    ''' then pass the arrow key to the grid.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                Call PSetCellValue(LastCol, LastRow) : With DG : .Focus()
                    If .CurrentCell.ColumnIndex = 0 Then .CurrentCell = .Rows(.CurrentRow.Index).Cells(1) Else .CurrentCell = .Rows(.CurrentRow.Index + 1).Cells(0)
                End With
            Case Keys.Escape
                bDoNotEdit = False : Text1.Visible = False : DG.Focus()
            Case Keys.Up
                Call PSetCellValue(LastCol, LastRow) : DG.Focus() : SendKeys.Send("{Up}")
            Case Keys.Down
                Call PSetCellValue(LastCol, LastRow) : DG.Focus() : SendKeys.Send("{Down}")
        End Select
    End Sub
    ''' <summary>
    ''' Acts only when the grid has rows. F2 edits the current cell keeping its text, F8 removes the
    ''' current row and recomputes totals, and Enter is suppressed and moves as in Text1_KeyDown.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        With DG
            If .RowCount > 0 Then
                If e.KeyCode = Keys.F2 Then
                    bF2Key = True : Call pEditGrid(Chr(e.KeyCode), .CurrentCell.ColumnIndex, .CurrentCell.RowIndex) : bF2Key = False
                ElseIf e.KeyCode = Keys.F8 Then
                    ' The row leaves only the grid. Its database link is dropped at the next save,
                    ' because SS_Save detaches all rows and reattaches only those still shown.
                    .Rows.RemoveAt(.CurrentRow.Index) : Call SumNumbers()
                ElseIf e.KeyCode = Keys.Enter Then
                    e.SuppressKeyPress = True
                    If .CurrentCell.ColumnIndex = 0 Then .CurrentCell = .Rows(.CurrentRow.Index).Cells(1) Else .CurrentCell = .Rows(.CurrentRow.Index + 1).Cells(0)
                    Application.DoEvents()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Clicking elsewhere while the editor is open commits it for the remembered LastCol and
    ''' LastRow, not for the clicked cell.
    ''' </summary>
    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        If bDoNotEdit Then Call PSetCellValue(LastCol, LastRow)
    End Sub
    ''' <summary>
    ''' Every typed character goes to pEditGrid, which ignores columns other than 0 and 1 and
    ''' ignores Enter and Escape.
    ''' </summary>
    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        Call pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        ' Sets grid-wide defaults on each formatting call: rows alternate between light pink and
        ' white.
        DG.DefaultCellStyle.BackColor = Color.LightPink : DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub SNumRec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Name1.KeyPress, Addr1.KeyPress, Addr.KeyPress, SName.KeyPress, SNumRec.KeyPress
        ' Rejects the apostrophe (code 39) in these text fields.
        If e.KeyChar = Chr(39) Then e.Handled = True
    End Sub
    Private Sub NumTard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumTard.KeyPress
        ' NumTard accepts only backspace (8), minus (45) and the digits 0–9 (48–57).
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then e.Handled = False Else e.Handled = True
    End Sub
    Private Sub Sum01_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Sum04.KeyPress, Sum03.KeyPress, Sum02.KeyPress, KgAll.KeyPress, Sum01.KeyPress
        ' Same as NumTard, with the period (46) also allowed for decimal values.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then e.Handled = False Else e.Handled = True
    End Sub
End Class
