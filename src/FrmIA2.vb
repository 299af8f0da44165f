' Builds a printed shipment report for one invoice chosen by city and number. Picking a city fills
' the number list and a hidden parallel invoice list, and the OK button is enabled only for a
' nonzero invoice that the user check allows. On OK the invoice header in Ship_A and its Ship_F
' lines are copied from SQL Server or Access into a local Jet temp database. Adjacent ranges there
' are merged, and the result is loaded into DataTempSet and sent to the Crystal report. The
' dataset DS, the recordset TDataRc and the busy flag are form fields shared by the OK handler and
' its error path.
Imports ADODB
Public Class FrmIA2
    Dim DS As New DataSet
    ''' <summary>
    ''' Never shown; it is kept in step with NumErs by position, and its text is the invoice number
    ''' used in every query.
    ''' </summary>
    Dim NumInv As New ComboBox
    Dim Text10_List As New ListBox
    Dim Adapt As New SqlClient.SqlDataAdapter
    Dim AAdapt As New OleDb.OleDbDataAdapter
    Dim TDataRc As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Set for the whole run of CmdOk_Click, whose DoEvents calls can deliver another click that
    ''' would otherwise start a second copy mid-run.
    ''' </summary>
    Dim CmdOkBusy As Boolean

    Private Sub FrmIA2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Read_Text(City, "ACC_W", "City")
        City.Text = Users_City
    End Sub

    Private Sub City_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles City.TextChanged
        Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        ' A zero or non-numeric invoice text keeps OK disabled whatever Users_CheckL returns.
        If Not Val(NumInv.Text) = 0 Then CmdOk.Enabled = Users_CheckL(164) Else CmdOk.Enabled = False
    End Sub

    Private Sub NumErs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged
        ' The two lists are matched only by index, so this relies on Read_NumErs filling them in
        ' the same order.
        NumInv.SelectedIndex = NumErs.SelectedIndex
        If Not Val(NumInv.Text) = 0 Then CmdOk.Enabled = Users_CheckL(164) Else CmdOk.Enabled = False
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' A failing statement stops this routine and the error is reported.
        If CmdOkBusy Then Exit Sub
        CmdOkBusy = True
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim DescA As String
        Dim TypeA As String
        Dim FrmTrd, ToTrd As Long
        Dim SNum, SKgOne As Double

        Me.Cursor = Cursors.WaitCursor

        Open_Net()
        ' Closes a connection left open by an earlier run so the Open below starts on a closed
        ' object.
        If (dbTemp.State = 1) Then dbTemp.Close()

        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
        ' Both temp tables are emptied so the report holds only this invoice.
        dbTemp.Execute("Delete * From Ship_A")
        dbTemp.Execute("Delete * From Ship_F")

        If DatabaseType Then
            ' Val turns the invoice text into a number, so the query carries a numeric literal;
            ' DatabaseType picks SQL Server, otherwise Access.
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & Val(NumInv.Text), AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
        End If

        ' The header is written only when Open_Rec finds no temp row. Rows(0) is read without a
        ' count check, so an invoice with no Ship_A row raises an error that goes to ErrHandler.
        If Open_Rec(dbTemp, TDataRc, "Select * From Ship_A Where [Number] = " & Val(NumInv.Text)) = vbFalse Then
            TDataRc.AddNew()
            TDataRc.Fields("Number").Value = DS.Tables("Ship_A").Rows(0).Item("Number").ToString
            TDataRc.Fields("City").Value = DS.Tables("Ship_A").Rows(0).Item("City").ToString
            TDataRc.Fields("NumErs").Value = DS.Tables("Ship_A").Rows(0).Item("NumErs").ToString
            TDataRc.Update()
        End If
        TDataRc.Close()

        ' Opens the now-empty temp Ship_F so each fetched line can be appended.
        Open_Rec(dbTemp, TDataRc, "Select * From Ship_F")
        If DatabaseType Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_F] Where [NumInv] = " & Val(NumInv.Text) & " Order By [FrmTrd]", GSQLConnection)
            Adapt.Fill(DS, "Ship_F")
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_F] Where [NumInv] = " & Val(NumInv.Text) & " Order By [FrmTrd]", AccessConnection)
            AAdapt.Fill(DS, "Ship_F")
        End If
        For I = 0 To DS.Tables("Ship_F").Rows.Count - 1
            TDataRc.AddNew()
            TDataRc.Fields("Number").Value = DS.Tables("Ship_F").Rows(I).Item("Number").ToString
            TDataRc.Fields("NumP").Value = DS.Tables("Ship_F").Rows(I).Item("NumP").ToString
            TDataRc.Fields("NumInv").Value = DS.Tables("Ship_F").Rows(I).Item("NumInv").ToString
            TDataRc.Fields("NumErs").Value = DS.Tables("Ship_F").Rows(I).Item("NumErs").ToString
            TDataRc.Fields("NumTrd").Value = DS.Tables("Ship_F").Rows(I).Item("NumTrd").ToString
            TDataRc.Fields("FrmTrd").Value = DS.Tables("Ship_F").Rows(I).Item("FrmTrd").ToString
            TDataRc.Fields("ToTrd").Value = DS.Tables("Ship_F").Rows(I).Item("ToTrd").ToString
            TDataRc.Fields("DescA").Value = DS.Tables("Ship_F").Rows(I).Item("DescA").ToString
            TDataRc.Fields("DescE").Value = DS.Tables("Ship_F").Rows(I).Item("DescE").ToString
            TDataRc.Fields("TypeA").Value = DS.Tables("Ship_F").Rows(I).Item("TypeA").ToString
            TDataRc.Fields("TypeE").Value = DS.Tables("Ship_F").Rows(I).Item("TypeE").ToString
            TDataRc.Fields("Num").Value = DS.Tables("Ship_F").Rows(I).Item("Num").ToString
            TDataRc.Fields("KgOne").Value = DS.Tables("Ship_F").Rows(I).Item("KgOne").ToString
            TDataRc.Fields("S1").Value = DS.Tables("Ship_F").Rows(I).Item("S1").ToString
            TDataRc.Fields("S2").Value = DS.Tables("Ship_F").Rows(I).Item("S2").ToString
            TDataRc.Fields("S3").Value = DS.Tables("Ship_F").Rows(I).Item("S3").ToString
            TDataRc.Fields("KgAll").Value = DS.Tables("Ship_F").Rows(I).Item("KgAll").ToString
            TDataRc.Fields("First").Value = DS.Tables("Ship_F").Rows(I).Item("First").ToString
            TDataRc.Fields("SNum").Value = DS.Tables("Ship_F").Rows(I).Item("SNum").ToString
            TDataRc.Fields("SKgOne").Value = DS.Tables("Ship_F").Rows(I).Item("SKgOne").ToString
            TDataRc.Fields("Quality").Value = DS.Tables("Ship_F").Rows(I).Item("Quality").ToString
            TDataRc.Fields("SSize").Value = DS.Tables("Ship_F").Rows(I).Item("SSize").ToString
            TDataRc.Fields("SolOne").Value = DS.Tables("Ship_F").Rows(I).Item("SolOne").ToString
            TDataRc.Fields("SolAll").Value = DS.Tables("Ship_F").Rows(I).Item("SolAll").ToString
            TDataRc.Fields("PType").Value = DS.Tables("Ship_F").Rows(I).Item("PType").ToString
            TDataRc.Fields("Num_G").Value = DS.Tables("Ship_F").Rows(I).Item("Num_G").ToString
            TDataRc.Update()
            Application.DoEvents()
        Next I

        ' Removes the fetched rows so a later Fill into DS does not add to rows left from this
        ' run.
        DS.Clear()
        TDataRc.Close()

        ' Sorting by DescA, TypeA, FrmTrd brings mergeable lines together. The variables hold the
        ' last row kept. For example, rows (A, X, 1 to 5, SNum 10) and (A, X, 6 to 9, SNum 4) end
        ' as one row 1 to 9 with SNum 14.
        If Open_Rec(dbTemp, TDataRc, "Select * From Ship_F Order By [DescA], [TypeA], [FrmTrd]") > 0 Then
            DescA = TDataRc.Fields("DescA").Value
            TypeA = TDataRc.Fields("TypeA").Value
            FrmTrd = TDataRc.Fields("FrmTrd").Value
            ToTrd = TDataRc.Fields("ToTrd").Value
            SNum = TDataRc.Fields("SNum").Value
            SKgOne = TDataRc.Fields("SKgOne").Value

            Do While Not TDataRc.EOF()
                ' The very first row fails the FrmTrd test against its own ToTrd, so it only seeds
                ' the variables.
                If TDataRc.Fields("DescA").Value = DescA And _
                    TDataRc.Fields("TypeA").Value = TypeA And _
                    TDataRc.Fields("FrmTrd").Value = ToTrd + 1 Then
                    DescA = TDataRc.Fields("DescA").Value
                    TypeA = TDataRc.Fields("TypeA").Value
                    FrmTrd = TDataRc.Fields("FrmTrd").Value
                    ToTrd = TDataRc.Fields("ToTrd").Value
                    SNum = TDataRc.Fields("SNum").Value
                    SKgOne = TDataRc.Fields("SKgOne").Value

                    ' The contiguous row is deleted and its end and quantities are folded into the
                    ' row before it. ToTrd now holds the extended end, so a following row starting
                    ' at 10 would also be compared against it.
                    TDataRc.Delete(ADODB.AffectEnum.adAffectCurrent)
                    TDataRc.MovePrevious()
                    TDataRc.Fields("ToTrd").Value = ToTrd
                    TDataRc.Fields("SNum").Value = TDataRc.Fields("SNum").Value + SNum
                    TDataRc.Fields("SKgOne").Value = TDataRc.Fields("SKgOne").Value + SKgOne
                    TDataRc.Update()
                Else
                    DescA = TDataRc.Fields("DescA").Value
                    TypeA = TDataRc.Fields("TypeA").Value
                    FrmTrd = TDataRc.Fields("FrmTrd").Value
                    ToTrd = TDataRc.Fields("ToTrd").Value
                    SNum = TDataRc.Fields("SNum").Value
                    SKgOne = TDataRc.Fields("SKgOne").Value
                End If
                TDataRc.MoveNext()
                Application.DoEvents()
            Loop
        End If
        TDataRc.Close()
        dbTemp.Close()
        ' The merged temp data is read again through TempCon after dbTemp is closed.
        TempCon.Open()
        Me.Cursor = Cursors.Default
        Close_Net()

        DataTempAdapter = New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM Ship_A", TempCon)
        DataTempAdapter.Fill(DataTempSet, "Ship_A")

        DataTempAdapter = New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM Ship_F", TempCon)
        DataTempAdapter.Fill(DataTempSet, "Ship_F")

        TempCon.Close()
        ' DataTempSet is cleared after printing so the next report does not reuse these rows.
        ClassReport.Print_Crystal(DataTempSet, 62, False)
        DataTempSet.Clear()
        CmdOkBusy = False
        Exit Sub
ErrHandler:
        ' Every open object is released and the busy flag reset so the form can run again after an
        ' error.
        Me.Cursor = Cursors.Default
        DS.Clear()
        DataTempSet.Clear()
        MsgBox(Err.Description, MsgBoxStyle.Critical)
        ' State 1 is the ADO open state; only open objects are closed, since closing a closed one
        ' would raise another error inside the handler.
        If TDataRc.State = 1 Then TDataRc.Close()
        If dbTemp.State = 1 Then dbTemp.Close()
        If TempCon.State = ConnectionState.Open Then TempCon.Close()
        Close_Net()
        CmdOkBusy = False
    End Sub
End Class
