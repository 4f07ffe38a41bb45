Imports System.IO

Public Class StartTests
    <Fact>
    Public Sub StartOpensMainWindowAndWritesDefaults()
        ' Main starts the program only on its first call, so this test sees the window whichever
        ' test runs first.
        Dim f = TestApp.Main()
        Assert.True(f.Visible)
        Assert.NotNull(f.ucMain1.ucMonthlyCal1)
        ' The grids keep their own columns once shown.
        Assert.False(f.ucMain1.ucEvents1.dgEvents.Columns("ID").Visible)
        Assert.False(f.ucMain1.ucEmergency1.dgEmergency.Columns("ID").Visible)
        Assert.True(File.Exists(TestApp.Folder & "Setting.txt"))
        ' The name is passed as the assertion message, so a failure shows which default file was
        ' not written.
        For Each name In {"GeneralData/Packages.txt", "GeneralData/AudioSources.dat", "Emergency Sounds/EmergencySounds.txt"}
            Assert.True(File.Exists(TestApp.Folder & name), name)
        Next
    End Sub
End Class
