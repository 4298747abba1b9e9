' Reads this object from a binary stream by handing its own data reader, a name string and a block
' version to UtilFile.ReadObjectFromBinaryFile.
Imports System.IO

Friend Class UnknownObj
    Private Const mkFileBlockVer As Integer = 1

    Public Sub New()
    End Sub

    Public Sub ReadFromBinary(ByVal theBinaryReader As BinaryReader)
        UtilFile.ReadObjectFromBinaryFile(theBinaryReader, AddressOf ReadDataFromBinary, "UnknownObj", mkFileBlockVer)
    End Sub
    Private Sub ReadDataFromBinary(ByVal theBinaryReader As BinaryReader, ByVal blockFileVer As Integer)

    End Sub
End Class
