Imports Save_File_Converter.Converter

' Usage: dotnet run --project example -- ROMFILE "SIZE LABEL"
Module Program
    ''' <summary>
    ''' Requires at least two arguments: Args(0) is the ROM file path and Args(1) is a size label
    ''' such as one of the entries from SizeManager.SizeArray.
    ''' </summary>
    Sub Main(ByVal Args As String())
        For Each Entry In SaveFormat.InputFormatCollection()
            Console.WriteLine(Entry.FriendlyName)
        Next
        ' The tests expect the same format for "RAW512" whether the flag passed to GetByID is True
        ' or False.
        Console.WriteLine("GetByID(""RAW512""): " & SaveFormat.GetByID("RAW512", True).FriendlyName)
        Console.WriteLine("GetByFriendlyID(""CycloDS""): " & SaveFormat.GetByFriendlyID("CycloDS", True).Name)
        Console.WriteLine(Args(1) & ": " & SizeManager.Size(Args(1)) & " bytes")
        Console.WriteLine("Country code: " & NDSROM.GetCountryCode(Args(0)))
    End Sub
End Module
