''' <summary>
''' Reminders shown in FrmMain's scrolling ticker: rows of Panel (Desc, Type, Date, Alert days,
''' SAlert "قبل", "بعد" or empty for the exact day). Pick a row to edit it, New for a fresh one,
''' Save writes it (Data_Insert / Data_UpDate), Delete removes it. FrmMain rebuilds the ticker
''' when this window closes.
''' </summary>
Public Class FrmPanel
    Dim NumRec As Long = 0

    Private Sub Flex_Ref()
        Dim DT As New DataTable
        If DatabaseType = True Then
            Dim Adapt As New SqlClient.SqlDataAdapter("SELECT * FROM [Panel] Order By [Date]", GSQLConnection)
            Adapt.Fill(DT)
        Else
            Dim AAdapt As New OleDb.OleDbDataAdapter("SELECT * FROM [Panel] Order By [Date]", AccessConnection)
            AAdapt.Fill(DT)
        End If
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
        If e.RowIndex < 0 Then Exit Sub
        NumRec = DG.Item(0, e.RowIndex).Value
        Desc.Text = DG.Item(1, e.RowIndex).Value
        PType.Text = DG.Item(2, e.RowIndex).Value
        SDate.Value = DG.Item(3, e.RowIndex).Value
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
        Dim SDesc As String = Replace(Desc.Text, "'", "''"), SPType As String = Replace(PType.Text, "'", "''")
        If NumRec = 0 Then
            Data_Insert("Panel", "[Desc], [Type], [Alert], [SAlert], [Date]", "'" & SDesc & "', '" & SPType & "', " & Alert.Value & ", '" & SAlert.Text & "', '" & Format(SDate.Value, S_Date) & "'")
        Else
            Data_UpDate("Panel", "[Desc] = '" & SDesc & "', [Type] = '" & SPType & "', [Alert] = " & Alert.Value & ", [SAlert] = '" & SAlert.Text & "', [Date] = '" & Format(SDate.Value, S_Date) & "'", " Where [Number] = " & NumRec)
        End If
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
