''' <summary>
''' What the tests of both programs share: the coredll stand-in's log of the calls that reach the
''' device, the message loop, and the modal dialogs that a job opens.
''' </summary>
Public Module Device
    Public ReadOnly LogFile As String = IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "coredll.log")

    Public Sub NewLog()
        IO.File.WriteAllText(LogFile, "")
        Environment.SetEnvironmentVariable("COREDLL_LOG", LogFile)
    End Sub

    Public Function Log() As String
        Return IO.File.ReadAllText(LogFile)
    End Function

    ''' <summary>
    ''' Runs the message loop for ms milliseconds, or until the condition holds.
    ''' </summary>
    Public Sub Pump(ByVal ms As Integer, Optional ByVal until As Func(Of Boolean) = Nothing)
        Dim endTime = Now.AddMilliseconds(ms)
        Do While Now < endTime AndAlso (until Is Nothing OrElse Not until())
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Runs the action on the next modal dialog once it shows. Disposing the timer disarms it.
    ''' </summary>
    Public Function OnDialog(ByVal action As Action(Of Form)) As Windows.Forms.Timer
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal)
                               If dialog Is Nothing Then Return
                               t.Stop()
                               action(dialog)
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' The text of a message box: Mono's box keeps it in its field msgbox_text.
    ''' </summary>
    Public Function BoxText(ByVal box As Form) As String
        Return box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
    End Function
End Module
