Imports gprs_wlan

''' <summary>
''' Calls gprswlan's main and the cerun501 module as a caller would.
''' </summary>
<TestFixture>
Public Class gprswlanTests
    ''' <summary>
    ''' Folder of the assembly; the settings files, About.ini and the about.exe path are expected
    ''' here.
    ''' </summary>
    Private Shared ReadOnly AppDir As String = IO.Path.GetDirectoryName(GetType(Module1).Assembly.Location)

    <SetUp>
    Public Sub Setup()
        ' Every test starts from an empty log.
        NewLog()
    End Sub

    <TestCase("Settings")>
    <TestCase("설정")>
    Public Sub MainClicksTheButtonOfTheSettingsDialog(ByVal title As String)
        Dim windows = IO.Path.Combine(AppDir, "windows.txt")
        ' Each line gives a window handle, its parent handle, a class and a text, separated by
        ' tabs; the dialog titled "Other" must be passed over.
        IO.File.WriteAllLines(windows, {"10	0	Dialog	Other", "20	0	Dialog	" & title, "21	20	Page	",
            "22	20	Tabs	", "23	22	Button	first", "24	22	Button	second", "25	22	Button	third"})
        Environment.SetEnvironmentVariable("COREDLL_WINDOWS", windows)
        Module1.main()
        ' main opens control panel applet 19 twice, with 0 and then 1, and then sends one message
        ' to handle 24, the second button under the tabs of the dialog with the matching title.
        Assert.AreEqual("CreateProcessW ctlpnl.exe cplmain.cpl,19,0" & vbLf & "CreateProcessW ctlpnl.exe cplmain.cpl,19,1" & vbLf &
                        "SendMessage hwnd=24 msg=0xF5 wParam=0 lParam=0" & vbLf, Log())
    End Sub

    <Test>
    Public Sub SettingsFilesRoundTrip()
        absender = "Anna"
        comport = "COM4:"
        smstomail = "sms@example.org"
        checkport = True
        httpkey = "key"
        land = "49"
        m6 = "m6"
        km = 12.5
        absenderspeichern()
        ' Everything is cleared between saving and reading, so the asserts can only pass through
        ' the file.
        absender = "" : comport = "" : smstomail = "" : checkport = False : httpkey = "" : land = "" : m6 = "" : km = 0
        absenderlesen()
        Assert.IsTrue(IO.File.Exists(IO.Path.Combine(AppDir, "absender.txt")))
        Assert.AreEqual({"Anna", "COM4:", "sms@example.org", "True", "key", "49", "m6", "12.5"},
                        {absender, comport, smstomail, CStr(checkport), httpkey, land, m6, CStr(km)})

        r1 = True : r2 = False : ansicht = 3 : c1 = True
        speichern()
        ' Values opposite to the saved ones, so that lesen must overwrite each one.
        r1 = False : r2 = True : ansicht = 0 : c1 = False
        lesen()
        Assert.IsTrue(IO.File.Exists(IO.Path.Combine(AppDir, "Picture Phone.ini")))
        Assert.AreEqual({True, False, True}, {r1, r2, c1})
        Assert.AreEqual(3, ansicht)
    End Sub

    <Test>
    Public Sub ProgramminfoWritesAboutIniAndStartsAbout()
        app = "gprswlan"
        ver = "1.0"
        exe = "gprswlan.exe"
        ' The expected second line is built from the creation date of gprswlan.exe in the short
        ' date format.
        Dim time = FormatDateTime(IO.File.GetCreationTime(IO.Path.Combine(AppDir, "gprswlan.exe")), DateFormat.ShortDate)
        Share = True
        Programminfo()
        ' Share True writes "[Demo]" after the name and ends the file with an empty third line.
        Assert.AreEqual({"gprswlan [Demo]", "1.0 Time: " & time, ""}, IO.File.ReadAllLines(IO.Path.Combine(AppDir, "About.ini")))
        ' about.exe is started with empty arguments, hence the space before the line end.
        Assert.AreEqual("CreateProcessW " & AppDir & "\about.exe " & vbLf, Log())
        Share = False
        Programminfo()
        Assert.AreEqual("gprswlan [Full]", IO.File.ReadAllLines(IO.Path.Combine(AppDir, "About.ini"))(0))
    End Sub

    <TestCase("de_DE.UTF-8", 0, "http://www.vendor.example/asp/emailppc.aspx?Demo", "http://www.vendor.example")>
    <TestCase("en_US.UTF-8", 1, "http://www.vendor.example/asp/en/emailppc.aspx?Demo", "http://www.vendor.example/asp/en")>
    Public Sub LanguageChoosesTheAddresses(ByVal lang As String, ByVal expected As Integer, ByVal mail As String, ByVal www As String)
        ' LANG decides Sprache, 0 for de and 1 for en, and Sprache then picks the addresses; app
        ' is appended as the query.
        Environment.SetEnvironmentVariable("LANG", lang)
        readSprache()
        Assert.AreEqual(expected, Sprache)
        app = "Demo"
        mailTorvirel()
        wwwTorvirel()
        Assert.AreEqual("CreateProcessW iexplore.exe " & mail & vbLf & "CreateProcessW iexplore.exe " & www & vbLf, Log())
    End Sub

    <Test>
    Public Sub BeepMouseAndControlPanelReachTheDevice()
        msgBeep(MB_ICONEXCLAMATION)
        noOff()
        ControlPanel(19, 0)
        ' MB_ICONEXCLAMATION reaches the device as 48; noOff sends a mouse event with no movement.
        Assert.AreEqual("MessageBeep 48" & vbLf & "mouse_event flags=0x1 dx=0 dy=0" & vbLf &
                        "CreateProcessW ctlpnl.exe cplmain.cpl,19,0" & vbLf, Log())
    End Sub

    <TestCase(0, "Dies ist eine Demoversion")>
    <TestCase(1, "This is a Demo version")>
    Public Sub msgShareShowsTheDemoTextOnlyForTheDemo(ByVal language As Integer, ByVal text As String)
        Sprache = language
        Dim shown As New List(Of String)
        Dim record As Action(Of Form) = Sub(box)
                                            shown.Add(BoxText(box))
                                            box.Close()
                                        End Sub
        ' Using disposes each timer, so the first one cannot take the box of the second call.
        Using OnDialog(record)
            Share = False
            msgShare()
            ' With Share False nothing shows within 300 ms.
            Pump(300)
        End Using
        CollectionAssert.IsEmpty(shown)
        Using OnDialog(record)
            Share = True
            ' No pump is needed here: Single succeeds only if the modal box was handled before
            ' msgShare returned.
            msgShare()
        End Using
        StringAssert.StartsWith(text, shown.Single())
    End Sub

    <Test>
    Public Sub FileNamePaddingAndOsVersion()
        ' datei12 keeps the part after the last backslash in lower case; "\ " gives an empty name.
        Assert.AreEqual("ring.wav", datei12("\Windows\Sounds\Ring.WAV"))
        Assert.AreEqual("", datei12("\ "))
        ' lenX pads one digit to two.
        Assert.AreEqual({"07", "12"}, {lenX("7"), lenX("12")})
        Dim v = Environment.OSVersion.Version
        ' On major versions below 5 the test ends inconclusive; from there, minor 2 or more gives
        ' 2006, else 2005.
        Assume.That(v.Major >= 5)
        Assert.AreEqual(If(v.Minor >= 2, 2006, 2005), VersionOS())
    End Sub
End Class
