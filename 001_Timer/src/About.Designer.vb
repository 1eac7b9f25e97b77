Partial Public Class About
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Private WithEvents mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents LblContact As System.Windows.Forms.Label
    Friend WithEvents LblProduct As System.Windows.Forms.Label
    Friend WithEvents LblCompany As System.Windows.Forms.Label
    Friend WithEvents LblMsg As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer


    Private Sub InitializeComponent()
        Me.LblMsg = New System.Windows.Forms.Label
        Me.LblCompany = New System.Windows.Forms.Label
        Me.LblProduct = New System.Windows.Forms.Label
        Me.LblContact = New System.Windows.Forms.Label
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        '
        'LblMsg
        '
        Me.LblMsg.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LblMsg.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LblMsg.Location = New System.Drawing.Point(5, 123)
        Me.LblMsg.Size = New System.Drawing.Size(234, 56)
        Me.LblMsg.Text = "Your trial version expired. Please buy this product at"
        Me.LblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LblMsg.Visible = False
        '
        'LblCompany
        '
        Me.LblCompany.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.LblCompany.Location = New System.Drawing.Point(5, 57)
        Me.LblCompany.Size = New System.Drawing.Size(234, 21)
        Me.LblCompany.Text = "by WeltaDor"
        Me.LblCompany.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblProduct
        '
        Me.LblProduct.Font = New System.Drawing.Font("Segoe Condensed", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LblProduct.Location = New System.Drawing.Point(2, 0)
        Me.LblProduct.Size = New System.Drawing.Size(131, 32)
        Me.LblProduct.Text = "Timer Program"
        '
        'LblContact
        '
        Me.LblContact.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LblContact.Location = New System.Drawing.Point(5, 217)
        Me.LblContact.Size = New System.Drawing.Size(234, 49)
        Me.LblContact.Text = "To report bugs or issues, please contact weltador@gmail.com."
        Me.LblContact.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MenuItem1.Text = "Done"
        '
        'About
        '
        Me.ClientSize = New System.Drawing.Size(240, 266)
        Me.Controls.Add(Me.LblContact)
        Me.Controls.Add(Me.LblProduct)
        Me.Controls.Add(Me.LblCompany)
        Me.Controls.Add(Me.LblMsg)
        Me.Menu = Me.mainMenu1
        Me.Text = "About"

    End Sub

End Class
