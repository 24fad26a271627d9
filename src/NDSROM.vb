' Holds a ROM's key and name as plain settable values, and separately reads a four-byte code from
' a ROM file's header without needing an instance.
Imports System.IO
Imports System.Text

Public Class NDSROM
    Private _key As String
    Private _name As String

    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(value As String)
            _key = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Shared Function GetCountryCode(ByVal Filename As String) As String
        Dim RomFile As New FileStream(Filename, FileMode.Open, FileAccess.Read)
        Dim br As New BinaryReader(RomFile)
        ' Reads the four bytes at offset 0xC (12) and decodes them as UTF-8; a file shorter than
        ' 16 bytes gives a shorter string, since ReadBytes stops at the end of the stream.
        br.BaseStream.Position = &HC
        Dim CountryCode As String = Encoding.UTF8.GetString(br.ReadBytes(4))
        RomFile.Close()
        Return CountryCode
    End Function

    'Creates a new ROM
    Public Sub New(ByVal Key As String, ByVal Name As String)
        _key = Key
        _name = Name
    End Sub

End Class
