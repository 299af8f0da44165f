' Declares the main window of a Windows Forms program as a form class that holds a shared DataSet,
' a start date, two open-state flags and one data adapter each for SQL Server and OLE DB sources,
' all created once per form instance. The constructor builds the controls through
' InitializeComponent, and Dispose releases the component container before the base form. The
' remaining fields are the window's controls: a six-label status strip, a timer, file and folder
' dialogs, a menu strip of grouped menu items with separators, and a tool strip of buttons.
Option Strict Off
Option Explicit On

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One DataSet per form instance, created with the form and shared by any code in the class
    ''' that fills or reads tables from it.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Captured once when the form instance is created, with the time part dropped, so a form
    ''' created at 23:50 keeps that day's midnight even after the clock passes into the next day.
    ''' </summary>
    Dim SDate As Date = Now.Date

    ''' <summary>
    ''' Initial state of the two open flags for each new form: Def_Open starts True and Panel_Open
    ''' starts False.
    ''' </summary>
    Dim Def_Open As Boolean = True
    ''' <summary>
    ''' Both adapters are created without a connection or command, so a SelectCommand must be
    ''' assigned before Fill is called on either one.
    ''' </summary>
    Dim Adapt As SqlDataAdapter = New SqlDataAdapter
    Dim AAdapt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
    Dim Panel_Open As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because each WithEvents control field stays Nothing
    ''' until it is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' and components is only disposed when disposing is True, not on the finalizer path.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls with Handles clauses, and
    ''' assigning a new object to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SP1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SP2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SP3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SP4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SP5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SP6 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can update controls such
    ''' as the status labels directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Menu items and separators are declared in the order of their groups, but their placement on
    ''' the menu depends on the order they are added to each parent's item list.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FilesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuF1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuF2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuF3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuF4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuF5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuF6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConstantsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuC1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuC2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AccountsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents JournalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransportMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuB1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuB2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuB3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuB4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuB6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ServicesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuZ1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuZ2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuZ3 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Tool strip buttons are separate fields from the menu items, so each one has its own Click
    ''' event even when it leads to the same action as a menu entry.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolF2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolA2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuC5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuC4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuA1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuA3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuA5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuQ1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuQ2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuQ3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolB2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolI3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuS5 As System.Windows.Forms.ToolStripMenuItem
End Class
