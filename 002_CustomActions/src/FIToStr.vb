''' <summary>
''' Forwards each value to its own ToString, with the overload chosen by the arguments given: the
''' generic form calls the parameterless ToString, so numeric types are formatted with the current
''' culture, while the Single, Int16, Int32 and Double forms pass a format string, an
''' IFormatProvider or both straight through.
''' </summary>
Friend Class FIToStr


    Public Shared Function ToStr(Of T)(value As T) As String
        Return value.ToString
    End Function

    Public Shared Function ToStr(value As Single, format As String, provider As IFormatProvider) As String
        Return value.ToString(format, provider)
    End Function

    Public Shared Function ToStr(value As Int16, provider As IFormatProvider) As String
        Return value.ToString(provider)
    End Function

    Public Shared Function ToStr(value As Int32, provider As IFormatProvider) As String
        Return value.ToString(provider)
    End Function

    Public Shared Function ToStr(value As Double, provider As IFormatProvider) As String
        Return value.ToString(provider)
    End Function

    Public Shared Function ToStr(value As Int32, format As String) As String
        Return value.ToString(format)
    End Function

    Public Shared Function ToStr(value As Single, format As String) As String
        Return value.ToString(format)
    End Function

    Public Shared Function ToStr(value As Double, format As String) As String
        Return value.ToString(format)
    End Function

End Class
