Imports gprs_wlan

''' <summary>
''' Calls gprswlan's main and the cerun501 module as a caller would.
''' </summary>
<TestFixture>
Public Class gprswlanTests
    Private Shared ReadOnly AppDir As String = IO.Path.GetDirectoryName(GetType(Module1).Assembly.Location)

    <SetUp>
    Public Sub Setup()
        NewLog()
    End Sub

    <TestCase("Settings")>
    <TestCase("설정")>
    Public Sub MainClicksTheButtonOfTheSettingsDialog(ByVal title As String)
        Dim windows = IO.Path.Combine(AppDir, "windows.txt")
        IO.File.WriteAllLines(windows, {"10	0	Dialog	Other", "20	0	Dialog	" & title, "21	20	Page	",
            "22	20	Tabs	", "23	22	Button	first", "24	22	Button	second", "25	22	Button	third"})
        Environment.SetEnvironmentVariable("COREDLL_WINDOWS", windows)
        Module1.main()
        Assert.AreEqual("CreateProcessW ctlpnl.exe cplmain.cpl,19,0" & vbLf & "CreateProcessW ctlpnl.exe cplmain.cpl,19,1" & vbLf &
                        "SendMessage hwnd=24 msg=0xF5 wParam=0 lParam=0" & vbLf, Log())
    End Sub
End Class
