Imports Timer

''' <summary>
''' Drives frmTimer and its dialogs as Main joins them, on a registry store of the tests' own made
''' from the install settings.
''' </summary>
<TestFixture>
Public Class TimerTests
    ''' <summary>
    ''' Folder of the program's assembly; the alarm file and the registry file are looked for here,
    ''' and the expected PlaySound paths in the log are built from it.
    ''' </summary>
    Private Shared ReadOnly AppDir As String = IO.Path.GetDirectoryName(GetType(frmTimer).Assembly.Location)
    ''' <summary>
    ''' Written fresh by each test and named in COREDLL_REGISTRY; Reg reads back from it what the
    ''' program saved.
    ''' </summary>
    Private Shared ReadOnly RegFile As String = IO.Path.Combine(AppDir, "registry.reg")
    ''' <summary>
    ''' Replaced by every OpenForm; CloseForms disposes it with every other open form after each
    ''' test.
    ''' </summary>
    Private f As frmTimer

    ''' <summary>
    ''' Installs the settings, with the given "name=value" pairs in place of theirs, and opens the
    ''' main form.
    ''' </summary>
    Private Sub Install(ByVal ParamArray values() As String)
        ' Reads the install settings from the source tree, four folders up from the test
        ' directory, so every Install starts from the same values.
        Dim reg = IO.File.ReadAllText(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../../src/Timer.reg"))
        For Each v In values
            Dim pair = v.Split("="c)
            ' Swaps the quoted value of the named entry, e.g. "Timeout=000130" turns "Timeout"="…"
            ' into "Timeout"="000130"; a name absent from the file leaves reg unchanged.
            reg = Text.RegularExpressions.Regex.Replace(reg, """" & pair(0) & """=""[^""]*""", """" & pair(0) & """=""" & pair(1) & """")
        Next
        ' The file and the variable must be in place before OpenForm, since the form already shows
        ' the stored Timeout once it has opened (see StartShowsTheStoredTimeout).
        IO.File.WriteAllText(RegFile, reg)
        Environment.SetEnvironmentVariable("COREDLL_REGISTRY", RegFile)
        ' Empties the log so that Log() holds only the calls of this test.
        NewLog()
        OpenForm()
    End Sub

    Private Sub OpenForm()
        f = New frmTimer
        f.Show()
        ' Gives the form 100 ms of message loop to load before the test reads its controls.
        Pump(100)
    End Sub

    <TearDown>
    Public Sub CloseForms()
        ' ToList copies the collection first, because disposing a form takes it out of OpenForms
        ' while the loop runs.
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Dispose()
        Next
    End Sub

    Private Sub SetTimer(ByVal h As String, ByVal m As String, ByVal s As String)
        ' The values go straight into the boxes without moving focus, so no leave handling runs on
        ' them here.
        f.mnuSetTimer.PerformClick()
        f.TxtHour.Text = h
        f.TxtMin.Text = m
        f.TxtSec.Text = s
    End Sub

    Private Sub WaitForAlarm()
        ' Returns as soon as the label reads "Timer finished", at most after 4 s; the assert then
        ' fails if it never did.
        Pump(4000, Function() f.LblMsg.Text = "Timer finished")
        Assert.AreEqual("Timer finished", f.LblMsg.Text)
    End Sub

    Private Function Reg(ByVal name As String) As String
        Return Text.RegularExpressions.Regex.Match(IO.File.ReadAllText(RegFile), """" & name & """=""(.*)""").Groups(1).Value
    End Function

    <Test>
    Public Sub StartShowsTheStoredTimeout()
        ' Timeout is stored as hhmmss: 000130 is shown as 00:01:30.
        Install("Timeout=000130")
        Assert.AreEqual("00:01:30", f.lblTimer.Text)
        Assert.IsTrue(f.mnuStartStop.Enabled)
    End Sub

    <Test>
    Public Sub CountdownStopsResumesAndRingsTheDefaultAlarm()
        Install()
        SetTimer("00", "00", "03")
        f.mnuStartStop.PerformClick()
        Assert.AreEqual("Timer started", f.LblMsg.Text)
        Assert.AreEqual("Stop", f.mnuStartStop.Text)
        ' After about 1.5 s of the 3 s count, the resume at 127 must show one second left, not the
        ' set 3 s.
        Pump(1500)
        f.mnuStartStop.PerformClick()
        Assert.AreEqual("Timer stopped", f.LblMsg.Text)
        f.mnuStartStop.PerformClick()
        Assert.AreEqual("00:00:01", f.lblTimer.Text)
        WaitForAlarm()
        Assert.AreEqual("00:00:00", f.lblTimer.Text)
        Assert.AreEqual("Reset", f.mnuStartStop.Text)
        ' With the install settings the default AlarmClock.wav from the application folder rings.
        StringAssert.Contains("PlaySound " & AppDir & "\AlarmClock.wav flags=0x22019" & vbLf, Log())
        Assert.AreEqual(5000, f.Timer1.Interval)
        ' Reset stops the sound, so the log ends with "PlaySound stop", and puts back the set
        ' 00:00:03.
        f.mnuStartStop.PerformClick()
        StringAssert.EndsWith("PlaySound stop" & vbLf, Log())
        Assert.AreEqual("00:00:03", f.lblTimer.Text)
    End Sub

    <Test>
    Public Sub FirstStartWithNoSettingsRingsTheDefaultAlarm()
        ' A registry file with only its header, so no setting exists and every value falls back to
        ' its default.
        IO.File.WriteAllText(RegFile, "REGEDIT4" & vbLf)
        Environment.SetEnvironmentVariable("COREDLL_REGISTRY", RegFile)
        NewLog()
        OpenForm()
        ' The alarm must still ring after the form went through the stopwatch mode and back.
        f.mnuStopWatch.PerformClick()
        f.mnuTimer.PerformClick()
        SetTimer("00", "00", "01")
        f.mnuStartStop.PerformClick()
        WaitForAlarm()
        StringAssert.Contains("PlaySound " & AppDir & "\AlarmClock.wav flags=0x22019" & vbLf, Log())
        Assert.AreEqual(5000, f.Timer1.Interval)
    End Sub

    <Test>
    Public Sub EntryChecksTheFields()
        Install()
        SetTimer("00", "ab", "05")
        Dim caption As String = Nothing
        ' Armed before the click, because the message box is modal and PerformClick returns only
        ' after the handler closed it.
        OnDialog(Sub(box)
                     caption = box.Text
                     box.Close()
                 End Sub)
        f.mnuStartStop.PerformClick()
        Assert.AreEqual("Only numbers", caption)
        Assert.AreEqual("Start", f.mnuStartStop.Text)

        ' 75 minutes is out of range: the field falls back to "00" and Start is disabled until the
        ' entry is valid again.
        f.TxtMin.Text = "75"
        Assert.AreEqual("00", f.TxtMin.Text)
        Assert.IsFalse(f.mnuStartStop.Enabled)
        ' "5." is not rejected at this step and enables Start again.
        f.TxtMin.Text = "5."
        Assert.IsTrue(f.mnuStartStop.Enabled)

        f.TxtSec.Text = "7"
        ' Moving focus away from TxtSec pads "7" to "07"; the pump lets the focus messages run.
        f.TxtSec.Focus()
        f.TxtMin.Focus()
        Pump(100)
        Assert.AreEqual("07", f.TxtSec.Text)
    End Sub

    <Test>
    Public Sub ClearZeroesTheFieldsOrRestoresTheDisplay()
        Install("Timeout=000130")
        f.mnuStartStop.PerformClick()
        Pump(1500)
        ' Stopped partway, so the display differs from the stored 00:01:30 that Clear then
        ' restores.
        f.mnuStartStop.PerformClick()
        Assert.AreNotEqual("00:01:30", f.lblTimer.Text)
        f.mnuClear.PerformClick()
        Assert.AreEqual("00:01:30", f.lblTimer.Text)

        ' In entry mode Clear zeroes the display and all three fields instead.
        f.mnuSetTimer.PerformClick()
        f.mnuClear.PerformClick()
        Assert.AreEqual("00:00:00", f.lblTimer.Text)
        Assert.AreEqual({"00", "00", "00"}, {f.TxtHour.Text, f.TxtMin.Text, f.TxtSec.Text})
    End Sub

    <Test>
    Public Sub StopwatchRunsStopsAndResumes()
        Install()
        f.mnuStopWatch.PerformClick()
        f.mnuStartStop.PerformClick()
        Assert.AreEqual("Stopwatch running", f.LblMsg.Text)
        ' After 1.2 s the display shows one whole second.
        Pump(1200)
        f.mnuStartStop.PerformClick()
        Assert.AreEqual("Stopwatch stopped", f.LblMsg.Text)
        Assert.AreEqual("00:00:01", f.lblTimer.Text)
        f.mnuStartStop.PerformClick()
        ' After another 0.1 s the display still reads 00:00:01, which shows the count goes on from
        ' the stopped value; a restart from zero would read 00:00:00.
        Pump(100)
        f.mnuStartStop.PerformClick()
        Assert.AreEqual("00:00:01", f.lblTimer.Text)
        f.mnuClear.PerformClick()
        Assert.AreEqual({"00:00:00", "00"}, {f.lblTimer.Text, f.Lblms.Text})
    End Sub

    <Test>
    Public Sub OptionsListTheSoundsAndSaveWhatTheNextAlarmUses()
        ' "\Storage Card\My Documents\My Sounds\" on the device, which MONO_IOMAP maps here; the
        ' folders listed before it, but the application folder, are missing.
        IO.Directory.CreateDirectory("/Storage Card/My Documents/My Sounds")
        ' A copy of the default sound under a known name, so the list holds a second entry that
        ' can be picked.
        IO.File.Copy(IO.Path.Combine(AppDir, "AlarmClock.wav"), "/Storage Card/My Documents/My Sounds/Chime.wav", True)
        Install()
        Dim names As String() = Nothing, listEnabled = False
        OnDialog(Sub(dialog)
                     Dim o = DirectCast(dialog, frmTimerOptions)
                     listEnabled = o.CboSound.Enabled
                     names = o.CboSound.Items.Cast(Of ComboItem)().Select(Function(i) i.ItemName).ToArray()
                     o.CboSound.SelectedIndex = Array.IndexOf(names, "Chime.wav")
                     ' Index 0 of the duration list is saved as Duration "1" (see the assert
                     ' below).
                     o.CboDuration.SelectedIndex = 0
                     o.ChkStartupStopWatch.Checked = True
                     o.mnuDone.PerformClick()
                 End Sub)
        f.mnuOptions.PerformClick()
        Assert.IsTrue(listEnabled)
        CollectionAssert.IsSubsetOf({"Chime.wav", "AlarmClock.wav"}, names)
        Dim sound = Reg("SoundFile")
        StringAssert.EndsWith("Chime.wav", sound)
        ' The options dialog plays the chosen file, logged with flags 0x20001, unlike the 0x22019
        ' of the alarm.
        StringAssert.Contains("PlaySound " & sound & " flags=0x20001" & vbLf, Log())
        Assert.AreEqual({"True", "1", "False", "True"}, {Reg("SoundEnabled"), Reg("Duration"), Reg("Vibrate"), Reg("Startupwithstopwatch")})

        SetTimer("00", "00", "01")
        f.mnuStartStop.PerformClick()
        WaitForAlarm()
        ' With Duration 1 the alarm is logged with flags 0x22011, and Timer1 is off once it has
        ' rung.
        StringAssert.Contains("PlaySound " & sound & " flags=0x22011" & vbLf, Log())
        Assert.IsFalse(f.Timer1.Enabled)

        ' Opening again reads Startupwithstopwatch, so the form starts with the caption Stopwatch.
        OpenForm()
        Assert.AreEqual("Stopwatch", f.Text)
    End Sub

    <Test>
    Public Sub OptionsCancelChangesNothing()
        Install()
        ' Kept so that the file can be compared as a whole after Cancel.
        Dim before = IO.File.ReadAllText(RegFile)
        OnDialog(Sub(dialog)
                     Dim o = DirectCast(dialog, frmTimerOptions)
                     o.CboDuration.SelectedIndex = 0
                     o.mnuCancel.PerformClick()
                 End Sub)
        f.mnuOptions.PerformClick()
        Assert.AreEqual(before, IO.File.ReadAllText(RegFile))
    End Sub

    <Test>
    Public Sub ExitSavesTheTimeoutForTheNextStart()
        Install()
        ' Exit pads each part to two digits: "1", "02", "3" are saved as 010203 and shown as
        ' 01:02:03 on the next start.
        SetTimer("1", "02", "3")
        f.mnuExit.PerformClick()
        Assert.AreEqual("010203", Reg("Timeout"))
        OpenForm()
        Assert.AreEqual("01:02:03", f.lblTimer.Text)
    End Sub

    <Test>
    Public Sub AboutShowsTheVersionAndDoneReturns()
        Install()
        ' The starting values make the asserts fail if the handler never ran.
        Dim product As String = Nothing, trialShown = True, mainHidden = False
        OnDialog(Sub(dialog)
                     Dim a = DirectCast(dialog, About)
                     product = a.LblProduct.Text
                     trialShown = a.LblMsg.Visible
                     mainHidden = Not f.Visible
                     a.MenuItem1.PerformClick()
                 End Sub)
        ' Opens the About dialog, whose product line must read "Timer major.minor" from the
        ' program's assembly version.
        f.MenuItem3.PerformClick()
        Dim v = GetType(frmTimer).Assembly.GetName().Version
        Assert.AreEqual("Timer " & v.Major & "." & v.Minor, product)
        Assert.IsFalse(trialShown)
        ' The main form is hidden while About is shown and visible again after Done.
        Assert.IsTrue(mainHidden)
        Assert.IsTrue(f.Visible)
    End Sub
End Class
