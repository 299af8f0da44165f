''' <summary>
''' المفردات (item details): every parcel line (Ship_F) of the consignment tNumInv in tCity, from
''' all its packing statements, with sender and consignee. The item texts, quantity,
''' specification, size and unit price are edited here (Arabic or English texts by Is_Eng); the
''' parcels and weights stay FrmBN1's. Opened by FrmBA1 (P11) and FrmBN2 (CmdBM1); New_Edit(7)
''' allows saving, which sets Is_Save(7).
''' </summary>
Public Class FrmBM1
    ''' <summary>
    ''' Holds the tables that Data_Fill is given here. DS.Clear after loading and after saving
    ''' empties them, so each later lookup starts from an empty table of that name.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Set while Fill_Card loads the grid and while DG_CellValueChanged writes other cells of the
    ''' row. During that time the change handler returns at once, so cells set by code are not
    ''' treated as user edits and the handler does not call itself again.
    ''' </summary>
    Dim Busy As Boolean
    ''' <summary>
    ''' Set by any user edit through DG_CellValueChanged and cleared by Fill_Card and S_Save.
    ''' CmdExit asks to save only while it is True.
    ''' </summary>
    Dim Changed As Boolean

    ''' <summary>
    ''' Reads a cell as a number. A Nothing cell becomes "" and Val gives 0; text such as "12abc"
    ''' gives 12.
    ''' </summary>
    Private Function Cell(ByVal Rw As DataGridViewRow, ByVal C As String) As Double
        Return Val(Rw.Cells(C).Value & "")
    End Function

    Private Sub Fill_Card()
        On Error Resume Next
        Busy = True
        DG.Rows.Clear()
        ' Ordering by FromTard and then NumP keeps the lines of each statement together, in parcel
        ' order. Every grid column is filled from the result column of the same name. A missing
        ' column only leaves that cell empty, because On Error Resume Next moves on to the next
        ' column.
        Dim T As DataTable = Data_Fill(DS, "Ship_E_F", "SELECT * FROM [Ship_E_F] Where [NumInv] = @P0 Order By [FromTard], [NumP]", tNumInv)
        For I As Integer = 0 To T.Rows.Count - 1
            ' Busy is True here, so adding rows and setting their cells do not recalculate SolAll
            ' or mark the card as changed.
            Dim Rw As DataGridViewRow = DG.Rows(DG.Rows.Add())
            For Each C As DataGridViewColumn In DG.Columns
                Rw.Cells(C.Index).Value = T.Rows(I)(C.Name).ToString
            Next
        Next
        Dim A As DataTable = Data_Fill(DS, "Ship_A", "SELECT [NumErs], [City] FROM [Ship_A] Where [Number] = @P0", tNumInv)
        ' The title shows the consignment's NumErs and City when its Ship_A row is found, and
        ' falls back to tCity otherwise.
        If A.Rows.Count > 0 Then Text = If(Is_Eng, "Items - ", "المفردات - ") & A.Rows(0)("NumErs").ToString & " / " & A.Rows(0)("City").ToString Else Text = If(Is_Eng, "Items - ", "المفردات - ") & tCity
        DS.Clear()
        Busy = False
        Changed = False
        ' Sum_Numbers is called only after Busy is cleared and the grid is complete.
        Sum_Numbers()
    End Sub

    ''' <summary>
    ''' Lines that share parcels repeat NumTrd, so boxes are counted only for lines with First = 1.
    ''' For example, a line with First 1 and NumTrd 5 followed by a line with First 0 and NumTrd 5
    ''' gives 5 boxes, not 10. Weight and total add SKgOne and SolAll over every line.
    ''' </summary>
    Private Sub Sum_Numbers()
        Dim N, K, S As Double
        For Each Rw As DataGridViewRow In DG.Rows
            N += Cell(Rw, "First") * Cell(Rw, "NumTrd") : K += Cell(Rw, "SKgOne") : S += Cell(Rw, "SolAll")
        Next
        If Is_Eng Then
            Total.Text = "Boxes : " & N & "     Weight : " & Math.Round(K, Users_Digits) & "     Total : " & Math.Round(S, Users_Digits)
        Else
            Total.Text = "عدد الطرود : " & N & "     الوزن : " & Math.Round(K, Users_Digits) & "     الإجمالي : " & Math.Round(S, Users_Digits)
        End If
    End Sub

    ''' <summary>
    ''' Each grid line is written back to its own Ship_F row, found by the statement Number and its
    ''' NumP. Only texts, quantity, specification, size and prices change. SNum is recomputed as Num
    ''' * NumTrd, and NumTrd and the weights are left as they were.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        DG.EndEdit()
        Cursor = Cursors.WaitCursor
        Open_Net()
        ' Collects each statement Number once, so that the Goods field of each statement is
        ' rebuilt a single time after all its lines are written.
        Dim Nums As New List(Of Integer)
        For Each Rw As DataGridViewRow In DG.Rows
            Data_Run("UPDATE [Ship_F] SET [DescA] = @P0, [DescE] = @P1, [TypeA] = @P2, [TypeE] = @P3, [Num] = @P4, [SNum] = @P5, [Quality] = @P6, [SSize] = @P7, [SolOne] = @P8, [SolAll] = @P9 Where [Number] = @P10 And [NumP] = @P11", _
                Rw.Cells("DescA").Value & "", Rw.Cells("DescE").Value & "", Rw.Cells("TypeA").Value & "", Rw.Cells("TypeE").Value & "", Cell(Rw, "Num"), Cell(Rw, "Num") * Cell(Rw, "NumTrd"), _
                Rw.Cells("Quality").Value & "", Rw.Cells("SSize").Value & "", Cell(Rw, "SolOne"), Cell(Rw, "SolAll"), Cell(Rw, "Number"), Cell(Rw, "NumP"))
            If Not Nums.Contains(Cell(Rw, "Number")) Then Nums.Add(Cell(Rw, "Number"))
        Next
        ' Ship_E.Goods lists the distinct Arabic descriptions of its lines (as FrmBA6 writes it).
        For Each N As Integer In Nums
            Dim G As New List(Of String)
            ' Group By returns each Arabic description once, and empty ones are dropped. Two
            ' descriptions X and Y are stored as "X - Y".
            For Each R As DataRow In Data_Fill(DS, "Goods", "SELECT [DescA] FROM [Ship_F] Where [Number] = @P0 Group By [DescA]", N).Rows
                If R("DescA").ToString <> "" Then G.Add(R("DescA").ToString)
            Next
            Data_Run("UPDATE [Ship_E] SET [Goods] = @P0 Where [Number] = @P1", Join(G.ToArray, " - "), N)
        Next
        DS.Clear()
        Close_Net()
        Cursor = Cursors.Default
        Changed = False
        ' Tells the opener that this card saved data.
        Is_Save(7) = True
    End Sub

    Private Sub FrmBM1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The texts of one language are shown, the other is kept and filled from the first.
        DG.Columns("DescA").Visible = Not Is_Eng : DG.Columns("TypeA").Visible = Not Is_Eng
        DG.Columns("DescE").Visible = Is_Eng : DG.Columns("TypeE").Visible = Is_Eng
        ' Users_Check(20) decides whether the price columns are shown, and Users_Check(19) whether
        ' the specification and size columns are shown.
        DG.Columns("SolOne").Visible = Users_Check(20) : DG.Columns("PType").Visible = Users_Check(20) : DG.Columns("SolAll").Visible = Users_Check(20)
        DG.Columns("Quality").Visible = Users_Check(19) : DG.Columns("SSize").Visible = Users_Check(19)
        If Is_Eng Then
            DG.RightToLeft = Windows.Forms.RightToLeft.No
            ' Header texts are set by column index, so this array must follow the order of DG's
            ' columns.
            Dim H() As String = {"", "", "From", "To", "Boxes", "Sender", "Consignee", "", "Description", "", "Unit", "Quantity", "Box Weight", "Weight", "Specification", "Size", "Unit Price", "Pricing", "Total Price"}
            For I As Integer = 0 To H.Length - 1 : DG.Columns(I).HeaderText = H(I) : Next
            CmdSave.Text = "Save" : CmdExit.Text = "Close"
        End If
        ' Without New_Edit(7), Save is disabled and the grid is read-only, so no edit can reach
        ' S_Save.
        CmdSave.Enabled = New_Edit(7)
        DG.ReadOnly = Not New_Edit(7)
        Fill_Card()
    End Sub

    Private Sub DG_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellValueChanged
        On Error Resume Next
        ' A RowIndex below 0 is the header row. Busy filters out changes made by code.
        If Busy Or e.RowIndex < 0 Then Exit Sub
        Busy = True
        Changed = True
        Dim Rw As DataGridViewRow = DG.Rows(e.RowIndex), Nm As String = DG.Columns(e.ColumnIndex).Name, S As String = Rw.Cells(e.ColumnIndex).Value & ""
        Select Case Nm
            ' The other language's type text is overwritten on every edit. FrmBN1 fills it only
            ' when it is empty.
            Case "TypeA" : Rw.Cells("TypeE").Value = To_English(S)
            Case "TypeE" : Rw.Cells("TypeA").Value = To_Arabic(S)
            Case "DescA", "DescE"
                ' The edited description is looked up in Items2, in Item for Arabic or ItemE for
                ' English. The first match fills the other language; with no match the other cell
                ' keeps its text.
                Dim T As DataTable = Data_Fill(DS, "Items2", "SELECT * FROM [Items2] Where [" & If(Nm = "DescA", "Item", "ItemE") & "] = @P0", S)
                If T.Rows.Count > 0 Then Rw.Cells(If(Nm = "DescA", "DescE", "DescA")).Value = T.Rows(0)(If(Nm = "DescA", "ItemE", "Item")).ToString
        End Select
        ' An empty PType or "كغ" prices by weight: KgOne 2.5, NumTrd 4 and SolOne 3 give SolAll
        ' 30. Any other PType prices by count: Num * NumTrd * SolOne.
        If Rw.Cells("PType").Value & "" = "" Or Rw.Cells("PType").Value & "" = "كغ" Then
            Rw.Cells("SolAll").Value = Math.Round(Cell(Rw, "KgOne") * Cell(Rw, "NumTrd") * Cell(Rw, "SolOne"), Users_Digits)
        Else
            Rw.Cells("SolAll").Value = Math.Round(Cell(Rw, "Num") * Cell(Rw, "NumTrd") * Cell(Rw, "SolOne"), Users_Digits)
        End If
        Busy = False
        Sum_Numbers()
    End Sub

    Private Sub DG_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DG.DataError
        ' Cancelling stops the grid from raising an exception for a value it cannot format or
        ' parse.
        e.Cancel = True
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The question is asked only when saving is allowed, something was edited and the user's
        ' setting Users_Check(3) is on. Cancel keeps the form open, and No closes it without
        ' saving.
        If CmdSave.Enabled And Changed And Users_Check(3) Then
            Dim X As Integer = MsgBox("هل تريد حفظ المفردات قبل الإغلاق ؟", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, STitle)
            If X = MsgBoxResult.Cancel Then Exit Sub
            If X = MsgBoxResult.Yes Then S_Save()
        End If
        Close()
    End Sub

    Private Sub FrmBM1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The keys press the same buttons, so Escape goes through the same save question as
        ' clicking Close.
        If e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            CmdExit.PerformClick()
        End If
    End Sub
End Class
