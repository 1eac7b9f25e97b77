Partial Public Class frmTimerOptions
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChkStartupStopWatch As System.Windows.Forms.CheckBox
    Private WithEvents mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ChkSound As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboSound As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkVibrate As System.Windows.Forms.CheckBox
    Friend WithEvents mnuDone As System.Windows.Forms.MenuItem
    Friend WithEvents CboDuration As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.ChkStartupStopWatch = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CboDuration = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.mnuDone = New System.Windows.Forms.MenuItem
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.ChkVibrate = New System.Windows.Forms.CheckBox
        Me.CboSound = New System.Windows.Forms.ComboBox
        Me.ChkSound = New System.Windows.Forms.CheckBox
        '
        'ChkStartupStopWatch
        '
        Me.ChkStartupStopWatch.Location = New System.Drawing.Point(5, 157)
        Me.ChkStartupStopWatch.Size = New System.Drawing.Size(201, 26)
        Me.ChkStartupStopWatch.Text = "Start With Stopwatch"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(0, 126)
        Me.Label4.Size = New System.Drawing.Size(228, 28)
        Me.Label4.Text = "_____________________________________________"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(7, 230)
        Me.Label3.Size = New System.Drawing.Size(65, 21)
        Me.Label3.Text = "Vibrate:"
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 75)
        Me.Label2.Size = New System.Drawing.Size(169, 24)
        Me.Label2.Text = "Duration:"
        '
        'CboDuration
        '
        Me.CboDuration.Items.Add("Once")
        Me.CboDuration.Items.Add("5 Sec")
        Me.CboDuration.Items.Add("10 Sec")
        Me.CboDuration.Items.Add("15 Sec")
        Me.CboDuration.Items.Add("30 Sec")
        Me.CboDuration.Items.Add("Loop")
        Me.CboDuration.Location = New System.Drawing.Point(7, 102)
        Me.CboDuration.Size = New System.Drawing.Size(193, 22)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 0)
        Me.Label1.Size = New System.Drawing.Size(65, 20)
        Me.Label1.Text = "Sound:"
        '
        'mnuCancel
        '
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuDone
        '
        Me.mnuDone.Text = "Done"
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuDone)
        Me.mainMenu1.MenuItems.Add(Me.mnuCancel)
        '
        'ChkVibrate
        '
        Me.ChkVibrate.Enabled = False
        Me.ChkVibrate.Location = New System.Drawing.Point(78, 231)
        Me.ChkVibrate.Size = New System.Drawing.Size(98, 24)
        Me.ChkVibrate.Text = "Enable"
        Me.ChkVibrate.Visible = False
        '
        'CboSound
        '
        Me.CboSound.Enabled = False
        Me.CboSound.Location = New System.Drawing.Point(7, 50)
        Me.CboSound.Size = New System.Drawing.Size(193, 22)
        '
        'ChkSound
        '
        Me.ChkSound.Location = New System.Drawing.Point(7, 23)
        Me.ChkSound.Size = New System.Drawing.Size(125, 24)
        Me.ChkSound.Text = "Enable"
        '
        'frmTimerOptions
        '
        Me.ClientSize = New System.Drawing.Size(240, 266)
        Me.Controls.Add(Me.ChkSound)
        Me.Controls.Add(Me.CboSound)
        Me.Controls.Add(Me.ChkVibrate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboDuration)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChkStartupStopWatch)
        Me.Menu = Me.mainMenu1
        Me.Text = "Timer Options"

    End Sub

End Class
