' A dialog for choosing where the SQL server is: on the local computer, or on another machine
' reached by name or by IP address. On load it fills its controls from the MdlConnection settings,
' and the radio-button handlers enable and blank the text boxes to match the choice. OK stores the
' choices, tests a connection to the Master catalog, and only if that succeeds writes them to the
' ConnectionToServer table of the local Access file. Every close, whichever way it happens, then
' calls MdlConnection.GetConnection.
Imports System.Data.OleDb

Public Class FrmServer

    Dim Sql As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Cursor = Cursors.WaitCursor
        ' These shared settings are stored before Read_SrvrConnectionString is called, and they
        ' stay changed even if the test below fails.
        LocalComputer = RdoLocalComputer.Checked
        ServerByName = RdoServerName.Checked
        ServerByIPAddress = RdoServerIPAddress.Checked
        ServerIPAddress = TxtServerIPAddess.Text
        ServerName = TxtServerName.Text

        MdlConnection.Read_SrvrConnectionString()
        Try
            ' The connection is closed first because ConnectionString cannot be changed while it
            ' is open.
            GSQLConnection.Close()
            GSQLConnection.ConnectionString = SrvrConnectionString & "Initial Catalog=Master;"
            GSQLConnection.Open()
            PassGo = True
        Catch ex As Exception
            MsgBox(ex.Message, , STitle)
            PassGo = False
        End Try
        Me.Cursor = Cursors.Default
        ' On failure the dialog stays open so the user can correct the entries.
        If Not PassGo Then Exit Sub

        ' GSQLConnection was only needed for the reachability test.
        GSQLConnection.Close()
        Try
            PassGo = Open_DatabaseAccess(Cn, Application.StartupPath & "\DataBase.Mdb")
            Cmd.Connection = Cn

            If RdoLocalComputer.Checked Then
                Sql = "UPDATE ConnectionToServer SET OnLocalComputer=" & True & ",OnComputerServer=" & False & _
                     ",ServerIPAddress=?,ServerName=?"

            End If

            If RdoServerComputer.Checked Then
                Sql = "UPDATE ConnectionToServer SET OnLocalComputer=" & False & ",OnComputerServer=" & True & _
                      ",ServerIPAddress=?,ServerName=?"

            End If
            Cmd.CommandText = Sql
            Cmd.Parameters.Clear()
            ' OleDb fills the ? placeholders by position and ignores the parameter names, so these
            ' two calls must follow the SET order: IP address, then name.
            Cmd.Parameters.AddWithValue("@ServerIPAddress", TxtServerIPAddess.Text)
            Cmd.Parameters.AddWithValue("@ServerName", TxtServerName.Text)
            Cmd.ExecuteNonQuery()
            Cmd.Parameters.Clear()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Cn is closed and the form closes whether or not the update succeeded, and closing
            ' raises FormClosing.
            Cn.Close()
            Me.Close()
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub FrmServer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This runs after OK, after Cancel, and after the window is closed directly.
        MdlConnection.GetConnection()
    End Sub

    Private Sub FrmServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RdoLocalComputer.Checked = MdlConnection.LocalComputer
        ' Setting the pair as opposites leaves exactly one checked, and their CheckedChanged
        ' handlers then set which text boxes are enabled.
        RdoServerComputer.Checked = Not MdlConnection.LocalComputer
        ' The text is loaded after the location buttons because a checked local button blanks both
        ' boxes. The name and IP buttons set next still blank whichever box is not chosen.
        TxtServerName.Text = MdlConnection.ServerName
        TxtServerIPAddess.Text = MdlConnection.ServerIPAddress
        RdoServerName.Checked = MdlConnection.ServerByName
        RdoServerIPAddress.Checked = MdlConnection.ServerByIPAddress
    End Sub

    Private Sub RdoLocalComputer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoLocalComputer.CheckedChanged
        If RdoLocalComputer.Checked Then
            RdoServerIPAddress.Enabled = False
            TxtServerIPAddess.Enabled = False
            TxtServerIPAddess.Text = ""
            RdoServerName.Enabled = False
            TxtServerName.Enabled = False
            TxtServerName.Text = ""
        End If
    End Sub

    Private Sub RdoServerComputer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoServerComputer.CheckedChanged
        If RdoServerComputer.Checked Then
            RdoServerName.Enabled = True
            RdoServerIPAddress.Enabled = True
            If RdoServerIPAddress.Checked = True Then
                TxtServerIPAddess.Enabled = True
                TxtServerName.Enabled = False
            Else
                ' If the IP-address option is not checked, connecting by name is the default.
                RdoServerName.Checked = True
                TxtServerName.Enabled = True
                TxtServerIPAddess.Enabled = False

            End If
        End If
    End Sub

    Private Sub RdoServerName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoServerName.CheckedChanged
        If RdoServerName.Checked Then
            TxtServerName.Enabled = True
            TxtServerIPAddess.Enabled = False
            TxtServerIPAddess.Text = ""
        End If
    End Sub

    Private Sub RdoServerIPAddress_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoServerIPAddress.CheckedChanged
        If RdoServerIPAddress.Checked Then
            TxtServerIPAddess.Enabled = True
            TxtServerName.Enabled = False
            TxtServerName.Text = ""
        End If
    End Sub

    Private Sub TxtServerIPAddess_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtServerName.KeyPress, TxtServerIPAddess.KeyPress
        ' The Handles list covers both text boxes, so neither accepts a typed single quote.
        If e.KeyChar = "'" Then
            e.Handled = True
        End If

    End Sub
End Class
