Imports System.Data.SqlClient
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmImp2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared across calls of Read_NumErs. Rows from either adapter land in its "Ship_A" table, and
    ''' Read_NumErs empties that table after copying the rows to the list.
    ''' </summary>
    Dim DS As New DataSet
    Dim SS As String = ""
    Dim NumB1 As Integer = 0
    Dim Adapt As New SqlDataAdapter
    Dim NumInv As Integer
    Dim NumB As Integer
    Dim NumQ As Integer
    Dim AAdapt As New OleDbDataAdapter
    ''' <summary>
    ''' Reused by CmdEdit_Click to test the chosen file. That handler's Finally block closes it
    ''' again, so it is closed before the next use.
    ''' </summary>
    Dim TDataRc As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TDataRc1 As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TDataRc2 As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TDataRc3 As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TDataRc4 As ADODB.Recordset = New ADODB.RecordsetClass

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmImp2))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.NumErs = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FileName = New System.Windows.Forms.Label()
        Me.Bar1 = New System.Windows.Forms.ProgressBar()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CmdEdit, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdOk, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdCancel, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(235, 242)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(303, 33)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(104, 3)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(95, 27)
        Me.CmdEdit.TabIndex = 1
        Me.CmdEdit.Text = "استعراض"
        Me.CmdEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdEdit.UseVisualStyleBackColor = True
        '
        'CmdOk
        '
        Me.CmdOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOk.Image = CType(resources.GetObject("CmdOk.Image"), System.Drawing.Image)
        Me.CmdOk.Location = New System.Drawing.Point(205, 3)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(95, 27)
        Me.CmdOk.TabIndex = 0
        Me.CmdOk.Text = "موافق"
        Me.CmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(3, 3)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(95, 27)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "إلغاء الأمر"
        Me.CmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Check2)
        Me.GroupBox1.Controls.Add(Me.NumErs)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.FileName)
        Me.GroupBox1.Controls.Add(Me.Bar1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(525, 219)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Check2
        '
        Me.Check2.AutoSize = True
        Me.Check2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.Color.Purple
        Me.Check2.Location = New System.Drawing.Point(345, 188)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(158, 18)
        Me.Check2.TabIndex = 10
        Me.Check2.Text = "جداول الأصناف التجارية"
        Me.Check2.UseVisualStyleBackColor = True
        '
        'NumErs
        '
        Me.NumErs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.NumErs.ForeColor = System.Drawing.Color.Navy
        Me.NumErs.FormattingEnabled = True
        Me.NumErs.Location = New System.Drawing.Point(18, 25)
        Me.NumErs.Name = "NumErs"
        Me.NumErs.Size = New System.Drawing.Size(207, 94)
        Me.NumErs.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(18, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(488, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "انتظار تحديد الإرساليات المطلوب تصديرها ..."
        '
        'FileName
        '
        Me.FileName.AutoSize = True
        Me.FileName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileName.ForeColor = System.Drawing.Color.Purple
        Me.FileName.Location = New System.Drawing.Point(18, 188)
        Me.FileName.Name = "FileName"
        Me.FileName.Size = New System.Drawing.Size(65, 16)
        Me.FileName.TabIndex = 2
        Me.FileName.Text = "File Name"
        '
        'Bar1
        '
        Me.Bar1.Location = New System.Drawing.Point(18, 149)
        Me.Bar1.Maximum = 1000
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(490, 21)
        Me.Bar1.TabIndex = 3
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.Color.Purple
        Me.RadioButton2.Location = New System.Drawing.Point(326, 72)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(138, 20)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "استيراد الإرساليات"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.Purple
        Me.RadioButton1.Location = New System.Drawing.Point(337, 36)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(127, 20)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "تصدير الإرساليات"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'FrmImp2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(550, 289)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImp2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "استيراد وتصدير إرساليات الشحن ..."
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Bar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents FileName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumErs As System.Windows.Forms.CheckedListBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Loads the distinct shipment numbers from Ship_A into the NumErs checklist, replacing the
    ''' items already there. The source is SQL Server or Access, depending on the global
    ''' DatabaseType flag.
    ''' </summary>
    Private Sub Read_NumErs()
        NumErs.Items.Clear()
        ' Both branches fill the same DataSet table name, so the copying loop below works the same
        ' for either back end.
        If DatabaseType = True Then
            ' Grouping by NumErs gives one list entry per shipment number, however many rows share
            ' it.
            Adapt = New SqlDataAdapter("SELECT [NumErs] FROM [Ship_A] Group By [NumErs]", GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
        Else
            AAdapt = New OleDbDataAdapter("SELECT [NumErs] FROM [Ship_A] Group By [NumErs]", AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
        End If

        ' With no rows in Ship_A the loop body never runs and the checklist stays empty. Each
        ' value is added as its ToString text, so a DBNull shipment number appears as an empty
        ' entry.
        For I As Integer = 0 To DS.Tables("Ship_A").Rows.Count - 1
            NumErs.Items.Add(DS.Tables("Ship_A").Rows(I).Item("NumErs").ToString())
        Next
        ' Fill appends rows to the shared DataSet, so clearing it here keeps the next call from
        ' listing every number twice.
        DS.Clear()
    End Sub
    ''' <summary>
    ''' Lets the user pick an Access .MDB file through the dialog owned by FrmMain. The file is
    ''' accepted only if it opens through Jet and its Users table can be read; acceptance enables
    ''' CmdOk and shows the path in the FileName label.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        FrmMain.OpenFileDialog1.Filter = "Microsoft Office Access Files (*.MDB) | *.MDB"
        ' Clearing the name first lets the check below tell a cancelled dialog from a chosen file,
        ' instead of seeing the previous selection again.
        FrmMain.OpenFileDialog1.FileName = ""
        FrmMain.OpenFileDialog1.Title = "استعراض ..."
        FrmMain.OpenFileDialog1.InitialDirectory = ""
        ' With name validation off, any path the dialog returns is tested only by the open attempt
        ' below, and a failure there lands in the Catch block.
        FrmMain.OpenFileDialog1.ValidateNames = False
        FrmMain.OpenFileDialog1.ShowDialog()
        ' A cancelled dialog leaves SafeFileName empty, so nothing is opened and CmdOk keeps its
        ' current state.
        If FrmMain.OpenFileDialog1.SafeFileName <> "" Then
            Try
                'Reading file data
                dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FrmMain.OpenFileDialog1.FileName, "", "", -1)
                ' Reading the Users table proves the file opens as a Jet database with that table;
                ' CmdOk is enabled only after this succeeds.
                Open_Rec(dbTemp, TDataRc, "Select * From [Users]")
                TDataRc.Close()
                dbTemp.Close()
                CmdOk.Enabled = True
                ' The label shows the full path in upper case, while SafeFileName, checked above,
                ' holds only the name part.
                FileName.Text = FrmMain.OpenFileDialog1.FileName.ToUpper
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
                ' Any failure disables the transfer, even if an earlier file had been accepted.
                CmdOk.Enabled = False
            Finally
                ' State 1 is adStateOpen; the check skips objects already closed in the Try block,
                ' so TDataRc and dbTemp end up closed and reusable on the next click.
                If TDataRc.State = 1 Then TDataRc.Close()
                If dbTemp.State = 1 Then dbTemp.Close()
            End Try
        End If
    End Sub
End Class
