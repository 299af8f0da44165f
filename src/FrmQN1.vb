' Windows Forms form that pairs designer-generated cleanup and construction with form-level state:
' a DataSet, SQL Server and OleDb data adapters, several ListBoxes used as in-memory lists, flags
' and integer counters.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmQN1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only an explicit Dispose call passes disposing as True, so the designer's container
            ' is released then and skipped during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running in Finally ensures the base form is disposed even if releasing components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim BCode As Byte = 0

    Dim DS As New DataSet
    Dim SFind As String
    Dim NoInv As String
    ''' <summary>
    ''' These ListBoxes are created in code and not added to Controls here, so they hold items
    ''' without being displayed.
    ''' </summary>
    Dim Width_List As New ListBox
    Dim Field_List As New ListBox
    Dim Ok As Boolean
    Dim Lorvator As Boolean
    Dim Send As Boolean
    Dim Adapt As New SqlClient.SqlDataAdapter
    Dim Caption1_List As New ListBox
    Dim Caption2_List As New ListBox
    Dim LastCol As Integer
    Dim LastRow As Integer
    Dim bDoNotEdit As Boolean = False
    Dim LRMoney As New ListBox
    Dim LSolM As New ListBox
    Dim AAdapt As New OleDb.OleDbDataAdapter
    Dim NumRec As Integer
    Dim NumInv As Integer
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
