' Provides helpers around the shared fields: two pairs of routines load and save settings as fixed
' line sequences in the application folder, others pick the language, launch processes, and report
' the OS generation. apath resolves the folder and also stores it in Pfad, so every file routine
' calls it first. Launching always goes through Shellx, which wraps CreateProcess.
Partial Module cerun501

    ''' <summary>
    ''' Only the four listed icon values pass through; any other value leaves MBx unset, which
    ''' converts to 0 when passed to MessageBeep.
    ''' </summary>
    Public Sub msgBeep(ByVal MB As Integer)
        Const MB_ICONHAND As Integer = &H10     '16 x-like
        Const MB_ICONQUESTION As Integer = &H20  '32
        Const MB_ICONEXCLAMATION As Integer = &H30  '48
        Const MB_ICONASTERISK As Integer = &H40     '64

        Dim MBx
        Dim X

        If MB = MB_ICONHAND Then MBx = MB_ICONHAND     '16 x-like
        If MB = MB_ICONQUESTION Then MBx = MB_ICONQUESTION  '32
        If MB = MB_ICONEXCLAMATION Then MBx = MB_ICONEXCLAMATION  '48
        If MB = MB_ICONASTERISK Then MBx = MB_ICONASTERISK

        X = MessageBeep(MBx)

    End Sub
    '------------------------------------------------------------
    Public Function datei12(ByVal dateipfad)
        On Error Resume Next
        Dim lpv, n

        ' The last backslash wins, and the loop stops one character early so a trailing backslash
        ' is ignored; "\Dir\Name.EXE" gives "name.exe", and a path with no backslash gives an
        ' empty result.
        For n = 1 To Len(dateipfad) - 1
            If Mid(dateipfad, n, 1) = "\" Then
                lpv = LCase(Mid(dateipfad, n + 1, Len(dateipfad)))
            End If
        Next

        If lpv = " " Then lpv = ""

        datei12 = lpv

    End Function

    '--------------------------------------------------------------
    Public Sub absenderlesen()
        On Error Resume Next
        Dim sr As System.IO.StreamReader
        Pfad = apath()
        sr = New System.IO.StreamReader(CStr(Pfad & "absender.txt"), System.Text.Encoding.Default)

        absender = sr.ReadLine()
        comport = sr.ReadLine()
        smstomail = sr.ReadLine()
        checkport = CBool(sr.ReadLine())
        httpkey = sr.ReadLine()
        land = sr.ReadLine()
        m6 = sr.ReadLine()
        km = CDbl(sr.ReadLine())

        sr.Close()


    End Sub

    Public Sub absenderspeichern()
        On Error Resume Next

        Pfad = apath()
        Dim sw As System.IO.StreamWriter
        ' CreateText replaces any existing file, and the write order mirrors absenderlesen line
        ' for line.
        sw = System.IO.File.CreateText(Pfad & "absender.txt")

        sw.WriteLine(absender)
        sw.WriteLine(comport)
        sw.WriteLine(smstomail)
        sw.WriteLine(checkport)
        sw.WriteLine(httpkey)
        sw.WriteLine(land)
        sw.WriteLine(m6)
        sw.WriteLine(km)

        sw.Flush()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Pads only a single character, so "7" becomes "07" while "" and "12" come back unchanged.
    ''' </summary>
    Public Function lenX(ByVal x As String)
        ' 1 -> 01 aufüllen
        If Len(x) = 1 Then
            x = "0" & x
        End If
        lenX = x
    End Function

    Public Sub msgShare()
        If Share = False Then Exit Sub
        Dim x
        ' Sprache is 0 or 1 after readSprache; any other value would leave x empty.
        If Sprache = 0 Then x = "Dies ist eine Demoversion, es sind nicht alle Funktionen verfügbar. Es werden nur 3 Datensätze angezeigt. "
        If Sprache = 1 Then x = "This is a Demo version. Not all functions are available. It show only 3 records."
        MsgBox(x, MB_ICONASTERISK, "Demo...")
    End Sub

    Public Sub ControlPanel(ByVal Option1, ByVal Option2)
        ' icons from control panel
        Shellx("ctlpnl.exe", "cplmain.cpl," & Option1 & "," & Option2)
    End Sub

    Public Sub lesen()
        On Error Resume Next
        Dim sr As System.IO.StreamReader
        Pfad = apath()
        ' The order r1, r2, ansicht, c1 must match speichern.
        sr = System.IO.File.OpenText(Pfad & "Picture Phone.ini")
        r1 = CBool(sr.ReadLine())
        r2 = CBool(sr.ReadLine())
        ansicht = CInt(sr.ReadLine())
        c1 = CBool(sr.ReadLine())
        sr.Close()
    End Sub

    Public Sub speichern()
        On Error Resume Next
        Dim sw As System.IO.StreamWriter
        Pfad = apath()
        sw = System.IO.File.CreateText(Pfad & "Picture Phone.ini")
        sw.WriteLine(r1)
        sw.WriteLine(r2)
        sw.WriteLine(ansicht)
        sw.WriteLine(c1)
        sw.Flush()
        sw.Close()
    End Sub

    Public Sub Sleep(ByVal zeit) '1000 = 1 Sec. delay
        System.Threading.Thread.Sleep(CInt(zeit))
    End Sub

    Public Sub readSprache()
        On Error Resume Next
        Dim sprachId
        ' The mask keeps the low byte, so 0x0407 gives 7 (German, Sprache 0) and 0x0409 gives 9
        ' (Sprache 1).
        sprachId = (GetUserDefaultLangID() And &HFF)
        If sprachId = 7 Then
            Sprache = 0
        Else
            Sprache = 1
        End If
        ' Language ID
        ' http://msdn.microsoft.com/library/default.asp?url=/library/en-us/intl/nls_7st9.asp
        Sprache2 = (GetUserDefaultLangID() And &HFF)
        Sprache3 = GetUserDefaultLangID()
    End Sub

    ''' <summary>
    ''' Returns the folder of the running assembly with exactly one trailing backslash, so "\Program
    ''' Files\App" becomes "\Program Files\App\", and also writes it to Pfad.
    ''' </summary>
    Public Function apath()
        Dim lpx
        lpx = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' letztes Zeichen \ ?
        If Mid(lpx, Len(lpx)) <> "\" Then
            apath = lpx & "\"
        Else
            apath = lpx
        End If
        Pfad = apath
    End Function


    Public Function Shellx(ByVal Dateiname As String, ByVal optionx As String)
        On Error Resume Next
        ' Only the file name and command line are passed; on error the function returns 0.
        Return CreateProcess(Dateiname, optionx, 0, 0, 0, 0, 0, 0, 0, 0)
    End Function

    Public Sub noOff()
        ' Injects a mouse event with zero distance, so the pointer does not move.
        Mouse_Event(MOUSEEVENTF_MOVE, 0, 0, 0, 0)
    End Sub

    Public Sub Programminfo()
        On Error Resume Next
        Dim lpx, lpy, lpz, lp4
        Dim sm As System.IO.StreamWriter
        lpx = apath()
        lp4 = ""
        lpy = app                           ' http://www.vbarchiv.net/tipps/tipp_1635-file-datum-x-format-der-dateizeit.html
        ' The second About.ini line joins ver with the short date of the executable's creation
        ' time.
        lpz = ver & " Time: " & FormatDateTime(System.IO.File.GetCreationTime(lpx & exe), DateFormat.ShortDate)

        If Share = True Then
            lpy = app & " [Demo]"
        Else
            lpy = app & " [Full]"
        End If

        sm = System.IO.File.CreateText(lpx & "About.ini")
        sm.WriteLine(lpy)
        sm.WriteLine(lpz)
        sm.WriteLine(lp4)

        sm.Flush()
        sm.Close()

        ' about.exe is started only after About.ini has been flushed and closed, so it can read
        ' all three lines.
        Shellx(lpx & "about.exe", "")

    End Sub

    Public Sub mailTorvirel()
        ' German users get the German page; every other Sprache value gets the English one.
        If Sprache = 0 Then
            openInternet("http://www.vendor.example/asp/emailppc.aspx?" & app)

        Else
            openInternet("http://www.vendor.example/asp/en/emailppc.aspx?" & app)
        End If
    End Sub

    Public Sub wwwTorvirel()
        If Sprache = 0 Then
            openInternet("http://www.vendor.example")
        Else
            openInternet("http://www.vendor.example/asp/en")
        End If
    End Sub

    Public Sub openInternet(ByVal URL As String)
        Shellx("iexplore.exe", URL)
    End Sub

    Public Function VersionOS() As Integer
        ' PocketPC
        ' Windows Ausgabe    Version*   Plattform ID   NET.Framework  maxQbVersion  OLE_DB  Version**  
        ' Windows 2002.	     3.0	    2	             XE              s:100         3.13    1.xxxx
        ' Windows 2003	     4.0	    2	             Standard        s:200         3.14	   2.xxxx
        ' Windows 2003 SE	 4.20	    2	             Standard        s:300         NET 1.1
        ' WindowsMobile 2005 5.0	    2	             Standard        s:400    
        ' WindowsMobile6.x	 5.2	    2	 
        '==============================================================================
        ' Smartphone
        ' Windows Ausgabe    Version*   Plattform ID   NET.Framework  maxQbVersion  OLE_DB  Version**  
        ' Windows 2002.	     3.0	    2	             XE              s:1
        ' Windows 2003	     4.0	    2	                            s:2
        ' Windows 2003 SE   4.20        2                              s:3
        ' WindowsMobile 2005 5.0	    2	
        ' WindowsMobile6.x	 5.2	    2	

        Dim vmajor As Integer = Environment.OSVersion.Version.Major
        Dim vminor As Integer = Environment.OSVersion.Version.Minor
        Dim vRevision As Integer = Environment.OSVersion.Version.Revision
        Dim vbuild As Integer = Environment.OSVersion.Version.Build

        ' The checks run in order and a later match overwrites an earlier one: 5.2 gives 2005,
        ' then 2006, and 4.20 gives 2004; major 3 with a nonzero minor stays 0.
        Dim lp As Integer = 0
        If vmajor = 3 And vminor = 0 Then lp = 2002
        If vmajor >= 4 And vminor >= 0 Then lp = 2003
        If vmajor >= 4 And vminor >= 20 Then lp = 2004
        If vmajor >= 5 And vminor >= 0 Then lp = 2005
        If vmajor >= 5 And vminor >= 2 Then lp = 2006

        Return lp

    End Function

End Module
