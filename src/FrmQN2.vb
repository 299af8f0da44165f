' A partial Windows form that declares three grid text columns, a DataSet with SQL and OLE DB data
' adapters, several ListBox holders, flags and counters, then builds its controls in the
' constructor and frees them in Dispose.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmQN2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGRMoney As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim DS As New DataSet
    Dim Ok As Boolean
    Dim Send As Boolean
    Dim SFind As String = ""

    Dim Width_List As New ListBox
    Dim Field_List As New ListBox

    Dim Adapt As New SqlDataAdapter
    Dim Caption1_List As New ListBox
    Dim Caption2_List As New ListBox
    Dim LastCol, LastRow As Integer
    Dim bDoNotEdit As Boolean = False
    ''' <summary>
    ''' As New with two names gives each of LRMoney and LSolM its own separate ListBox.
    ''' </summary>
    Dim LRMoney, LSolM As New ListBox
    Dim AAdapt As New System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' All five counters start at zero.
    ''' </summary>
    Dim NumRec, NumCodeD, i, j, k As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form dispose its handle even if components.Dispose throws.
        Try
            ' components stays Nothing unless the designer code created it, so the check avoids a
            ' null call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
