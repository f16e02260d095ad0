Imports QuadaLio

''' <summary>The manager starts (the service's start is ServiceControlTests').</summary>
Public Class StartTests

    <Fact>
    Public Sub ManagerOpensOnConfigurationPageWithTrialText()
        Dim log = Path.Combine(TestEnv.ProgramDir, "QuadaLio.log")
        Dim before = If(File.Exists(log), File.ReadAllText(log), "")
        Using f As New QuadaLio.Main()
            f.Show()
            Application.DoEvents()
            Assert.Equal("Trial Plan, 30 Days Remaining.", f.tStrip.Items("ToolStripLSProStatus").Text)
            f.Close()
        End Using
        Assert.Equal(before, If(File.Exists(log), File.ReadAllText(log), ""))
    End Sub

End Class
