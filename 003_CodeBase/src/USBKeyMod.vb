Option Explicit On
Option Infer Off
Imports System.Windows.Forms
Imports AKSHASP
Imports CodeBase.CommonStrings
Partial Module USBKeyMod
    Dim USBKeyID As Integer
    Dim USBKeyIDGST As Integer
    Dim USBKeyIDXTS As Integer
    Dim USBKeyIDSSL As Integer
    Dim USBKeyIDPFA As Integer
    Dim USBKeyIDAPS As Integer
    Dim USBKeyIDANS As Integer
    Dim USBKeyIDCPData As Integer
    Dim haspApp As HaspApplication
    Dim haspKeyProduct As Hasp 'Access key used to read and sign currencies
    Dim haspKeyGSC As Hasp     'Access key used to read and sign currencies
    Dim haspKeyXTS As Hasp     'Access key used to read and sign currencies
    Dim haspKeySSL As Hasp     'Access key used to read and sign currencies
    Dim haspKeyPFA As Hasp     'Access key used to read and sign pfa files for plant trends
    Dim haspKeyAPS As Hasp     'Access key used to encode static files
    Dim haspKeyANS As Hasp     'Access key used to encode static files
    Dim haspKeyTorneviaData As Hasp     'Access key used to read customer data, note this key is on the dongle server and can not be put on a user machine

    ' If key not configured, go configure it!
    ' Key is configured at the factory with the SAC configuration file.
    ' SAC configuration is a customer selected application number and indicates the customer number that the user belongs to
    '   and what products they may run
    Private Sub CheckForKeyInUse(ByRef FeatureNum As renveviaHASPProdNumEnum, ByRef AppVersionString As String, ByRef AppFeatureString As String, ByRef AppNumUsersString As String, ByRef ErrFlag As Integer)

        Dim ByteCount As Integer
        ' ErrFlag stays 0 only when every step succeeds. Codes 1 to 5 return at once with the
        ' outputs partly filled.
        ErrFlag = 0
        AppVersionString = ""
        Dim dumpstr2 As String      ' Feature String
        Dim hsp1appFeat As HaspFeature          ' Instance of app feature object
        Dim hsp1File As HaspFile                ' Instance of hasp file object
        Dim hasp1 As Hasp                       ' Instance of hasp object
        Dim MemOffset As Integer    ' Dongle file offset
        Dim c As Integer            ' Loop index
        Dim Result As HaspData          ' Reults from U S B key calls
        Dim stat As Boolean
        Dim LoginStatus As Integer

        ' Create and init the Hasp component
        hsp1appFeat = CType(haspApp.FromProgNumFeature(0), HaspFeature)

        ' Pick options
        stat = hsp1appFeat.SetOptions(8192, 0)

        ' Can we log in
        hasp1 = CType(haspApp.Hasp(hsp1appFeat), Hasp)
        ' A nonzero login status covers both a missing key and a refused login. Both are reported
        ' as 1.
        LoginStatus = hasp1.Login(vendorCode)
        If LoginStatus <> 0 Then
            ' No USB key, go configure it
            ErrFlag = 1
            hasp1 = Nothing
            hsp1File = Nothing
            Result = Nothing
            hsp1appFeat = Nothing
            Exit Sub
        End If
        ' Read the file status, can we access it
        hsp1File = CType((CType(hasp1, IHasp3)).GetFile(HASPAppFileOpsIDs.PlantProtectionFileID), HaspFile)
        If hsp1File.IsLoggedIn() = False Then
            ' Can't access file there must be a problem
            ErrFlag = 2
            hasp1 = Nothing
            hsp1File = Nothing
            Result = Nothing
            hsp1appFeat = Nothing
            Exit Sub
        End If
        ' Get the file size
        Result = CType(hsp1File.FileSize, HaspData)
        If Result.Status <> 0 Then
            ' Can't access file there must be a problem
            ErrFlag = 3
            hasp1 = Nothing
            hsp1File = Nothing
            Result = Nothing
            hsp1appFeat = Nothing
            Exit Sub
        End If

        ' get memory offset based on sac option (CAT1, CAT2, etc..)
        MemOffset = GetMemoryOffsetFromApp(FeatureNum)
        AppVersionString = ""
        dumpstr2 = ""

        For c = 1 To 5
            ' Byte c of the record is at slot MemOffset + c - 1, scaled by the byte size the file
            ' reports. For example, MemOffset 10 and c = 3 read slot 12.
            hsp1File.FilePos = ((MemOffset + c - 1) * hsp1File.TypeSize(17))
            Result = CType(hsp1File.ReadByte(), HaspData)
            If Result.Status <> 0 Then    ' Check if there was an error
                ErrFlag = 4
                hasp1 = Nothing
                hsp1File = Nothing
                Result = Nothing
                hsp1appFeat = Nothing
                Exit Sub
            End If
            Select Case c
                Case Is <= 3  ' get Version number in the form n.n.nn Major.Minor.Revision
                    dumpstr2 = dumpstr2 & Convert.ToChar(Result.Long)
                    ' A leading "0" in the first byte is dropped, and the first two bytes form the
                    ' part before the dot. Bytes "0","3","7" give "3.7", and "1","2","4" give
                    ' "12.4".
                    If c = 1 And Result.Integer = AscB("0") Then
                    Else
                        AppVersionString = AppVersionString & Convert.ToChar(Result.Long)
                    End If
                    If c = 2 Then AppVersionString = AppVersionString & "."
                    ' A zero third byte clears the whole version string. Bytes 4 and 5 never add
                    ' to it.
                    If c = 3 And Result.Long = 0 Then AppVersionString = ""
                Case Is = 4, 5
                    ' Byte 4 supplies the tens and byte 5 the units. A zero in byte 5 resets the
                    ' count to zero whatever byte 4 held.
                    If c = 4 Then
                        If Result.Long = 0 Then
                            ByteCount = 0
                        Else
                            ByteCount = Int(GlobalMod.ToSTR(Result.Long)) * 10
                        End If
                    Else

                        If Result.Long = 0 Then
                            ByteCount = 0
                        Else
                            ByteCount = ByteCount + Int(GlobalMod.ToSTR(Result.Long))
                        End If
                    End If

            End Select

        Next c
        ' AppNumUsersString is only assigned from here on. Any exit before this point leaves the
        ' caller's value unchanged.
        AppNumUsersString = "unknown"
        ' get the number of "users" option which may be the level of product 1 = basic, 2 = level2

        MemOffset = ((FeatureNum - 1) * 4)
        hsp1File = CType((CType(hasp1, IHasp3)).GetFile(HASPAppFileOpsIDs.CurrencyScaleFileID), HaspFile)
        If hsp1File.IsLoggedIn() = False Then
            ' Can't access file there must be a problem
            ErrFlag = 5
            hasp1 = Nothing
            hsp1File = Nothing
            Result = Nothing
            hsp1appFeat = Nothing
            Exit Sub
        End If
        ' Each feature's level is four slots apart, at slot (FeatureNum - 1) * 4, so feature 3
        ' reads slot 8.
        hsp1File.FilePos = (MemOffset * (hsp1File.TypeSize(17)))
        Result = CType(hsp1File.ReadByte(), HaspData)
        If Result.Status <> 0 Then    ' Check if there was an error
            ErrFlag = 6
        Else
            ' Values outside 1 to 254 are reported as "0". A failed read sets ErrFlag 6 and leaves
            ' "unknown".
            If (Result.Long > 254) Or (Result.Long < 1) Then
                AppNumUsersString = ToSTR(0)
            Else
                AppNumUsersString = ToSTR(Result.Long)
            End If
        End If
        ' Every exit path drops these references in the same way.
        hasp1 = Nothing
        hsp1File = Nothing
        Result = Nothing
        hsp1appFeat = Nothing

    End Sub

End Module
