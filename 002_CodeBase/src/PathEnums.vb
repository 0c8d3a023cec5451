''' <summary>
''' Root folders for Common.BuildFilePath, by its rootPathType numbers. Data is the folder that holds
''' Token.dbg, the debug log that every licence check appends to (CopyControl recreates it there).
''' </summary>
Friend Enum PathDirs
    Data = 1
End Enum

''' <summary>
''' Indexes into PathObj, as IOFiles sets them up: 6 is the CrypKey licence folder (CrypKeyPath).
''' </summary>
Friend Enum PathObjEnum
    Licenses = 6
End Enum
