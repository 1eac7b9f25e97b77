''' <summary>
''' Pairs a display name with a separate value string; ToString returns only the name, so a list
''' control shows the name while the item still carries its value.
''' </summary>
Public Class ComboItem

    Private sItemName As String
    Private sItemValue As String

    Public Sub New(ByVal strItemName As String, ByVal strItemValue As String)
        sItemName = strItemName
        sItemValue = strItemValue
    End Sub

    Public ReadOnly Property ItemName() As String
        Get
            Return sItemName
        End Get
    End Property

    Public ReadOnly Property ItemValue() As String
        Get
            Return sItemValue
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return sItemName
    End Function

End Class
