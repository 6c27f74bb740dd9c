' Stand-in for the PackageIO library, which no registry serves: only the members the screens
' call. Values are read and written little-endian, in place in the file.
Imports System.IO

Public Enum Endian
    Little = 1
End Enum

Public Class Reader
    Inherits FileStream

    Sub New(FilePath As String, Endian As Endian, Optional StartPosition As Long = 0,
            Optional Access As FileAccess = FileAccess.Read, Optional Share As FileShare = FileShare.ReadWrite)
        MyBase.New(FilePath, FileMode.Open, Access, Share)
        Position = StartPosition
    End Sub

    ' The offsets of every place where the bytes that Hex spells occur, first to last. The second
    ' argument is taken and not used.
    Public Function SearchString(Hex As String, Optional Kind As Integer = 0) As Long()
        Dim Pattern = Convert.FromHexString(Hex)
        Position = 0
        Dim Data = ReadBytes(CInt(Length))
        Dim Found As New List(Of Long)
        For i = 0 To Data.Length - Pattern.Length
            Dim j = 0
            While j < Pattern.Length AndAlso Data(i + j) = Pattern(j)
                j += 1
            End While
            If j = Pattern.Length Then Found.Add(i)
        Next
        Return Found.ToArray()
    End Function

    Public Function ReadInt32() As Integer
        Return BitConverter.ToInt32(ReadBytes(4), 0)
    End Function

    Public Function ReadSingle() As Single
        Return BitConverter.ToSingle(ReadBytes(4), 0)
    End Function

    Private Function ReadBytes(Count As Integer) As Byte()
        Dim Bytes(Count - 1) As Byte
        ReadExactly(Bytes, 0, Count)
        Return Bytes
    End Function
End Class

Public Class Writer
    Inherits FileStream

    Sub New(FilePath As String, Endian As Endian, Optional StartPosition As Long = 0, Optional Mode As FileMode = FileMode.Open,
            Optional Access As FileAccess = FileAccess.Write, Optional Share As FileShare = FileShare.ReadWrite)
        MyBase.New(FilePath, Mode, Access, Share)
        Position = StartPosition
    End Sub

    Public Sub WriteInt32(Value As Integer)
        Write(BitConverter.GetBytes(Value), 0, 4)
    End Sub

    Public Sub WriteSingle(Value As Single)
        Write(BitConverter.GetBytes(Value), 0, 4)
    End Sub
End Class
