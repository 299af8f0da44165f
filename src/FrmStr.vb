' Rebuilds account-related data in two passes when OK is clicked. The first pass reads every ACC_A
' row and writes its Number into the numeric code columns of ACC_D, ACC_E, Constants, Ship_A and
' Ship_E wherever the matching code column equals that row's Code. The second pass zeroes the
' balance columns in ACC_A, then replays ACC_D_E rows whose SSend matches a fixed value, in Date,
' Number, Num order, by passing each amount to Make_HR. DatabaseType selects SqlClient or OleDb
' objects throughout. Any error jumps to one handler that closes readers, clears data, restores
' the controls and shows the message.
#Region " الإستيرادات "

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

#End Region

Public Class FrmStr

#Region " تعريف المتغيرات "

  ''' <summary>
  ''' Holds ACC_A for the first pass only; it is cleared afterwards and in the error handler so a
  ''' later run starts from an empty table.
  ''' </summary>
  Dim DS As New DataSet
  Dim DT1 As New DataTable
  Dim Number As Integer = 0
  Dim Adapt As New SqlDataAdapter
  Dim AAdapt As New OleDbDataAdapter

#End Region

  Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
    On Error GoTo CmdOk_Error
    ' Both buttons are disabled because the DoEvents calls below process clicks mid-run, which
    ' could otherwise start a nested run.
    Me.Cursor = Cursors.WaitCursor
    Open_Net()
    CmdOk.Enabled = False
    CmdCancel.Enabled = False

    '-------------------------------
    Label1.Text = "ترتيب أرقام الحسابات ..."
    If DatabaseType Then
      Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A]", GSQLConnection)
      Adapt.Fill(DS, "ACC_A")
    Else
      AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A]", AccessConnection)
      AAdapt.Fill(DS, "ACC_A")
    End If
    Bar1.Maximum = DS.Tables("ACC_A").Rows.Count
    For I As Integer = 0 To DS.Tables("ACC_A").Rows.Count - 1
      tCode = DS.Tables("ACC_A").Rows(I).Item("Code").ToString
      ' CInt throws on an empty or non-numeric Number, which sends control to CmdOk_Error.
      T_NumRec = CInt(DS.Tables("ACC_A").Rows(I).Item("Number").ToString)
      ' The code is escaped once and reused in all eleven updates below.
      Dim CodeLit As String = SqlLiteral(tCode)
      Data_UpDate("ACC_D", "[NumCodeD] = " & T_NumRec, " Where [CodeD] = '" & CodeLit & "'")
      Data_UpDate("ACC_E", "[NumCode] = " & T_NumRec, " Where [Code] = '" & CodeLit & "'")
      Data_UpDate("Constants", "[NumCode1] = " & T_NumRec, " Where [Code1] = '" & CodeLit & "'")
      Data_UpDate("Constants", "[NumCode2] = " & T_NumRec, " Where [Code2] = '" & CodeLit & "'")
      Data_UpDate("Constants", "[NumCode3] = " & T_NumRec, " Where [Code3] = '" & CodeLit & "'")
      Data_UpDate("Constants", "[NumCode4] = " & T_NumRec, " Where [Code4] = '" & CodeLit & "'")
      Data_UpDate("Ship_A", "[NumCode1] = " & T_NumRec, " Where [Code1] = '" & CodeLit & "'")
      Data_UpDate("Ship_A", "[NumCode2] = " & T_NumRec, " Where [Code2] = '" & CodeLit & "'")
      Data_UpDate("Ship_E", "[NumCode1] = " & T_NumRec, " Where [Code1] = '" & CodeLit & "'")
      Data_UpDate("Ship_E", "[NumCode2] = " & T_NumRec, " Where [Code2] = '" & CodeLit & "'")
      Data_UpDate("Ship_E", "[NumCode3] = " & T_NumRec, " Where [Code3] = '" & CodeLit & "'")
      Bar1.Value = I + 1
      Application.DoEvents()
    Next I
    DS.Clear()

    '-------------------------------
    '-------------------------------
    Label1.Text = "ترتيب أرصدة الحسابات ..."
    ' The replay below starts from these zeroed columns; the empty third argument adds no Where
    ' clause, so every ACC_A row is reset.
    Data_UpDate("ACC_A", "[Rased] = 0, [SRased] = '', [Maden] = 0, [Daen] = 0, [Bak] = 0", "")
    If DatabaseType Then
      ' Ordering by Date, Number, Num replays the rows in that sequence.
      GSQLCmd = New SqlCommand("SELECT * From ACC_D_E WHERE [SSend] = 'مرحل' Order By [Date], [Number], [Num]", GSQLConnection)
      GDR = GSQLCmd.ExecuteReader
      DT1.Load(GDR)
      GDR.Close()
    Else
      AccessCmd = New OleDbCommand("SELECT * From ACC_D_E WHERE [SSend] = 'مرحل' Order By [Date], [Number], [Num]", AccessConnection)
      AccessDR = AccessCmd.ExecuteReader
      DT1.Load(AccessDR)
      AccessDR.Close()
    End If
    Bar1.Maximum = DT1.Rows.Count
    For I As Integer = 0 To DT1.Rows.Count - 1
      ' Val yields 0 for empty or non-numeric text, so a row with both amounts zero is skipped.
      ' Example: E_Maden 50 calls Make_HR(50, …, True, E_Code), and if NumCodeD is 7 it also calls
      ' Make_HR(50, …, False, CodeD). A credit row uses the same calls with the flags swapped.
      If Val(DT1.Rows(I).Item("E_Maden").ToString) <> 0 Then
        Make_HR(Val(DT1.Rows(I).Item("E_Maden").ToString), Val(DT1.Rows(I).Item("E_SolM").ToString), DT1.Rows(I).Item("E_Money").ToString, True, DT1.Rows(I).Item("E_Code").ToString)
        If Val(DT1.Rows(I).Item("NumCodeD").ToString) <> 0 Then
          Make_HR(Val(DT1.Rows(I).Item("E_Maden").ToString), Val(DT1.Rows(I).Item("E_SolM").ToString), DT1.Rows(I).Item("E_Money").ToString, False, DT1.Rows(I).Item("CodeD").ToString)
        End If
      Else
        If Val(DT1.Rows(I).Item("E_Daen").ToString) <> 0 Then
          Make_HR(Val(DT1.Rows(I).Item("E_Daen").ToString), Val(DT1.Rows(I).Item("E_SolM").ToString), DT1.Rows(I).Item("E_Money").ToString, False, DT1.Rows(I).Item("E_Code").ToString)
          If Val(DT1.Rows(I).Item("NumCodeD").ToString) <> 0 Then
            Make_HR(Val(DT1.Rows(I).Item("E_Daen").ToString), Val(DT1.Rows(I).Item("E_SolM").ToString), DT1.Rows(I).Item("E_Money").ToString, True, DT1.Rows(I).Item("CodeD").ToString)
          End If
        End If
      End If
      Bar1.Value = I + 1
      Application.DoEvents()
    Next I

    DT1.Clear()
    '-------------------------------

    Me.Cursor = Cursors.Default
    Close_Net()

    CmdOk.Enabled = True
    CmdCancel.Enabled = True
    ' The form closes only on success; after an error it stays open with the buttons re-enabled.
    Me.Close()
    Exit Sub

CmdOk_Error:
    Dim ErrMsg As String = Err.Description
    ' Either reader may still be open if the failure happened while loading DT1.
    If GDR IsNot Nothing AndAlso Not GDR.IsClosed Then GDR.Close()
    If AccessDR IsNot Nothing AndAlso Not AccessDR.IsClosed Then AccessDR.Close()
    DS.Clear()
    DT1.Clear()
    Me.Cursor = Cursors.Default
    Close_Net()
    CmdOk.Enabled = True
    CmdCancel.Enabled = True
    MsgBox(ErrMsg, MsgBoxStyle.Critical)
  End Sub

  Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
    Me.Close()
  End Sub

  Private Sub FrmStr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    ' Clears any progress left from an earlier showing of the form.
    Bar1.Value = 0
  End Sub

  ''' <summary>
  ''' Doubles single quotes so a code such as A'1 becomes A''1 inside the quoted Where value;
  ''' Nothing becomes an empty string.
  ''' </summary>
  Private Shared Function SqlLiteral(ByVal Value As String) As String
    If Value Is Nothing Then Return ""
    Return Value.Replace("'", "''")
  End Function
End Class
