' Windows Forms window with a data set, a SQL Server adapter, an OLE DB adapter, in-memory list
' and combo controls and counters; the constructor only builds the designer controls.
Imports System.Data.SqlClient
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmBN3
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Text10 As System.Windows.Forms.TextBox

    Dim Ok As Boolean
    Dim DS As New DataSet

    Dim LNumInv As New ComboBox
    Dim Text10_List As New ListBox

    Dim Adapt As New SqlDataAdapter
    Dim AAdapt As New OleDbDataAdapter

    Dim LRMoney1 As New ListBox
    Dim LSolM1 As New ListBox

    Dim LRMoney2 As New ListBox
    Dim LSolM2 As New ListBox

    Private NumRec As Integer
    Private NumInv As Integer

    Dim NumB As Integer
    Dim i As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose, not from the finalizer, and the
            ' container may be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
