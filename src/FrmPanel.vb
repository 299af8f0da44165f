''' <summary>
''' Reminders shown in FrmMain's scrolling ticker: rows of Panel (Desc, Type, Date, Alert days,
''' SAlert "قبل", "بعد" or empty for the exact day). Pick a row to edit it, New for a fresh one,
''' Save writes it (Data_Run), Delete removes it. FrmMain rebuilds the ticker
''' when this window closes.
''' </summary>
Public Class FrmPanel
    ''' <summary>
    ''' Number of the row loaded into the card. 0 means no row is selected, so Save inserts a new
    ''' row and Delete does nothing.
    ''' </summary>
    Dim NumRec As Long = 0

    ''' <summary>
    ''' The grid's column order (Number, Desc, Type, Date, Alert, SAlert) must match the indexes
    ''' DG_CellClick reads. The engine is picked by DatabaseType.
    ''' </summary>
    Private Sub Flex_Ref()
        Dim DT As New DataTable
        If DatabaseType = True Then
            Dim Adapt As New SqlClient.SqlDataAdapter("SELECT * FROM [Panel] Order By [Date]", GSQLConnection)
            Adapt.Fill(DT)
        Else
            Dim AAdapt As New OleDb.OleDbDataAdapter("SELECT * FROM [Panel] Order By [Date]", AccessConnection)
            AAdapt.Fill(DT)
        End If
        ' Old rows are cleared first so each refresh does not add to the grid.
        DG.Rows.Clear()
        For Each R As DataRow In DT.Rows
            DG.Rows.Add(R("Number"), R("Desc").ToString, R("Type").ToString, CDate(R("Date").ToString), Val(R("Alert").ToString), R("SAlert").ToString)
        Next
    End Sub

    Private Sub Fill_Card()
        NumRec = 0 : Desc.Clear() : PType.Clear() : SDate.Value = Now.Date : Alert.Value = 0 : SAlert.SelectedIndex = 0
    End Sub

    Private Sub FrmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Flex_Ref()
        Fill_Card()
    End Sub

    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        ' A click on the header row gives RowIndex -1, which has no data.
        If e.RowIndex < 0 Then Exit Sub
        NumRec = DG.Item(0, e.RowIndex).Value
        Desc.Text = DG.Item(1, e.RowIndex).Value
        PType.Text = DG.Item(2, e.RowIndex).Value
        SDate.Value = DG.Item(3, e.RowIndex).Value
        ' Alert is clamped to the control's range before it is set. A stored -2 becomes 0, and a
        ' value above Maximum becomes Maximum.
        Alert.Value = Math.Min(Math.Max(CDec(DG.Item(4, e.RowIndex).Value), 0D), Alert.Maximum)
        SAlert.Text = DG.Item(5, e.RowIndex).Value
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Fill_Card()
        Desc.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Desc.Text.Trim = "" Then
            MsgBox("! أدخل البيان أولاً", MsgBoxStyle.Exclamation, STitle)
            Desc.Focus()
            Exit Sub
        End If
        If NumRec = 0 Then
            ' The values follow the order of the @P0 to @P5 placeholders. The UPDATE has NumRec
            ' last, for @P5.
            Data_Run("INSERT INTO [Panel] ([Desc], [Type], [Alert], [SAlert], [Date]) Values (@P0, @P1, @P2, @P3, @P4)", Desc.Text, PType.Text, CInt(Alert.Value), SAlert.Text, SDate.Value.Date)
        Else
            Data_Run("UPDATE [Panel] SET [Desc] = @P0, [Type] = @P1, [Alert] = @P2, [SAlert] = @P3, [Date] = @P4 Where [Number] = @P5", Desc.Text, PType.Text, CInt(Alert.Value), SAlert.Text, SDate.Value.Date, NumRec)
        End If
        ' After a save, the grid is refreshed and the card reset. NumRec goes back to 0, so the
        ' next Save inserts instead of overwriting the same row.
        Flex_Ref()
        Fill_Card()
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If NumRec = 0 Then Exit Sub
        If MsgBox("هل تريد حذف التنبيه المحدد ؟", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, STitle) <> MsgBoxResult.Yes Then Exit Sub
        Data_Delete("Panel", " Where [Number] = " & NumRec)
        Flex_Ref()
        Fill_Card()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
