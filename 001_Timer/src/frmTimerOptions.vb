' Lets the user pick an alarm sound, a play duration and on/off choices for sound, vibration and
' starting with the stopwatch, kept as text values under one registry key. Load hides the parent
' form, fills the sound list with .wav files from several folders and the duration list with fixed
' entries, then selects the stored values. Done writes the choices to the registry and closes with
' DialogResult.Yes, leaving SoundFile and PlayDuration set for the caller. Cancel closes without
' saving, and any close shows the parent again. The mbInitializing flag keeps the sound preview
' silent while Load sets the selection.
Partial Public Class frmTimerOptions
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True only while Load runs, so selection changes made by code there play no preview.
    ''' </summary>
    Private mbInitializing As Boolean
    ''' <summary>
    ''' Set to the full path of the selected sound when Done is clicked; stays "" if nothing was
    ''' ever selected.
    ''' </summary>
    Public SoundFile As String = ""
    ''' <summary>
    ''' Holds the ItemValue of the chosen duration, e.g. "10" for "10 Sec", "1" for "Once" or "120"
    ''' for "Loop".
    ''' </summary>
    Public PlayDuration As String = ""
    Private mRegSettingsPath As String = "Software\WeltaDor\Timer\Settings"
    Private ParentForm As Form

    ''' <summary>
    ''' The flags below are combined with Or, e.g. SND_FILENAME Or SND_ASYNC gives &amp;H20001,
    ''' which reads pszSound as a file path and returns without waiting for playback to end.
    ''' </summary>
    Public Declare Unicode Function PlaySound Lib "coredll.dll" (<MarshalAs(UnmanagedType.LPWStr)> ByVal pszSound As String, _
      ByVal hMod As IntPtr, _
      ByVal fdwSound As Integer) As Integer
    Const SND_SYNC As Integer = &H0
    Const SND_ASYNC As Integer = &H1
    Const SND_LOOP As Integer = &H8
    Const SND_FILENAME As Integer = &H20000


    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Load hides ParentForm and Closing shows it, so this constructor is the one those handlers
    ''' rely on.
    ''' </summary>
    Public Sub New(ByVal ParentForm As Form)
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        Me.ParentForm = ParentForm
    End Sub

    ''' <summary>
    ''' Both check events are handled, and the sound list is enabled only while sound is checked.
    ''' </summary>
    Private Sub ChkSound_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkSound.CheckStateChanged, ChkSound.CheckedChanged
        If ChkSound.Checked Then
            CboSound.Enabled = True
        Else
            CboSound.Enabled = False
        End If
    End Sub

    Private Sub CboSound_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboSound.SelectedIndexChanged
        'Play Sound When clicked, but not while initialising
        If mbInitializing = False Then
            ' SelectedIndex is -1 when the list is empty or nothing is chosen, so SelectedValue is
            ' only read for a real selection.
            If CboSound.SelectedIndex >= 0 Then
                Dim FileName As String
                FileName = CboSound.SelectedValue.ToString()
                PlaySound(FileName, IntPtr.Zero, SND_FILENAME Or SND_ASYNC)
            End If

        End If
    End Sub

    Private Sub ChkVibrate_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkVibrate.CheckStateChanged


    End Sub

    Private Sub MenuDone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDone.Click
        Dim RegkHandle As Int32
        Dim RetVal As Boolean = False

        Try
            If CboSound.SelectedIndex >= 0 Then

                SoundFile = CboSound.SelectedValue.ToString()

            End If

            If CboDuration.SelectedIndex >= 0 Then

                PlayDuration = CboDuration.SelectedValue.ToString()

            End If

            ' Every value is stored as text, with the check boxes as "True" or "False" from
            ' ToString, which Load turns back into Boolean with CType.
            RegkHandle = RegEdit.RegistryOpenKey(mRegSettingsPath)

            RetVal = RegEdit.RegistrySetValue(RegkHandle, "SoundEnabled", ChkSound.Checked.ToString())
            RetVal = RegEdit.RegistrySetValue(RegkHandle, "SoundFile", SoundFile)
            RetVal = RegEdit.RegistrySetValue(RegkHandle, "Duration", PlayDuration)
            RetVal = RegEdit.RegistrySetValue(RegkHandle, "Vibrate", ChkVibrate.Checked.ToString())
            RetVal = RegEdit.RegistrySetValue(RegkHandle, "Startupwithstopwatch", ChkStartupStopWatch.Checked.ToString())

            RetVal = RegEdit.RegistryCloseKey(RegkHandle)

            ' If any step above throws, the form stays open with the message so the user can try
            ' again.
            Me.DialogResult = DialogResult.Yes
            Me.Close()

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("There is an error saving the settings! Try again!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub MenuCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmTimerOptions_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'restore parent
        ParentForm.Show()

    End Sub

    Private Sub frmTimerOptions_KeyDown(ByVal sender As Object, _
ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter works the same as Done, saving and closing.
        If e.KeyCode = Keys.Enter Then
            MenuDone_Click(sender, e)
        End If
    End Sub

    Private Sub frmTimerOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Lists As New ArrayList
        Dim RegKHandle As Integer
        Dim sound, sduration As String

        sound = ""
        sduration = ""

        ' The parent stays hidden until the Closing handler shows it again.
        ParentForm.Hide()

        mbInitializing = True

        CboSound.Items.Clear()

        Try
            ' FindFiles skips a missing folder, so the folders after it are still searched.
            FindFiles("\Application Data\Sounds\", Lists)
            FindFiles(System.IO.Path.GetDirectoryName( _
                System.Reflection.Assembly.GetExecutingAssembly().Location), Lists)
            FindFiles("\windows\", Lists)
            FindFiles("\Storage Card\My Documents\My Sounds\", Lists)

        Catch ex As Exception
        End Try

        ' The sound list shows the file name and returns the full path as SelectedValue, which is
        ' what gets saved and played.
        CboSound.DataSource = Lists
        CboSound.DisplayMember = "ItemName"
        CboSound.ValueMember = "ItemValue"

        Dim li As New ArrayList

        li.Add(New ComboItem("Once", "1"))
        li.Add(New ComboItem("5 Sec", "5"))
        li.Add(New ComboItem("10 Sec", "10"))
        li.Add(New ComboItem("15 Sec", "15"))
        li.Add(New ComboItem("30 Sec", "30"))
        ' "Loop" is kept as "120", the value written to and matched against the registry.
        li.Add(New ComboItem("Loop", "120"))

        CboDuration.Items.Clear()
        CboDuration.DataSource = li
        CboDuration.DisplayMember = "ItemName"
        CboDuration.ValueMember = "ItemValue"

        Try
            RegKHandle = RegEdit.RegistryOpenKey(mRegSettingsPath)
            ChkSound.Checked = CType(RegEdit.RegistryGetValue(RegKHandle, "SoundEnabled"), Boolean)
            sound = RegEdit.RegistryGetValue(RegKHandle, "SoundFile")

            ' Items are matched by full path, so a sound file that is no longer found leaves the
            ' selection as it was after binding.
            For Each item As ComboItem In CboSound.Items
                If sound = item.ItemValue Then
                    CboSound.SelectedItem = item
                    Exit For
                End If
            Next

            sduration = RegEdit.RegistryGetValue(RegKHandle, "Duration")
            For Each item As ComboItem In CboDuration.Items
                If sduration = item.ItemValue Then
                    CboDuration.SelectedItem = item
                    Exit For
                End If
            Next
            ' An error while reading ends the Try, so the settings read after it keep their form
            ' defaults.
            ChkVibrate.Checked = CType(RegEdit.RegistryGetValue(RegKHandle, "Vibrate"), Boolean)
            ChkStartupStopWatch.Checked = CType(RegEdit.RegistryGetValue(RegKHandle, "Startupwithstopwatch"), Boolean)

        Catch ex As Exception

        End Try
        RegEdit.RegistryCloseKey(RegKHandle)
        mbInitializing = False
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub


    Private Sub FindFiles(ByVal sPath As String, ByVal alList As ArrayList)
        Dim sFile As String

        ' A missing folder adds nothing and returns.
        If Not System.IO.Directory.Exists(sPath) Then Exit Sub
        For Each sFile In System.IO.Directory.GetFiles(sPath, "*.wav")
            ' The display name is the file name, so "\windows\ring.wav" shows as "ring.wav". The
            ' full path is the value.
            alList.Add(New ComboItem(IO.Path.GetFileName(sFile), sFile))
        Next
    End Sub


End Class
