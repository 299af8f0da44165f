' Form class whose Dispose releases its designer component container before the base form cleanup,
' and which holds data adapters, a DataSet, standalone list boxes and counter and string fields,
' set up once per instance in the constructor.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmBN2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only a managed dispose (disposing True) touches components, and the Nothing check
            ' skips it when no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Ok As Boolean
    Private DS As New DataSet
    ''' <summary>
    ''' These list boxes are created by field initializers, which run before the constructor body.
    ''' </summary>
    Private Width_List As System.Windows.Forms.ListBox = New System.Windows.Forms.ListBox()
    Private Field_List As System.Windows.Forms.ListBox = New System.Windows.Forms.ListBox()
    Private Adapt As New SqlClient.SqlDataAdapter
    Private Caption1_List As System.Windows.Forms.ListBox = New System.Windows.Forms.ListBox()
    Private Caption2_List As System.Windows.Forms.ListBox = New System.Windows.Forms.ListBox()
    Private bDoNotEdit As Boolean = False
    Private LRMoney As System.Windows.Forms.ListBox = New System.Windows.Forms.ListBox()
    Private LSolM As System.Windows.Forms.ListBox = New System.Windows.Forms.ListBox()
    Private AAdapt As New OleDb.OleDbDataAdapter

    Private LastCol As Integer, LastRow As Integer
    Private i As Integer
    Private j As Integer
    Private NumRec As Integer
    Private NumCode1 As Integer
    Private NumCode2 As Integer
    Private SFind As String
    Private SSLocked As String
    Private LNumErs As String
    Private Stage1 As String

    ''' <summary>
    ''' The field initializers above have already run when InitializeComponent is called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
