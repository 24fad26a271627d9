Imports System.IO
Imports System.Text
Imports Save_File_Converter.Converter
Imports Xunit

Public Class ConverterTests

    <Fact>
    Public Sub InputAndOutputCollectionsHoldTheSameFormatsInOrder()
        ' The input and output collections are compared by Name, position by position, and must
        ' both hold 23 formats.
        Dim InputNames = SaveFormat.InputFormatCollection().Select(Function(F) F.Name).ToArray()
        Dim OutputNames = SaveFormat.OutputFormatCollection().Select(Function(F) F.Name).ToArray()
        Assert.Equal(23, InputNames.Length)
        Assert.Equal(InputNames, OutputNames)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub GetByIDReturnsTheFirstMatchOrNothing(ByVal Input As Boolean)
        ' "RAW512" must resolve to Acekard 2 and "RAW" to RAW Format, so the test pins which
        ' format GetByID picks for each ID; an unknown ID such as "GBA" yields Nothing rather than
        ' an exception.
        Assert.Equal("Acekard 2", SaveFormat.GetByID("RAW512", Input).FriendlyName)
        Assert.Equal("RAW Format", SaveFormat.GetByID("RAW", Input).FriendlyName)
        Assert.Equal("Action Replay DSi", SaveFormat.GetByID("ARDSMEUSDUC", Input).FriendlyName)
        Assert.Null(SaveFormat.GetByID("GBA", Input))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub GetByFriendlyIDPicksOutOneDeviceOrNothing(ByVal Input As Boolean)
        ' The friendly ID "CycloDS" must resolve to the format named R42, while an unknown
        ' friendly ID or an empty string yields Nothing.
        Assert.Equal("R42", SaveFormat.GetByFriendlyID("CycloDS", Input).Name)
        Assert.Null(SaveFormat.GetByFriendlyID("GBA Movie Player", Input))
        Assert.Null(SaveFormat.GetByFriendlyID("", Input))
    End Sub

    <Fact>
    Public Sub SaveFormatsEqualComparesIDs()
        ' R4 and R42 have different names yet must compare equal, so equality does not follow
        ' Name.
        Assert.True(SaveFormat.SaveFormatsEqual(SaveFormat.R4, SaveFormat.R42))
        Assert.False(SaveFormat.SaveFormatsEqual(SaveFormat.R4, SaveFormat.RAW))
    End Sub

    <Fact>
    Public Sub SizeMapsEachLabelToBytes()
        Dim Labels = SizeManager.SizeArray()
        ' Label 0 maps to 0 bytes, label 1 to 512, label 7 to R4's Length and label 15 to
        ' 134217728, which is 128 × 1024 × 1024.
        Assert.Equal(0, SizeManager.Size(Labels(0)))
        Assert.Equal(512, SizeManager.Size(Labels(1)))
        Assert.Equal(SaveFormat.R4.Length, SizeManager.Size(Labels(7)))
        Assert.Equal(134217728, SizeManager.Size(Labels(15)))
        Dim Culture = Globalization.CultureInfo.CurrentCulture
        Try
            ' Under de-DE, label 1 must still give 512, so Size must not depend on the current
            ' culture; the Finally block restores the culture so later tests are unaffected.
            Globalization.CultureInfo.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Assert.Equal(512, SizeManager.Size(Labels(1)))
        Finally
            Globalization.CultureInfo.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub GetCountryCodeReadsFourBytesAtOffsetC()
        Dim RomPath = Path.GetTempFileName()
        Try
            ' "EXAMPLEGAME " is 12 ASCII characters, so "AXYE" starts at offset 12 (0xC); the
            ' shorter file stops two bytes past that offset, and the expected result is just "AX".
            File.WriteAllText(RomPath, "EXAMPLEGAME AXYE", Encoding.ASCII)
            Assert.Equal("AXYE", NDSROM.GetCountryCode(RomPath))
            File.WriteAllText(RomPath, "EXAMPLEGAME AX", Encoding.ASCII)
            Assert.Equal("AX", NDSROM.GetCountryCode(RomPath))
        Finally
            File.Delete(RomPath)
        End Try
        ' By this point the Finally block has deleted the temp file, so reading the same path must
        ' throw FileNotFoundException.
        Assert.Throws(Of FileNotFoundException)(Function() NDSROM.GetCountryCode(RomPath))
    End Sub

End Class
