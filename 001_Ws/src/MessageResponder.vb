''' <summary>
''' GetResponseMessage ignores both arguments and returns Nothing for every input.
''' </summary>
Public Class MessageResponder

    Public Function GetResponseMessage(mensaje As String, numero As Integer) As String
        Return Nothing
    End Function
End Class
