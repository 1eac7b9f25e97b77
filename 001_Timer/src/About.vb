''' <summary>
''' An about screen that temporarily takes the place of the form given to its constructor: loading
''' hides that form and closing shows it again. Its labels are laid out against the primary screen's
''' working area. It shows the executing assembly's name with its major and minor version, and shows
''' the trial notice only when Tag is "Trial".
''' </summary>
Public Class About

    Public Tag As String

    Dim ParentForm As Form


    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Load and Closing both call into ParentForm, so the form has to be created through this
    ''' constructor.
    ''' </summary>
    Sub New(ByVal ParentForm As Form)
        InitializeComponent()
        Me.ParentForm = ParentForm
    End Sub


    Private Sub About_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ParentForm.Show()
    End Sub

    Private Sub About_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Enter goes through the same handler as the menu item, so it closes the form.
        If e.KeyCode = Keys.Enter Then
            MenuItem1_Click(sender, e)
        End If

    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        Dim width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width

        ParentForm.Hide()

        ' The product and company labels stack down from the top with a 10-pixel gap, and every
        ' label is 10 pixels narrower than the working area.
        LblProduct.Top = 0
        LblProduct.Width = width - 10
        LblCompany.Top = LblProduct.Top + LblProduct.Height + 10
        LblCompany.Width = width - 10
        ' The contact label is pinned to the bottom of the working area, and the message label
        ' sits directly above it.
        LblContact.Top = height - LblContact.Height
        LblContact.Width = width - 10
        LblMsg.Top = LblContact.Top - LblMsg.Height
        LblMsg.Width = width - 10

        Dim asyName As System.Reflection.AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()
        LblProduct.Text = asyName.Name & " " & asyName.Version.Major.ToString & "." & asyName.Version.Minor.ToString()
        asyName = Nothing

        LblMsg.Text = "Your are using a trial version. If you find this useful please consider buying it at www.handango.com"

        If Tag = "Trial" Then
            LblMsg.Visible = True
        Else
            LblMsg.Visible = False
        End If

        ' Set cursor as default arrow
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
