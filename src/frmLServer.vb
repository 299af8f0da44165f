' Lists the names of the databases on the SQL Server reached by SrvrConnectionString into List1
' when the form loads, and preselects the first one. OK and Cancel set DialogResult before
' closing, so the caller can tell them apart and then read List1.Text.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Partial Public Class FrmLServer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FrmLServer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Using disposes the SqlConnection when the list is filled, after SMO has finished with
        ' it.
        Using objConn As New SqlConnection(SrvrConnectionString)
        Dim objSvrConnection As New ServerConnection(objConn)
        Dim objSvrSMO As New Server(objSvrConnection)
        Dim objDatabase As Database

        List1.Items.Clear()

        For Each objDatabase In objSvrSMO.Databases
            List1.Items.Add(objDatabase.Name)
        Next

        ' Items(0) needs at least one database; an empty list throws ArgumentOutOfRangeException.
        List1.Text = CStr(List1.Items(0))
        End Using

    End Sub
End Class
