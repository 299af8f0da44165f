''' <summary>
''' شهادة المنشأ (certificate of origin) of the consignment T_NumRec (Ship_A.Number) for invoice
''' model Type_Code: its lines in Ship_C (the fields of Ship_B with Notes) and the note Note4 of
''' Ship_A, which FrmBN2 reads back from Note4 when this closes (FrmBN2.Commands CmdBM2). CmdImp1 takes
''' the lines of the invoice (Ship_B). Laid out like its sibling FrmBM3 (driver invoice).
''' </summary>
Public Class FrmBM2
    ''' <summary>
    ''' Holds the tables that Data_Fill is given. The form clears it after saving and around
    ''' printing, so the report gets only the three tables filled for it.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Copied from T_NumRec at load. A value of 0 disables saving, importing and printing.
    ''' </summary>
    Dim NumRec As Integer
    ''' <summary>
    ''' Set while Ref refills the grid and while the change handler writes cells, so those changes
    ''' neither recalculate nor re-total.
    ''' </summary>
    Dim Busy As Boolean

    ''' <summary>
    ''' Reads a cell as a number. An empty cell gives 0.
    ''' </summary>
    Private Function Cell(ByVal Rw As DataGridViewRow, ByVal C As String) As Double
        Return Val(Rw.Cells(C).Value & "")
    End Function

    ''' <summary>Shows the lines of table STable (Ship_C, or Ship_B for CmdImp1) of this certificate.</summary>
    Private Sub Ref(ByVal STable As String)
        On Error Resume Next
        Busy = True
        DG.Rows.Clear()
        ' STable is placed into the SQL text as written. Ref is only called with the literal names
        ' Ship_C and Ship_B.
        Dim T As DataTable = Data_Fill(DS, STable, "SELECT * FROM [" & STable & "] Where [Number] = @P0 And [Code] = @P1 Order By [NumP]", NumRec, Type_Code)
        For I As Integer = 0 To T.Rows.Count - 1
            Dim Rw As DataGridViewRow = DG.Rows(DG.Rows.Add())
            For Each C As DataGridViewColumn In DG.Columns
                ' Only columns present in the source table are copied. Grid columns that the table
                ' lacks stay empty for each row.
                If T.Columns.Contains(C.Name) Then Rw.Cells(C.Index).Value = T.Rows(I)(C.Name).ToString
            Next
        Next
        Busy = False
        SumNumbers()
    End Sub

    ''' <summary>
    ''' Totals are taken over every grid line, with no First test as in FrmBM1. Boxes is the sum of
    ''' NumTrd and gross weight is the sum of KgAll.
    ''' </summary>
    Private Sub SumNumbers()
        Dim N, K As Double
        For Each Rw As DataGridViewRow In DG.Rows
            N += Cell(Rw, "NumTrd") : K += Cell(Rw, "KgAll")
        Next
        NumTard.Text = N
        KgAll.Text = Math.Round(K, Users_Digits)
    End Sub

    ''' <summary>
    ''' When the Ship_A row is missing, Note4 and the title keep their current values and the lines
    ''' are still loaded.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next
        Dim A As DataTable = Data_Fill(DS, "Ship_A", "SELECT * FROM [Ship_A] Where [Number] = @P0", NumRec)
        If A.Rows.Count > 0 Then
            Note4.Text = A.Rows(0)("Note4").ToString
            Text = "شهادة المنشأ - نموذج " & Type_Code & " / " & A.Rows(0)("NumErs").ToString & " - " & A.Rows(0)("UserName").ToString
        End If
        Ref("Ship_C")
        ' Save and import need both the edit right and a consignment. Print needs right 55 and a
        ' consignment.
        CmdSave.Enabled = New_Edit(2) And NumRec <> 0
        CmdImp1.Enabled = CmdSave.Enabled
        CmdPrint.Enabled = Users_CheckL(55) And NumRec <> 0
    End Sub

    ''' <summary>Lines are written again on every save, numbered from 1; Note4 goes to Ship_A.</summary>
    Private Sub S_Save()
        On Error Resume Next
        DG.EndEdit()
        Cursor = Cursors.WaitCursor
        Open_Net()
        Data_Run("DELETE FROM [Ship_C] Where [Number] = @P0 And [Code] = @P1", NumRec, Type_Code)
        Dim J As Integer = 1
        For Each Rw As DataGridViewRow In DG.Rows
            ' The new-row placeholder and lines with neither description are skipped. Because the
            ' delete already ran, such lines disappear from Ship_C.
            If Rw.IsNewRow Or (Rw.Cells("DescA").Value & "" = "" And Rw.Cells("DescE").Value & "" = "") Then Continue For
            Data_Run("INSERT INTO [Ship_C] ([Number], [NumP], [Code], [DescA], [DescE], [TypeA], [TypeE], [NumTrd], [Num], [SolOne], [SolAll], [Lines], [Gomrok], [KgS], [KgAll], [Notes]) Values (@P0, @P1, @P2, @P3, @P4, @P5, @P6, @P7, @P8, @P9, @P10, @P11, @P12, @P13, @P14, @P15)", _
                NumRec, J, Type_Code, Rw.Cells("DescA").Value & "", Rw.Cells("DescE").Value & "", Rw.Cells("TypeA").Value & "", Rw.Cells("TypeE").Value & "", Cell(Rw, "NumTrd"), Cell(Rw, "Num"), _
                Cell(Rw, "SolOne"), Cell(Rw, "SolAll"), Rw.Cells("Lines").Value & "", Rw.Cells("Gomrok").Value & "", Cell(Rw, "KgS"), Cell(Rw, "KgAll"), Rw.Cells("Notes").Value & "")
            J += 1
        Next
        ' Note4 is stored even when no line is written. FrmBN2 reads it back from Ship_A.
        Data_Run("UPDATE [Ship_A] SET [Note4] = @P0 Where [Number] = @P1", Note4.Text, NumRec)
        DS.Clear()
        Close_Net()
        Cursor = Cursors.Default
    End Sub

    Private Sub FrmBM2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' NumRec must be set before Fill_Card, which queries by it and enables the buttons from
        ' it.
        NumRec = T_NumRec
        ' The texts of one language are shown, the other is kept and filled from the first.
        DG.Columns("DescA").Visible = Not Is_Eng : DG.Columns("TypeA").Visible = Not Is_Eng
        DG.Columns("DescE").Visible = Is_Eng : DG.Columns("TypeE").Visible = Is_Eng
        ' Users_Check(20) decides whether the price columns are shown.
        DG.Columns("SolOne").Visible = Users_Check(20) : DG.Columns("SolAll").Visible = Users_Check(20)
        If Is_Eng Then
            DG.RightToLeft = Windows.Forms.RightToLeft.No
            ' Header texts are set by column index, so this array must follow the order of DG's
            ' columns.
            Dim H() As String = {"", "Description", "", "Unit", "Boxes", "Quantity", "Net Weight", "Gross Weight", "Unit Price", "Total Price", "H.S. Code", "Product Name", "Notes"}
            For I As Integer = 0 To H.Length - 1 : DG.Columns(I).HeaderText = H(I) : Next
        End If
        Fill_Card()
    End Sub

    Private Sub DG_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellValueChanged
        On Error Resume Next
        ' A RowIndex below 0 is the header row. Busy filters out changes made by code.
        If Busy Or e.RowIndex < 0 Then Exit Sub
        Busy = True
        Dim Rw As DataGridViewRow = DG.Rows(e.RowIndex), Nm As String = DG.Columns(e.ColumnIndex).Name, S As String = Rw.Cells(e.ColumnIndex).Value & ""
        Select Case Nm
            Case "TypeA" : Rw.Cells("TypeE").Value = To_English(S)
            Case "TypeE" : Rw.Cells("TypeA").Value = To_Arabic(S)
            Case "DescA", "DescE"
                Dim T As DataTable = Data_Fill(DS, "Items2", "SELECT * FROM [Items2] Where [" & If(Nm = "DescA", "Item", "ItemE") & "] = @P0", S)
                If T.Rows.Count > 0 Then Rw.Cells(If(Nm = "DescA", "DescE", "DescA")).Value = T.Rows(0)(If(Nm = "DescA", "ItemE", "Item")).ToString
        End Select
        ' SolAll here ignores NumTrd and PType: Num 10 at SolOne 2.5 gives 25. This differs from
        ' FrmBM1 and FrmBN1.
        Rw.Cells("SolAll").Value = Math.Round(Cell(Rw, "Num") * Cell(Rw, "SolOne"), Users_Digits)
        Busy = False
        SumNumbers()
    End Sub

    Private Sub DG_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DG.RowsRemoved
        ' Ref's Rows.Clear raises this event while Busy is set, so totals are skipped there and
        ' computed once at the end of Ref.
        If Not Busy Then SumNumbers()
    End Sub

    Private Sub DG_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DG.DataError
        e.Cancel = True
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub

    Private Sub CmdImp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImp1.Click
        ' Replaces the grid with the invoice lines of the same model. Saving then writes them into
        ' Ship_C.
        Ref("Ship_B")
    End Sub

    ''' <summary>
    ''' Removes the line from the grid only. Ship_C changes when the card is saved.
    ''' </summary>
    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If DG.CurrentRow Is Nothing OrElse DG.CurrentRow.IsNewRow Then Exit Sub
        If MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then DG.Rows.RemoveAt(DG.CurrentRow.Index)
    End Sub

    ''' <summary>
    ''' Prints the certificate (report 55): Ship_A, its Ship_C lines and a Temp row with the gross
    ''' weight and the parcels in Arabic and English words, as FrmBM3 does for the driver invoice.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        On Error Resume Next
        ' The gross weight from KgAll is split into kilos and grams: 12.345 gives Whole 12 and Gr
        ' round(0.345 * 1000) = 345.
        Dim K As Double = Val(KgAll.Text), Whole As Double = Fix(K), Gr As Double = Math.Round((K - Whole) * 1000)
        Dim W() As String = {"", "", "", ""}
        ' W(0) and W(1) hold the Arabic words for weight and parcels, and W(2) and W(3) the
        ' English words. A zero part leaves its words empty.
        If Whole <> 0 Then W(0) = NumberToArWord(Whole, True) & " كغ" : W(2) = NumberToEnWord(Whole, True) & " K.G"
        If Gr <> 0 Then W(0) &= " و" & NumberToArWord(Gr, True) & " غرام" : W(2) &= ", " & NumberToEnWord(Gr, True) & " G."
        If Val(NumTard.Text) <> 0 Then W(1) = NumberToArWord(NumTard.Text, True) & " طرد" : W(3) = NumberToEnWord(NumTard.Text, True) & " Boxs"
        ' Temp is emptied and given one row keyed by NumRec. The words go to Text01, Text03,
        ' Text05 and Text07.
        Data_Run("DELETE FROM [Temp]")
        Data_Run("INSERT INTO [Temp] ([Number], [Total1], [Total2], [Money1], [Money2], [Text01], [Text02], [Text03], [Text04], [Text05], [Text06], [Text07], [Text08], [Text09], [Text10]) Values (@P0, '', '', '', '', @P1, '', @P2, '', @P3, '', @P4, '', '', '')", NumRec, W(0), W(1), W(2), W(3))
        DS.Clear()
        Data_Fill(DS, "Ship_A", "SELECT * FROM [Ship_A] Where [Number] = @P0", NumRec)
        ' The report reads the lines saved in Ship_C, while the Temp words come from the totals on
        ' screen.
        Data_Fill(DS, "Ship_C", "SELECT * FROM [Ship_C] Where [Number] = @P0 And [Code] = @P1 Order By [NumP]", NumRec, Type_Code)
        Data_Fill(DS, "Temp", "SELECT * FROM [Temp] Where [Number] = @P0", NumRec)
        ClassReport.Print_Crystal(DS, 55, True)
        DS.Clear()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' With no change tracking in this form, the question is asked whenever saving is allowed
        ' and Users_Check(3) is on.
        If CmdSave.Enabled And Users_Check(3) Then
            Dim X As Integer = MsgBox("هل تريد حفظ الشهادة قبل الإغلاق ؟", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, STitle)
            If X = MsgBoxResult.Cancel Then Exit Sub
            If X = MsgBoxResult.Yes Then S_Save()
        End If
        Close()
    End Sub

    Private Sub FrmBM2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            CmdExit.PerformClick()
        End If
    End Sub
End Class
