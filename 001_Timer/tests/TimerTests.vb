Imports Timer

''' <summary>
''' Drives frmTimer and its dialogs as Main joins them, on a registry store of the tests' own made
''' from the install settings.
''' </summary>
<TestFixture>
Public Class TimerTests
    Private Shared ReadOnly AppDir As String = IO.Path.GetDirectoryName(GetType(frmTimer).Assembly.Location)
    Private Shared ReadOnly RegFile As String = IO.Path.Combine(AppDir, "registry.reg")
    Private f As frmTimer

    ''' <summary>
    ''' Installs the settings, with the given "name=value" pairs in place of theirs, and opens the
    ''' main form.
    ''' </summary>
    Private Sub Install(ByVal ParamArray values() As String)
        Dim reg = IO.File.ReadAllText(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../../src/Timer.reg"))
        For Each v In values
            Dim pair = v.Split("="c)
            reg = Text.RegularExpressions.Regex.Replace(reg, """" & pair(0) & """=""[^""]*""", """" & pair(0) & """=""" & pair(1) & """")
        Next
        IO.File.WriteAllText(RegFile, reg)
        Environment.SetEnvironmentVariable("COREDLL_REGISTRY", RegFile)
        NewLog()
        OpenForm()
    End Sub

    Private Sub OpenForm()
        f = New frmTimer
        f.Show()
        Pump(100)
    End Sub

    <TearDown>
    Public Sub CloseForms()
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Dispose()
        Next
    End Sub

    <Test>
    Public Sub StartShowsTheStoredTimeout()
        Install("Timeout=000130")
        Assert.AreEqual("00:01:30", f.lblTimer.Text)
        Assert.IsTrue(f.mnuStartStop.Enabled)
    End Sub
End Class
