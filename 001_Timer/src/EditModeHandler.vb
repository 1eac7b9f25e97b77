''' <summary>
''' Changes the input mode of whichever control has focus when called, so the edit box must be
''' focused first.
''' </summary>
Public Class EditModeHandler

    Private Declare Ansi Function SendMessage Lib "coredll.dll" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Declare Ansi Function GetFocus Lib "coredll.dll" () As Integer

    ' Set rules for setting input mode for PocketPC text input control (edit box)
    ' Enumeration values
    Private Const EM_SETINPUTMODE As Integer = &HDE ' Set input mode rules for focused edit box (COREDLL.DLL) (EM-input mode - SetInputMode)
    Private Const EIM_NUMBERS As Integer = &H2      ' Only numbers
    Private Const EIM_TEXT As Integer = &H3         ' Text and numbers

    ''' <summary>
    ''' Returns the SendMessage result, or -1 after showing a message box if the call throws.
    ''' </summary>
    Public Function SetTextMode() As Integer
        Try
            Return SendMessage(GetFocus(), EM_SETINPUTMODE, 0, EIM_TEXT)
        Catch e As Exception
            MessageBox.Show("Could not set text mode!")
            Return -1
        End Try
    End Function

    Public Function SetNumberMode() As Integer
        Try
            Return SendMessage(GetFocus(), EM_SETINPUTMODE, 0, EIM_NUMBERS)
        Catch e As Exception
            MessageBox.Show("Could not set text mode!")
            Return -1
        End Try
    End Function
End Class
