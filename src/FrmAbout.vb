''' <summary>
''' Shows the application title, a machine ID from MacAddress and the registration ID stored under
''' the current user's registry key named by STitle. The register button stays visible unless the
''' stored value equals Get_Serial of that machine ID; a matching entry is saved and enables the
''' main form's F2 items.
''' </summary>
Public NotInheritable Class FrmAbout

    Private Sub FrmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' An empty assembly title falls back to the assembly name without its extension.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        LabelVersion.Text = "Computer ID : " & MacAddress()
        ' A missing key or value reads as "0", which is then displayed as the ID.
        LabelCopyright.Text = "Registration ID : " + My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & STitle, "Num", "0")
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & STitle, "Num", "0") = Get_Serial(MacAddress()) Then
            CmdReg.Visible = False
        Else
            CmdReg.Visible = True
        End If
    End Sub

    Private Sub CmdReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdReg.Click
        ' The previous entry pre-fills the box; cancelling returns an empty string, which goes
        ' through the same comparison.
        gStr = InputBox("Type The Registration ID ...", STitle, gStr)
        If gStr = Get_Serial(MacAddress()) Then
            ' Written only after a match, so a wrong entry never overwrites the stored value.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\" & STitle, "Num", gStr)
            MessageBox.Show("Registration Succeeded ...", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            LabelCopyright.Text = "Registration ID : " & gStr
            FrmMain.ToolF2.Enabled = True
            FrmMain.MenuF2.Enabled = True
        Else
            MsgBox("Incorrect Registration ID !", MsgBoxStyle.Exclamation, STitle)
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
