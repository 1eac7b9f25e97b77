Partial Class frmTimer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimer))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtSec = New System.Windows.Forms.TextBox()
        Me.TxtHour = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtMin = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lblms = New System.Windows.Forms.Label()
        Me.LblMsg = New System.Windows.Forms.Label()
        Me.PicTimer = New System.Windows.Forms.PictureBox()
        Me.lblTimer = New System.Windows.Forms.Label()
        Me.PicStopwatch = New System.Windows.Forms.PictureBox()
        Me.mnuStopWatch = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuSetTimer = New System.Windows.Forms.MenuItem()
        Me.mnuTimer = New System.Windows.Forms.MenuItem()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuStartStop = New System.Windows.Forms.MenuItem()
        Me.mnuMenu = New System.Windows.Forms.MenuItem()
        Me.mnuClear = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(89, 56)
        Me.Label2.Size = New System.Drawing.Size(10, 27)
        Me.Label2.Text = ":"
        '
        'TxtSec
        '
        Me.TxtSec.Location = New System.Drawing.Point(147, 55)
        Me.TxtSec.MaxLength = 2
        Me.TxtSec.Size = New System.Drawing.Size(32, 32)
        Me.TxtSec.WordWrap = False
        '
        'TxtHour
        '
        Me.TxtHour.Location = New System.Drawing.Point(54, 55)
        Me.TxtHour.MaxLength = 2
        Me.TxtHour.Size = New System.Drawing.Size(32, 32)
        Me.TxtHour.WordWrap = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(135, 56)
        Me.Label3.Size = New System.Drawing.Size(10, 27)
        Me.Label3.Text = ":"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.Location = New System.Drawing.Point(54, 88)
        Me.Label5.Size = New System.Drawing.Size(125, 23)
        Me.Label5.Text = "hh:mm:ss"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TxtSec)
        Me.Panel1.Controls.Add(Me.TxtHour)
        Me.Panel1.Controls.Add(Me.TxtMin)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 112)
        Me.Panel1.Size = New System.Drawing.Size(234, 119)
        Me.Panel1.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 23)
        Me.Label1.Size = New System.Drawing.Size(228, 20)
        Me.Label1.Text = "Enter Countdown Time"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TxtMin
        '
        Me.TxtMin.Location = New System.Drawing.Point(102, 55)
        Me.TxtMin.MaxLength = 2
        Me.TxtMin.Size = New System.Drawing.Size(32, 32)
        Me.TxtMin.WordWrap = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(3, -10)
        Me.Label4.Size = New System.Drawing.Size(228, 19)
        Me.Label4.Text = "__________________________________"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Lblms
        '
        Me.Lblms.Location = New System.Drawing.Point(184, 52)
        Me.Lblms.Size = New System.Drawing.Size(28, 22)
        Me.Lblms.Text = "nn"
        Me.Lblms.Visible = False
        '
        'LblMsg
        '
        Me.LblMsg.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LblMsg.Location = New System.Drawing.Point(3, 89)
        Me.LblMsg.Size = New System.Drawing.Size(228, 20)
        Me.LblMsg.Text = "Remaining"
        Me.LblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PicTimer
        '
        Me.PicTimer.Image = CType(resources.GetObject("PicTimer.Image"), System.Drawing.Image)
        Me.PicTimer.Location = New System.Drawing.Point(60, 120)
        Me.PicTimer.Size = New System.Drawing.Size(113, 105)
        Me.PicTimer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicTimer.Visible = False
        '
        'lblTimer
        '
        Me.lblTimer.Font = New System.Drawing.Font("Nina", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblTimer.Location = New System.Drawing.Point(6, 36)
        Me.lblTimer.Size = New System.Drawing.Size(230, 53)
        Me.lblTimer.Text = "hh:mm:ss"
        Me.lblTimer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PicStopwatch
        '
        Me.PicStopwatch.Image = CType(resources.GetObject("PicStopwatch.Image"), System.Drawing.Image)
        Me.PicStopwatch.Location = New System.Drawing.Point(66, 119)
        Me.PicStopwatch.Size = New System.Drawing.Size(102, 119)
        Me.PicStopwatch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicStopwatch.Visible = False
        '
        'mnuStopWatch
        '
        Me.mnuStopWatch.Text = "Stopwatch"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "-"
        '
        'mnuSetTimer
        '
        Me.mnuSetTimer.Text = "Set Timer"
        '
        'mnuTimer
        '
        Me.mnuTimer.Checked = True
        Me.mnuTimer.Text = "Timer"
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuStartStop)
        Me.mainMenu1.MenuItems.Add(Me.mnuMenu)
        '
        'mnuStartStop
        '
        Me.mnuStartStop.Text = "Start"
        '
        'mnuMenu
        '
        Me.mnuMenu.MenuItems.Add(Me.mnuTimer)
        Me.mnuMenu.MenuItems.Add(Me.mnuStopWatch)
        Me.mnuMenu.MenuItems.Add(Me.MenuItem2)
        Me.mnuMenu.MenuItems.Add(Me.mnuSetTimer)
        Me.mnuMenu.MenuItems.Add(Me.mnuClear)
        Me.mnuMenu.MenuItems.Add(Me.MenuItem1)
        Me.mnuMenu.MenuItems.Add(Me.mnuOptions)
        Me.mnuMenu.MenuItems.Add(Me.mnuExit)
        Me.mnuMenu.MenuItems.Add(Me.MenuItem4)
        Me.mnuMenu.MenuItems.Add(Me.MenuItem3)
        Me.mnuMenu.Text = "Menu"
        '
        'mnuClear
        '
        Me.mnuClear.Text = "Clear"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "-"
        '
        'mnuOptions
        '
        Me.mnuOptions.Text = "Options"
        '
        'mnuExit
        '
        Me.mnuExit.Text = "Exit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "About"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmTimer
        '
        Me.ClientSize = New System.Drawing.Size(240, 266)
        Me.Controls.Add(Me.PicTimer)
        Me.Controls.Add(Me.lblTimer)
        Me.Controls.Add(Me.LblMsg)
        Me.Controls.Add(Me.Lblms)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PicStopwatch)
        Me.Menu = Me.mainMenu1
        Me.Text = "Timer"

    End Sub

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClear As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStartStop As System.Windows.Forms.MenuItem
    Private WithEvents mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuTimer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetTimer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStopWatch As System.Windows.Forms.MenuItem
    Friend WithEvents PicStopwatch As System.Windows.Forms.PictureBox
    Friend WithEvents lblTimer As System.Windows.Forms.Label
    Friend WithEvents PicTimer As System.Windows.Forms.PictureBox
    Friend WithEvents LblMsg As System.Windows.Forms.Label
    Friend WithEvents Lblms As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtMin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtHour As System.Windows.Forms.TextBox
    Friend WithEvents TxtSec As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
