''' <summary>
''' Describes save formats as read-only records of length, ID, file extension, display name and
''' name, with one shared property per format that builds a fresh instance on every read. The two
''' collection functions gather those properties into arrays of 23 formats, and the lookup functions
''' walk an array in order and return the first match, or Nothing. Because instances are never
''' reused, callers compare formats with SaveFormatsEqual or field by field, not by reference.
''' </summary>
Public Class SaveFormat

    Private _length As Integer
    Private _id As String
    Private _ext As String
    Private _friendlyname As String
    Private _name As String

    'Gets a list of every save format
    Public Shared Function InputFormatCollection() As SaveFormat()
        ' Builds a new array of new instances on each call; the order matters because lookups by
        ' ID return the first match, so RAW512 resolves to the Acekard 2 entry and RAW to the RAW
        ' Format entry.
        Dim Formats() As SaveFormat = {RAW, R4, R41i, RAW1, ARDSMEUSDUC2, ARDSMEUSDUCMAX, ARDSMEUSDUC, RAW2, R42, DeSmuMe, R43, RAW3, RAW3i, M3REAL2, M3REAL, R44, R45, R46, R47, R48, R48i, R49, R410}
        Return Formats
    End Function

    Public Shared Function OutputFormatCollection() As SaveFormat()
        ' Holds the same 23 formats in the same order as the input list, so the Input flag of the
        ' lookups does not change their result.
        Dim Formats() As SaveFormat = {RAW, R4, R41i, RAW1, ARDSMEUSDUC2, ARDSMEUSDUCMAX, ARDSMEUSDUC, RAW2, R42, DeSmuMe, R43, RAW3, RAW3i, M3REAL2, M3REAL, R44, R45, R46, R47, R48, R48i, R49, R410}
        Return Formats
    End Function

    'Gets a save format from an ID
    Public Shared Function GetByID(ByVal ID As String, ByVal Input As Boolean) As SaveFormat
        ' IDs are shared by several formats, so this returns the earliest one in the array:
        ' GetByID("ARDSMEUSDUC", True) gives the Action Replay DSi entry, because ARDSMEUSDUC2
        ' precedes ARDSMEUSDUC.
        If Input = True Then
            For Each Format In InputFormatCollection()
                If Format.ID = ID Then Return Format
            Next
        Else
            For Each Format In OutputFormatCollection()
                If Format.ID = ID Then Return Format
            Next
        End If
        ' Reached when no format carries the ID, so callers must check for Nothing.
        Return Nothing
    End Function

    'Gets a save format from a friendly ID
    Public Shared Function GetByFriendlyID(ByVal FriendlyID As String, ByVal Input As Boolean) As SaveFormat
        ' Matches against FriendlyName; all 23 friendly names differ, so at most one format can
        ' match.
        If Input = True Then
            For Each Format In InputFormatCollection()
                If Format.FriendlyName = FriendlyID Then Return Format
            Next
        Else
            For Each Format In OutputFormatCollection()
                If Format.FriendlyName = FriendlyID Then Return Format
            Next
        End If
        Return Nothing
    End Function

    Public Shared Function SaveFormatsEqual(ByVal Format1 As SaveFormat, ByVal Format2 As SaveFormat) As Boolean
        ' Only the IDs are compared, so R4 and R46 count as equal because both use RAW512, while
        ' ARDSMEUSDUCMAX differs from ARDSMEUSDUC; a Nothing Format1 raises
        ' NullReferenceException.
        Return Format1.ID = Format2.ID
    End Function

    'Properties by hardware
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' Set to 524288 (512 × 1024) for every RAW512 format and 0 for the others.
    ''' </summary>
    Public ReadOnly Property Length() As Integer
        Get
            Return _length
        End Get
    End Property

    Public ReadOnly Property ID() As String
        Get
            Return _id
        End Get
    End Property

    ''' <summary>
    ''' Stored without a leading dot in every format listed here.
    ''' </summary>
    Public ReadOnly Property Extension() As String
        Get
            Return _ext
        End Get
    End Property

    Public ReadOnly Property FriendlyName() As String
        Get
            Return _friendlyname
        End Get
    End Property

    'ACTION REPLAY FORMATS (ARDS-ME-US-DUC)
    Public Shared ReadOnly Property ARDSMEUSDUC() As SaveFormat
        Get
            ' Each read builds a new object, so two reads of the same property give distinct
            ' references.
            Return New SaveFormat(0, "ARDSMEUSDUC", "duc", "Action Replay Media Edition", "ARDSMEUSDUC")
        End Get
    End Property

    Public Shared ReadOnly Property ARDSMEUSDUC2() As SaveFormat
        Get
            ' Shares its ID and extension with ARDSMEUSDUC, differing only in FriendlyName and
            ' Name.
            Return New SaveFormat(0, "ARDSMEUSDUC", "duc", "Action Replay DSi", "ARDSMEUSDUC2")
        End Get
    End Property

    Public Shared ReadOnly Property ARDSMEUSDUCMAX() As SaveFormat
        Get
            ' Uses the ID ARDSMEUSMAX, unlike the other two Action Replay formats, so
            ' SaveFormatsEqual separates it from them.
            Return New SaveFormat(0, "ARDSMEUSMAX", "duc", "Action Replay DS MAX", "ARDSMEUSDUCMAX")
        End Get
    End Property

    'ACEKARD FORMATS
    Public Shared ReadOnly Property R4() As SaveFormat
        Get
            ' The first RAW512 entry in both collections, so GetByID("RAW512", ...) always returns
            ' this format.
            Return New SaveFormat(524288, "RAW512", "sav", "Acekard 2", "R4")
        End Get
    End Property

    Public Shared ReadOnly Property R41i() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "Acekard 2i", "R41i")
        End Get
    End Property

    'CYCLODS FORMAT
    Public Shared ReadOnly Property R42() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "CycloDS", "R42")
        End Get
    End Property

    'EDGE FORMAT
    Public Shared ReadOnly Property R43() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "EDGE", "R43")
        End Get
    End Property

    'M3 SIMPLY FORMAT
    Public Shared ReadOnly Property R44() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "M3 Simply", "R44")
        End Get
    End Property

    'NINJADS FORMAT
    Public Shared ReadOnly Property R45() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "NinjaDS", "R45")
        End Get
    End Property

    'R4 FORMAT
    Public Shared ReadOnly Property R46() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "R4", "R46")
        End Get
    End Property

    'SUPERCARD CF FORMAT
    Public Shared ReadOnly Property R47() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "Supercard CF", "R47")
        End Get
    End Property

    'SUPERCARD DSONE FORMAT
    Public Shared ReadOnly Property R48() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "Supercard DSONE", "R48")
        End Get
    End Property

    Public Shared ReadOnly Property R48i() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "Supercard DSONEi", "R48i")
        End Get
    End Property

    'SUPERCARD SD FORMAT
    Public Shared ReadOnly Property R49() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "Supercard SD", "R49")
        End Get
    End Property

    'TOP TOY DS FORMAT
    Public Shared ReadOnly Property R410() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "sav", "Top Toy DS", "R410")
        End Get
    End Property

    'M3 REAL FORMAT
    Public Shared ReadOnly Property M3REAL() As SaveFormat
        Get
            ' Uses "0" as its extension, as does M3REAL2.
            Return New SaveFormat(524288, "RAW512", "0", "M3 DS Real", "M3REAL")
        End Get
    End Property

    Public Shared ReadOnly Property M3REAL2() As SaveFormat
        Get
            Return New SaveFormat(524288, "RAW512", "0", "G6 DS Real", "M3REAL2")
        End Get
    End Property

    'RAW FORMATS
    Public Shared ReadOnly Property RAW1() As SaveFormat
        Get
            Return New SaveFormat(0, "RAW", "sav", "Acekard RPG", "RAW1")
        End Get
    End Property

    Public Shared ReadOnly Property RAW2() As SaveFormat
        Get
            Return New SaveFormat(0, "RAW", "sav", "AKAIO", "RAW2")
        End Get
    End Property

    Public Shared ReadOnly Property RAW3() As SaveFormat
        Get
            Return New SaveFormat(0, "RAW", "sav", "EZ Flash V", "RAW3")
        End Get
    End Property

    Public Shared ReadOnly Property RAW3i() As SaveFormat
        Get
            Return New SaveFormat(0, "RAW", "sav", "EZ Flash Vi", "RAW3i")
        End Get
    End Property

    Public Shared ReadOnly Property RAW() As SaveFormat
        Get
            ' First entry with the RAW ID in the collections, so GetByID("RAW", ...) returns this
            ' format rather than the Acekard RPG, AKAIO or EZ Flash ones.
            Return New SaveFormat(0, "RAW", "sav", "RAW Format", "RAW")
        End Get
    End Property

    'DESMUME FORMAT
    Public Shared ReadOnly Property DeSmuMe() As SaveFormat
        Get
            ' The only format with the DeSmuMe ID and the dsv extension.
            Return New SaveFormat(0, "DeSmuMe", "dsv", "DeSmuMe", "DeSmuMe")
        End Get
    End Property
    ''' <summary>
    ''' Leaves every field at its default: Nothing for the strings and 0 for Length.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Name is optional and defaults to an empty string; the shared properties always pass it.
    ''' </summary>
    Public Sub New(ByVal Length As Integer, ByVal ID As String, ByVal Extension As String, ByVal FriendlyName As String, Optional ByVal Name As String = "")
        _length = Length
        _id = ID
        _ext = Extension
        _friendlyname = FriendlyName
        _name = Name
    End Sub

End Class
