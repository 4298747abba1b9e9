' Copies a generic list into a new array; a Nothing list raises NullReferenceException.
Imports System.Collections.Generic

Friend Class UtilList(Of T)

    Public Shared Function ToArray(ByVal value As List(Of T)) As T()
        Return value.ToArray
    End Function

End Class
