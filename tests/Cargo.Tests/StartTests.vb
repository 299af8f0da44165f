' S1: the program's start.
Public Class StartTests
    <Fact>
    Public Sub Start_ReadsSettings_LocksMenus_ShowsReady()
        TestEnv.Fresh()
        ' A new main form, as My.Application's OnCreateMainForm creates it at start (other tests
        ' keep the default instance open).
        Dim f As New FrmMain
        f.Show()
        TestEnv.Pump()
        Assert.False(DatabaseType)
        Assert.False(f.MenuA1.Enabled)
        Assert.False(f.MenuF1.Enabled)
        Assert.True(f.MenuF2.Enabled)
        Assert.Equal("Ready", f.SP1.Text)
        Assert.Contains(TestEnv.Boxes, Function(b) b.Contains("دارة الحماية"))
        f.Timer1.Enabled = False
        f.Hide()
    End Sub
End Class
