''' <summary>
''' Wraps a nested status of code and message strings. ResponseStatus is Nothing until it is
''' assigned.
''' </summary>
Public Class APIResponseStatus
    Public ResponseStatus As APIResponse
    Public Class APIResponse
        Public Code As String
        Public Message As String
    End Class
End Class
