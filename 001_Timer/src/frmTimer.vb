' Runs a countdown timer and a stopwatch on a single form, driven by one Windows Forms timer whose
' tick handler branches on which mode menu item is checked. The caption of the start/stop menu
' item doubles as the state (Start, Stop, and Reset after a countdown ends), and every handler
' reads it to decide what to do. A countdown stores a wall-clock target and recomputes what is
' left on each one-second tick. The stopwatch stores a backdated start time and ticks every 10 ms.
' Settings and the last timeout are read from the registry on load, the timeout is written back on
' closing, and alarm sounds go through PlaySound in coredll.dll.
Imports System
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.ComponentModel


Public Class frmTimer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Passing Nothing as pszSound stops any sound PlaySound is playing, which is how Reset and the
    ''' finished-alarm path silence a looping alarm.
    ''' </summary>
    Declare Function PlaySound Lib "coredll.dll" Alias "PlaySound" (<MarshalAs(UnmanagedType.LPWStr)> ByVal pszSound As String, ByVal hMod As IntPtr, ByVal fdwSound As Integer) As Integer
    ''' <summary>
    ''' Window handles are passed as Long, so callers convert the IntPtr from FindWindow with
    ''' ToInt64.
    ''' </summary>
    Declare Function SetForegroundWindow Lib "coredll.dll" (ByVal hWnd As Long) As Boolean
    Declare Function BringWindowToTop Lib "coredll.dll" (ByVal hWnd As Long) As Boolean
    Declare Function FindWindow Lib "coredll.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Declare Function GetClassName Lib "coredll.dll" (ByVal hwnd As IntPtr, ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Shared Sub Main()
        Application.Run(New frmTimer)
    End Sub

#End Region


    ''' <summary>
    ''' dtTargetTime is the wall-clock moment a countdown ends. dtStartTime is the stopwatch origin,
    ''' moved back on resume so elapsed time carries on from the displayed value.
    ''' </summary>
    Private dtTargetTime, dtStartTime As Date
    ''' <summary>
    ''' Countdown length, kept across mode switches so switching back to the timer view can
    ''' redisplay it.
    ''' </summary>
    Private tsTimeLeft As TimeSpan

    ''' <summary>
    ''' Shared by the three entry fields, whose GotFocus handlers each call SetNumberMode on it.
    ''' </summary>
    Private oEditModeHandler As New EditModeHandler()

    ''' <summary>
    ''' Counts stopwatch ticks from 0 to 99 for the hundredths label; it is a tick count, not a
    ''' measured time.
    ''' </summary>
    Private iMSCounter As Short

    ''' <summary>
    ''' Default alarm next to the executable. Load replaces it with the registry value when that
    ''' read succeeds.
    ''' </summary>
    Private msSoundFile As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\AlarmClock.wav"
    Private mbPlaySound As Boolean = True
    ''' <summary>
    ''' Alarm length in seconds, kept as a string. The tick handler compares it with 1 and converts
    ''' it to a millisecond interval.
    ''' </summary>
    Private msPlayDuration As String = CStr(cPlayDuration)
    Private mbVibrate As Boolean = False
    ''' <summary>
    ''' Key that Load reads the settings from and Closing writes the timeout to.
    ''' </summary>
    Private mRegSettingsPath As String = "Software\WeltaDor\Timer\Settings"

    Private Const cTrialVersion As Boolean = False
    Private Const cPlayDuration As Integer = 5


    'Sound constants
    Const SND_SYNC As Integer = &H0
    ''' <summary>
    ''' PlaySound flags: ASYNC returns at once, LOOP repeats until stopped, NOSTOP does not
    ''' interrupt a sound already playing, NOWAIT returns if the driver is busy, and FILENAME marks
    ''' pszSound as a file path.
    ''' </summary>
    Const SND_ASYNC As Integer = &H1
    Const SND_LOOP As Integer = &H8

    Const SND_FILENAME As Integer = &H20000
    Const SND_NOSTOP As Integer = &H10
    Const SND_NOWAIT As Integer = &H2000

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' In countdown mode the Reset caption means the alarm already fired. This tick is the
        ' alarm-length interval ending, so the timer is stopped and the sound cut off.
        If mnuTimer.Checked = True Then
            If mnuStartStop.Text = "Reset" Then
                Timer1.Enabled = False
                PlaySound(Nothing, IntPtr.Zero, Nothing)
                Exit Sub
            Else
                ' The remaining time is taken from the wall-clock target rather than by counting
                ' ticks, so late or skipped ticks do not add up to drift.
                tsTimeLeft = dtTargetTime.Subtract(Now)
                ' A late tick can leave the remaining time slightly negative, so the display is
                ' held at zero instead of showing negative parts.
                If tsTimeLeft.TotalSeconds < 0 Then
                    lblTimer.Text = "00:00:00"
                Else
                    lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", tsTimeLeft.Hours, tsTimeLeft.Minutes, tsTimeLeft.Seconds)
                End If

                If tsTimeLeft.TotalSeconds <= 0 Then
                    tsTimeLeft = TimeSpan.Zero
                    Timer1.Enabled = False

                    If mbPlaySound Then
                        ' A duration of 1 plays the file once with no loop and leaves the timer
                        ' off. Any other value loops the sound and re-arms the timer for that many
                        ' seconds, e.g. 5 gives 5000 ms, and the next tick then stops it through
                        ' the Reset branch above.
                        If msPlayDuration = 1 Then
                            PlaySound(msSoundFile, IntPtr.Zero, SND_ASYNC Or SND_NOSTOP Or SND_NOWAIT Or SND_FILENAME)
                        Else
                            PlaySound(msSoundFile, IntPtr.Zero, SND_ASYNC Or SND_LOOP Or SND_NOSTOP Or SND_NOWAIT Or SND_FILENAME)
                            Timer1.Interval = Convert.ToInt32(msPlayDuration) * 1000
                            Timer1.Enabled = True
                        End If

                    End If

                    ' Reset is set after the sound timer is re-armed, so the next tick takes the
                    ' stop-sound branch.
                    mnuStartStop.Text = "Reset"
                    LblMsg.Text = "Timer finished"

                    ' The form's native window is found by this class name plus the form title,
                    ' then raised so the finished countdown is in front. If that fails, a message
                    ' box is shown and the sound stopped.
                    Dim strTitle As String = Me.Text
                    Dim strClassname As String = "#NETCF_AGL_BASE_"
                    Try
                        Dim hWnd As IntPtr
                        Dim bActivated As Boolean
                        hWnd = FindWindow(strClassname, strTitle)

                        bActivated = SetForegroundWindow(hWnd.ToInt64)

                        bActivated = BringWindowToTop(hWnd.ToInt64)
                    Catch ex As Exception
                        MessageBox.Show("Countdown timer finished!", "Timer")
                        PlaySound(Nothing, IntPtr.Zero, Nothing)
                    End Try
                End If
            End If
        Else
            'Stopwatch
            Dim ts As TimeSpan
            ' The stopwatch recomputes elapsed time from dtStartTime on every tick, and the hours,
            ' minutes and seconds come only from that difference.
            ts = Now.Subtract(dtStartTime)

            ' Past 1440 minutes (24 hours) the origin is reset to now, so the display restarts at
            ' 00:00:00 instead of dropping the day part.
            If ts.TotalMinutes > 1440 Then
                dtStartTime = Now
                ts = Now.Subtract(dtStartTime)
            End If

            lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", ts.Hours, ts.Minutes, ts.Seconds)

            ' Wraps 99 back to 0. With a 10 ms interval this approximates hundredths, but it
            ' advances once per tick.
            If iMSCounter >= 99 Then
                iMSCounter = 0
            Else
                iMSCounter += 1
            End If
            Lblms.Text = Format(iMSCounter, "00")
        End If

        ' Lets pending UI messages run inside the tick, including during the 10 ms stopwatch
        ' ticks.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Close raises the Closing handler, which saves the timeout before the application exits.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
        Application.Exit()
    End Sub

    Private Sub mnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClear.Click
        ' With the entry panel shown, Clear zeroes the fields. With it hidden, Clear restores the
        ' display to the time in the fields, or reopens the panel if they are not numeric.
        If mnuTimer.Checked = True Then
            If Panel1.Visible Then
                'Clear timeout fields
                ClearTime()
                lblTimer.Text = "00:00:00"
            Else
                If IsNumeric(TxtMin.Text) And IsNumeric(TxtHour.Text) And IsNumeric(TxtSec.Text) Then
                    tsTimeLeft = New TimeSpan(CInt(TxtHour.Text), CInt(TxtMin.Text), CInt(TxtSec.Text))
                    lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", tsTimeLeft.Hours, tsTimeLeft.Minutes, tsTimeLeft.Seconds)
                Else
                    lblTimer.Text = "00:00:00"
                    ClearTime()
                    TimerEntry(True)
                    TxtMin.Focus()
                End If
            End If
        Else
            'Stopwatch
            lblTimer.Text = "00:00:00"
            Lblms.Text = "00"
            iMSCounter = 0
        End If
    End Sub

    ''' <summary>
    ''' The action follows the menu caption: Start begins, Stop pauses, Reset silences the alarm and
    ''' restores the configured time. Each branch sets the caption for the next state.
    ''' </summary>
    Private Sub mnuStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartStop.Click
        If mnuTimer.Checked Then
            If mnuStartStop.Text = "Start" Then
                ' With the panel hidden, the previous tsTimeLeft is used. Load or a mode switch
                ' may have set it from the fields or the registry.
                If Panel1.Visible Then
                    'Get time from fields
                    If Not (IsNumeric(TxtMin.Text)) Or Not (IsNumeric(TxtHour.Text)) Or Not (IsNumeric(TxtSec.Text)) Then
                        MessageBox.Show("Please enter numbers for timeout period!", "Only numbers", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Return
                    End If
                    tsTimeLeft = New TimeSpan(CInt(TxtHour.Text), CInt(TxtMin.Text), CInt(TxtSec.Text))
                End If

                ' A zero length starts nothing and leaves the caption at Start.
                If tsTimeLeft.TotalSeconds > 0 Then
                    lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", tsTimeLeft.Hours, tsTimeLeft.Minutes, tsTimeLeft.Seconds)
                    ' The target is fixed once here. The tick handler measures against it, and a
                    ' pause followed by Start takes the length from the fields again rather than
                    ' what was left.
                    dtTargetTime = Now.Add(tsTimeLeft)
                    Timer1.Interval = 1000
                    Timer1.Enabled = True
                    LblMsg.Text = "Timer started"
                    mnuStartStop.Text = "Stop"
                    ' The menu is disabled while a countdown runs, so the mode and options cannot
                    ' change mid-run.
                    mnuMenu.Enabled = False
                    TimerEntry(False)
                Else
                    Return
                End If
            Else

                If mnuStartStop.Text = "Stop" Then
                    Timer1.Enabled = False
                    mnuStartStop.Text = "Start"
                    mnuMenu.Enabled = True
                    mnuSetTimer.Enabled = True

                    LblMsg.Text = "Timer stopped"
                Else
                    'Reset
                    Timer1.Enabled = False
                    PlaySound(Nothing, IntPtr.Zero, Nothing)
                    mnuMenu.Enabled = True
                    mnuStartStop.Text = "Start"
                    mnuSetTimer.Enabled = True

                    If IsNumeric(TxtMin.Text) And IsNumeric(TxtHour.Text) And IsNumeric(TxtSec.Text) Then
                        tsTimeLeft = New TimeSpan(CInt(TxtHour.Text), CInt(TxtMin.Text), CInt(TxtSec.Text))
                        lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", tsTimeLeft.Hours, tsTimeLeft.Minutes, tsTimeLeft.Seconds)
                    End If
                End If
            End If
        Else
            If mnuStartStop.Text = "Start" Then
                ' Resume reads the hh:mm:ss text back at offsets 0, 3 and 6 and adds iMSCounter*10
                ' ms. For example, "00:01:05" with a counter of 42 gives 65.42 s, and the start is
                ' moved back by that much so timing continues from the shown value.
                Dim ts As New TimeSpan(0, CInt(lblTimer.Text.Substring(0, 2)), CInt(lblTimer.Text.Substring(3, 2)), CInt(lblTimer.Text.Substring(6, 2)), iMSCounter * 10)
                dtStartTime = Now.Subtract(ts)
                ' A 10 ms interval drives the hundredths counter.
                Timer1.Interval = 10
                Timer1.Enabled = True

                LblMsg.Text = "Stopwatch running"
                mnuStartStop.Text = "Stop"
                mnuMenu.Enabled = False
            ElseIf mnuStartStop.Text = "Stop" Then
                Timer1.Enabled = False
                LblMsg.Text = "Stopwatch stopped"
                mnuStartStop.Text = "Start"
                mnuMenu.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reopens the entry fields for a new countdown. Start is enabled only if all three fields
    ''' already hold numbers.
    ''' </summary>
    Private Sub mnuSetTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetTimer.Click
        mnuStartStop.Text = "Start"
        mnuClear.Enabled = True
        mnuSetTimer.Enabled = False
        TimerEntry(True)
        Panel1.BringToFront()

        If IsNumeric(TxtMin.Text) And IsNumeric(TxtHour.Text) And IsNumeric(TxtSec.Text) Then
            mnuStartStop.Enabled = True
        End If

        TxtMin.Focus()
    End Sub

    Private Sub TxtMin_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMin.GotFocus
        oEditModeHandler.SetNumberMode()
        TxtMin.SelectAll()
    End Sub

    Private Sub TxtMin_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMin.LostFocus
        ' Pads a numeric entry to two digits on leaving the field, e.g. 5 becomes 05. Closing and
        ' Load rely on two-character fields.
        If IsNumeric(TxtMin.Text) = True Then
            TxtMin.Text = Format(Int(TxtMin.Text), "00")
        End If
    End Sub

    Private Sub TxtMin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMin.TextChanged
        ' Minutes must be 0 to 59. Out-of-range input is replaced with 00 and Start is disabled.
        ' Empty or non-numeric text also disables Start.
        If Trim(TxtMin.Text) <> "" And IsNumeric(TxtMin.Text) = True Then
            Dim x As Short = CShort(TxtMin.Text)
            If x < 0 Or x > 59 Then
                TxtMin.Text = "00"
                TxtMin.SelectAll()
                mnuStartStop.Enabled = False
            Else
                mnuStartStop.Enabled = True
            End If
        Else
            mnuStartStop.Enabled = False
        End If
    End Sub

    Private Sub TxtSec_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSec.GotFocus
        oEditModeHandler.SetNumberMode()
        TxtSec.SelectAll()
    End Sub

    Private Sub TxtSec_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSec.LostFocus
        'format: 01, 10 etc
        If IsNumeric(TxtSec.Text) = True Then
            TxtSec.Text = Format(Int(TxtSec.Text), "00")
        End If
    End Sub

    Private Sub TxtSec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSec.TextChanged
        ' Same 0 to 59 rule as the minutes field.
        If Trim(TxtSec.Text) <> "" And IsNumeric(TxtSec.Text) = True Then
            Dim x As Short = CShort(TxtSec.Text)
            If x < 0 Or x > 59 Then
                TxtSec.Text = "00"
                TxtSec.SelectAll()
                mnuStartStop.Enabled = False
            Else
                mnuStartStop.Enabled = True
            End If
        Else
            mnuStartStop.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only the Timeout value is saved here, taken from the entry fields. Non-numeric fields make
    ''' Int throw, and the save is skipped.
    ''' </summary>
    Private Sub frmTimer_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Try
            Dim hKey As Integer
            Dim res As Object

            hKey = RegEdit.RegistryOpenKey(mRegSettingsPath)
            ' The timeout is saved as six characters, hhmmss. Load reads it back as fixed
            ' two-character slices, so each field is formatted as two digits, as the LostFocus
            ' handlers do.
            res = RegEdit.RegistrySetValue(hKey, "Timeout", String.Format("{0:00}{1:00}{2:00}", Int(TxtHour.Text), Int(TxtMin.Text), Int(TxtSec.Text)))
        Catch ex As Exception
            'Run app if errors.
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the controls for the screen, loads the settings, and then chooses the starting mode
    ''' and whether Start is enabled.
    ''' </summary>
    Private Sub frmTimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bStartWithStopwatch As Boolean
        Dim strTimeout As String = String.Empty

        Dim y As Integer
        Dim x As Integer, uDisplay As Integer

        ' Controls are centred in the working area. For example, a width of 240 and a label width
        ' of 200 give a left of 20.
        y = Screen.PrimaryScreen.WorkingArea.Height
        x = Screen.PrimaryScreen.WorkingArea.Width

        'Center labels horizontally
        lblTimer.Left = (x - lblTimer.Width) \ 2
        ' The hundredths label is right-aligned inside the timer label with a 25 px inset. It is
        ' lowered 16 px below the label's top.
        Lblms.Left = lblTimer.Left + lblTimer.Width - Lblms.Width - 25
        ' The vertical stack is timer label, message label, then panel and pictures. The panel and
        ' both pictures share one top, so they overlap.
        LblMsg.Left = (x - LblMsg.Width) \ 2
        Panel1.Left = (x - Panel1.Width) \ 2
        PicStopwatch.Left = (x - PicStopwatch.Width) \ 2
        PicTimer.Left = (x - PicTimer.Width) \ 2

        'Center labels vertically
        uDisplay = lblTimer.Height + LblMsg.Height + PicStopwatch.Height

        ' uDisplay is the height of the stack, and half of the leftover height goes above it.
        lblTimer.Top = (y - uDisplay) \ 2
        Lblms.Top = lblTimer.Top + 16
        LblMsg.Top = lblTimer.Top + lblTimer.Height
        Panel1.Top = LblMsg.Top + LblMsg.Height
        PicStopwatch.Top = Panel1.Top
        PicTimer.Top = Panel1.Top


        Dim hKey As Integer

        Try
            hKey = RegEdit.RegistryOpenKey(mRegSettingsPath)
            ' Values are read in order inside one Try, so a failure leaves that value and all
            ' later ones at their defaults while earlier ones stay loaded.
            mbPlaySound = CBool(RegEdit.RegistryGetValue(hKey, "SoundEnabled"))
            msSoundFile = RegEdit.RegistryGetValue(hKey, "SoundFile")

            ' A bare default file name is resolved against the application directory. Any other
            ' value is used as stored.
            If msSoundFile.ToLower() = "alarmclock.wav" Then
                msSoundFile = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\" + msSoundFile
            End If

            msPlayDuration = RegEdit.RegistryGetValue(hKey, "Duration")
            ' A non-numeric duration falls back to cPlayDuration, 5 seconds.
            If Not (IsNumeric(msPlayDuration)) Then msPlayDuration = cPlayDuration
            mbVibrate = CBool(RegEdit.RegistryGetValue(hKey, "Vibrate"))
            bStartWithStopwatch = CBool(RegEdit.RegistryGetValue(hKey, "Startupwithstopwatch"))

            strTimeout = RegEdit.RegistryGetValue(hKey, "Timeout")
        Catch ex As Exception
            'Run app if errors.
        End Try

        lblTimer.Text = "00:00:00"
        ' The fields are zeroed before the saved timeout is applied, so a failed parse leaves 00
        ' in them.
        ClearTime()

        'Set pre timeout in fields and activate timer
        If strTimeout <> String.Empty Then
            Try
                TimerEntry(False)
                TxtHour.Text = strTimeout.Substring(0, 2)
                TxtMin.Text = strTimeout.Substring(2, 2)
                TxtSec.Text = strTimeout.Substring(4, 2)
                tsTimeLeft = New TimeSpan(CInt(TxtHour.Text), CInt(TxtMin.Text), CInt(TxtSec.Text))
                lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", tsTimeLeft.Hours, tsTimeLeft.Minutes, tsTimeLeft.Seconds)
            Catch ex As Exception
                'Run app if errors.
            End Try
            mnuStartStop.Enabled = True
            mnuSetTimer.Enabled = True
        Else
            'Disable start button
            mnuStartStop.Enabled = False
            mnuSetTimer.Enabled = False
        End If

        'Stop timer
        Timer1.Enabled = False

        'Make clock image visible
        PicTimer.Visible = True

        ' Calls the stopwatch menu handler directly to switch views, as the menu item would.
        If bStartWithStopwatch = True Then
            mnuStopWatch_Click(sender, e)
        End If

        If Panel1.Visible = True Then
            TxtMin.Focus()
        End If
    End Sub

    Private Sub ClearTime()
        TxtMin.Text = "00"
        TxtHour.Text = "00"
        TxtSec.Text = "00"
    End Sub

    Private Sub TxtHour_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHour.GotFocus
        oEditModeHandler.SetNumberMode()
        TxtHour.SelectAll()
    End Sub

    Private Sub TxtHour_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHour.LostFocus
        If IsNumeric(TxtHour.Text) = True Then
            TxtHour.Text = Format(Int(TxtHour.Text), "00")
        End If
    End Sub

    Private Sub TxtHour_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHour.TextChanged
        If Trim(TxtHour.Text) <> "" And IsNumeric(TxtHour.Text) = True Then
            Dim x As Short = CShort(TxtHour.Text)
            If x < 0 Or x > 99 Then
                TxtHour.Text = "00"
                TxtHour.SelectAll()
                mnuStartStop.Enabled = False
            Else
                mnuStartStop.Enabled = True
            End If
        Else
            mnuStartStop.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The options are applied only when the dialog returns Yes. Any other result keeps the current
    ''' values.
    ''' </summary>
    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        Dim x As New frmTimerOptions(Me)

        Cursor.Current = Cursors.WaitCursor
        If x.ShowDialog() = DialogResult.Yes Then
            mbPlaySound = x.ChkSound.Checked
            msSoundFile = x.SoundFile
            msPlayDuration = x.PlayDuration
            If Not (IsNumeric(msPlayDuration)) Then msPlayDuration = CStr(cPlayDuration)
            mbVibrate = x.ChkVibrate.Checked
        End If
    End Sub

    ''' <summary>
    ''' Switches to the stopwatch view and hides the entry panel. Set timer and Options are
    ''' disabled, and tsTimeLeft is left as it was for the countdown view.
    ''' </summary>
    Private Sub mnuStopWatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStopWatch.Click
        'Set stopwatch view
        mnuStopWatch.Checked = True
        mnuTimer.Checked = False
        mnuSetTimer.Enabled = False
        mnuOptions.Enabled = False
        TimerEntry(False)
        LblMsg.Text = "Stopwatch"
        Me.Text = "Stopwatch"
        mnuStartStop.Enabled = True
        mnuStartStop.Text = "Start"

        lblTimer.Text = "00:00:00"

        Lblms.Text = "00"
        Lblms.Visible = True
        Lblms.BringToFront()

        PicStopwatch.Visible = True
        PicTimer.Visible = False
    End Sub

    ''' <summary>
    ''' Switches back to the countdown view and redisplays tsTimeLeft. If it is zero, the length is
    ''' taken from the fields, or the entry panel is opened when they are not numeric.
    ''' </summary>
    Private Sub mnuTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTimer.Click
        'Set timer view
        mnuTimer.Checked = True
        mnuStopWatch.Checked = False

        Lblms.Visible = False
        mnuSetTimer.Enabled = True
        mnuOptions.Enabled = True
        LblMsg.Text = "Timer stopped"
        Me.Text = "Timer"
        mnuStartStop.Enabled = True
        mnuStartStop.Text = "Start"

        lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", tsTimeLeft.Hours, tsTimeLeft.Minutes, tsTimeLeft.Seconds)

        PicStopwatch.Visible = False
        PicTimer.Visible = True

        If lblTimer.Text = "00:00:00" Then
            If IsNumeric(TxtMin.Text) And IsNumeric(TxtHour.Text) And IsNumeric(TxtSec.Text) Then
                tsTimeLeft = New TimeSpan(CInt(TxtHour.Text), CInt(TxtMin.Text), CInt(TxtSec.Text))
                lblTimer.Text = String.Format("{0:00}:{1:00}:{2:00}", tsTimeLeft.Hours, tsTimeLeft.Minutes, tsTimeLeft.Seconds)
            Else
                TimerEntry(True)
                TxtMin.Focus()
            End If
        End If

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim x As New About(Me)

        Cursor.Current = Cursors.WaitCursor
        x.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only Enter has an action here. It acts like the start/stop menu item, and all other key
    ''' branches are empty.
    ''' </summary>
    Private Sub frmTimer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'Use your device's corresponding key codes here
        If e.KeyCode = Keys.F1 Then
        End If

        If e.KeyCode = Keys.F2 Then
        End If

        'Navigation up
        If e.KeyCode = Keys.Up Then
        End If

        'Navigation down
        If e.KeyCode = Keys.Down Then
        End If

        'Navigation left
        If e.KeyCode = Keys.Left Then
        End If

        'Navigation right
        If e.KeyCode = Keys.Right Then
        End If

        'Enter command
        If e.KeyCode = Keys.Enter Then
            mnuStartStop_Click(sender, e)
        End If

        'Numeric 1
        If e.KeyCode = Keys.D1 Then
        End If

        'Numeric 2
        If e.KeyCode = Keys.D2 Then
        End If

        'Numeric 3
        If e.KeyCode = Keys.D3 Then
        End If

        'Numeric 4
        If e.KeyCode = Keys.D4 Then
        End If

        'Numeric 5
        If e.KeyCode = Keys.D5 Then
        End If

        'Numeric 6
        If e.KeyCode = Keys.D6 Then
        End If

        'Numeric 7
        If e.KeyCode = Keys.D7 Then
        End If

        'Numeric 8
        If e.KeyCode = Keys.D8 Then
        End If

        'Numeric 9
        If e.KeyCode = Keys.D9 Then
        End If

        If e.KeyCode = Keys.F8 Then
        End If

        'Numeric 0
        If e.KeyCode = Keys.D0 Then
        End If

        If e.KeyCode = Keys.F9 Then
        End If

    End Sub

    ''' <summary>
    ''' Shows and enables the entry panel together. Other handlers test Panel1.Visible to decide
    ''' whether Start and Clear read the fields.
    ''' </summary>
    Private Sub TimerEntry(ByVal bEnable As Boolean)
        Panel1.Visible = bEnable
        Panel1.Enabled = bEnable
    End Sub
End Class
