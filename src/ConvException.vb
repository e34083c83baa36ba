''' <summary>
''' Defines the conversion exceptions: ConvDataException, raised for malformed input records,
''' derives from ConvException, and both carry a message and an inner exception.
''' </summary>
Public Class ConvDataException
    Inherits ConvException
    Public Sub New(ByVal message As String)
        Me.New(message, Nothing)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public Class ConvException
    Inherits Exception
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
