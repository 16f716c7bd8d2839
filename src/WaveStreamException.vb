''' <summary>
''' Exception type with no extra data; its constructors pass any message and inner exception
''' straight to Exception.
''' </summary>
Public Class WaveStreamException
    Inherits Exception
    Public Sub New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
