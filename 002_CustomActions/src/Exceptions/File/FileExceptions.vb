' Defines three exception types for file-reading failures, each only passing its message, and for
' two of them an inner exception, to System.Exception.
Namespace Exceptions.File
    ''' <summary>
    ''' Has only a message constructor, so unlike the other two types it cannot wrap an underlying
    ''' exception.
    ''' </summary>
    Friend Class IncompatibleFileFormat : Inherits System.Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

    Friend Class CorruptedFileException : Inherits System.Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        ''' <summary>
        ''' Keeps the causing exception as InnerException so the original failure stays with the new
        ''' message.
        ''' </summary>
        Public Sub New(ByVal message As String, innerException As System.Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Friend Class InvalidFileTypeException : Inherits System.Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, innerException As System.Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class
End Namespace
