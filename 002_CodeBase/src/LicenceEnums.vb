Partial Module Common
    ''' <summary>
    ''' Root folders for BuildFilePath, by its rootPathType numbers. Log is the application folder,
    ''' which holds Token.dbg, the debug log that every licence check appends to (CopyControl
    ''' recreates it there).
    ''' </summary>
    Friend Enum FileType
        Log = 1
    End Enum
End Module

''' <summary>
''' Indexes into PathObj, as IOFiles sets them up: 6 is the CrypKey licence folder (CrypKeyPath).
''' </summary>
Friend Enum PathObjEnum
    Licenses = 6
End Enum

Partial Module USBKeyMod
    ''' <summary>
    ''' Files on the USB key: the main memory with each product's version bytes (65520, the file
    ''' the other key reads use) and the second file with each feature's level (65522, the other
    ''' file InvalidKey overwrites).
    ''' </summary>
    Friend Enum HASPAppFileOpsIDs
        PlantProtectionFileID = 65520
        CurrencyScaleFileID = 65522
    End Enum
End Module
