''' <summary>
''' Column set-up of the list whose number the caller puts in T_NumRec: one grid row per row of
''' List for that Table_Number, in Serial_Number order. The header (Field_Caption2), the width
''' (Field_Width, 0 hides the column) and the order can be changed, or the defaults
''' (Def_Field_Caption2, Def_Field_Width) restored. Save writes List back and sets PassGo so the
''' caller re-reads its columns; cancel or closing the window leaves PassGo False.
''' </summary>
Public Class FrmFixed
    ''' <summary>Serial numbers as loaded; the saved order hands them out again from the top.</summary>
    Dim Serial_List As New List(Of Integer)

    Private Sub FrmFixed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim DTM As New DataTable
        PassGo = False
        DG.Rows.Clear()
        Serial_List.Clear()
        If DatabaseType = True Then
            GDR = Nothing : GSQLCmd.CommandType = CommandType.Text
            GSQLCmd.CommandText = "SELECT * FROM [List] Where [Table_Number] = " & T_NumRec & " Order By [Serial_Number]"
            GDR = GSQLCmd.ExecuteReader : DTM.Load(GDR) : GDR.Close()
        Else
            AccessDR = Nothing : AccessCmd.CommandType = CommandType.Text
            AccessCmd.CommandText = "SELECT * FROM [List] Where [Table_Number] = " & T_NumRec & " Order By [Serial_Number]"
            AccessDR = AccessCmd.ExecuteReader : DTM.Load(AccessDR) : AccessDR.Close()
        End If
        For Each R As DataRow In DTM.Rows
            Serial_List.Add(Val(R("Serial_Number").ToString))
            ' Rows without a filter caption show their field name.
            DG.Rows.Add(R("Id"), IIf(R("Field_Caption1").ToString = "", R("Field_Name").ToString, R("Field_Caption1").ToString), _
                        R("Field_Caption2").ToString, Val(R("Field_Width").ToString), R("Def_Field_Caption2").ToString, Val(R("Def_Field_Width").ToString))
        Next
    End Sub

    ''' <summary>Swaps the current row with the one above (-1) or below (+1).</summary>
    Private Sub Move_Row(ByVal Stp As Integer)
        If DG.CurrentRow Is Nothing Then Exit Sub
        Dim i As Integer = DG.CurrentRow.Index, C As Integer, V As Object
        If i + Stp < 0 Or i + Stp > DG.RowCount - 1 Then Exit Sub
        DG.EndEdit()
        For C = 0 To DG.ColumnCount - 1
            V = DG.Item(C, i).Value : DG.Item(C, i).Value = DG.Item(C, i + Stp).Value : DG.Item(C, i + Stp).Value = V
        Next
        DG.CurrentCell = DG.Item(DG.CurrentCell.ColumnIndex, i + Stp)
    End Sub

    Private Sub CmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUp.Click
        Move_Row(-1)
    End Sub

    Private Sub CmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDown.Click
        Move_Row(1)
    End Sub

    Private Sub CmdDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDef.Click
        DG.EndEdit()
        For i As Integer = 0 To DG.RowCount - 1
            DG.Item(2, i).Value = DG.Item(4, i).Value
            DG.Item(3, i).Value = DG.Item(5, i).Value
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Cursor = Cursors.WaitCursor
        DG.EndEdit()
        Open_Net()
        For i As Integer = 0 To DG.RowCount - 1
            Data_Run("UPDATE [List] SET [Serial_Number] = @P0, [Field_Caption2] = @P1, [Field_Width] = @P2 Where [Id] = @P3", Serial_List(i), DG.Item(2, i).Value & "", CInt(Val(DG.Item(3, i).Value & "")), DG.Item(0, i).Value)
        Next
        Close_Net()
        Me.Cursor = Cursors.Default
        PassGo = True
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
