Module Greeting

    Public Function Welcome(ByVal formal As Boolean) As String
        If formal Then
            Return "Good morning, dear customer."
        End If
        Return "Hello!"
    End Function

    Public Function Farewell() As String
        Return "See you soon."
    End Function

End Module
