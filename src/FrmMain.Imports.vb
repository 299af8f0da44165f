Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Partial Public Class FrmMain
    Inherits Form
End Class
