''' <summary>
''' Login to the company database just opened (FrmMain start-up and FrmOpen). The callers set
''' PassGo = True before showing it; it stays True only when a user name and its password match a
''' row of Users. Then the session globals are set from that row (Users_Number, Users_UserName,
''' Users_CheckL: [Code] is the owner flag at index 0 and [1]..[169] the rights, as FrmCN2 edits
''' them) and the user's Constants row is read. Cancel or closing the window leaves PassGo False.
''' </summary>
Public Class FrmPass
    Dim DTM As New DataTable

    Private Sub FrmPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PassGo = False
        DTM = New DataTable
        If DatabaseType = True Then
            'SQL Server
            GDR = Nothing : GSQLCmd.CommandType = CommandType.Text
            GSQLCmd.CommandText = "SELECT * FROM [Users] Order By [Number]" : GDR = GSQLCmd.ExecuteReader
            DTM.Load(GDR) : GDR.Close()
        Else
            'Access
            AccessDR = Nothing : AccessCmd.CommandType = CommandType.Text
            AccessCmd.CommandText = "SELECT * FROM [Users] Order By [Number]" : AccessDR = AccessCmd.ExecuteReader
            DTM.Load(AccessDR) : AccessDR.Close()
        End If
        UserName.Items.Clear()
        For Each R As DataRow In DTM.Rows
            UserName.Items.Add(R("UserName").ToString)
        Next
        If UserName.Items.Count > 0 Then UserName.SelectedIndex = 0
        PassWord.Clear()
        Me.ActiveControl = PassWord
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer, A As Byte = 0
        For Each R As DataRow In DTM.Rows
            ' The password is compared as stored in the PassWord column.
            If R("UserName").ToString = UserName.Text And R("PassWord").ToString = PassWord.Text Then
                Users_Number = R("Number")
                Users_UserName = R("UserName").ToString
                Users_CheckL(0) = R("Code")
                ' Without rights 7, 26 or 36 (the special "الخاصة" items) the lists hide rows with
                ' [SP] set, the same filters FrmCN2 builds when an owner edits himself.
                For i = 0 To 3 : SSP(i) = "" : Next
                For i = 1 To 169
                    Users_CheckL(i) = R(Trim(Str(i)))
                    If (i = 7 Or i = 26 Or i = 36) And Users_CheckL(i) = False Then
                        If DatabaseType = True Then
                            SSP(A) = " And [SP] = 'False'"
                        Else
                            SSP(A) = " And [SP] = False"
                        End If
                        A = A + 1
                    End If
                Next
                Read_Constants()
                PassGo = True
                Me.Close()
                Exit Sub
            End If
        Next
        MsgBox("إسم المستخدم أو كلمة المرور غير صحيحة", MsgBoxStyle.Exclamation, STitle)
        PassWord.Clear()
        PassWord.Focus()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
