''' <summary>
''' The licence work of the eLManager window (001_CodeBase), done through elMod. The window finds
''' this class by its name at run time, so eLManager's assembly needs no reference back to this one.
''' </summary>
Friend Class eLicenseOperations
    Implements ILicenseOperations

    Public Function Status() As String Implements ILicenseOperations.Status
        Dim RegMsg As String = ""
        Dim Msg As String = ""
        Dim LicenseStatus As Shafer.LicenseStatus
        Dim Text As String = If(elLoadRegistrationInfo(RegMsg), "License Code: " & elLicenseCode, "Registration: " & RegMsg) & vbCrLf
        Dim Licensed As Boolean = elCheckLicenseStatus(LicenseStatus, Msg)
        Text &= "License Status: " & elGetLicenseStatus(LicenseStatus, "") & vbCrLf
        If Not Licensed Then Return Text & "Not licensed: " & Msg
        Return Text & "License type: " & If(elLicenseStandalone, "Standalone", "Network") & vbCrLf &
                      "Expires: " & elExpirationDate & vbCrLf & SetAFTFeatures()
    End Function

    ''' <summary>
    ''' The code must pass the test that elLoadRegistrationInfo applies to the registration file
    ''' before the server is asked. Only a licence the server grants is kept in that file.
    ''' </summary>
    Public Function Activate(LicenseCode As String, ByRef Message As String) As Boolean Implements ILicenseOperations.Activate
        If String.IsNullOrEmpty(LicenseCode) OrElse Not IsKey(LicenseCode) Then
            Message = "Not a license code: """ & LicenseCode & """"
            Return False
        End If
        Dim LicenseStatus As Shafer.LicenseStatus
        ' The library is initialised by the status check.
        elCheckLicenseStatus(LicenseStatus, Message)
        ShaferError = oShafer.NSLTestInternetConnection()
        If ShaferError <> 0 Then
            Message = "No internet connection available"
            Return False
        End If
        elRegistraionString = sXml.Replace("CCCCC", LicenseCode).Replace("SSSSS", elSessionName).Replace("VVVVV", elVirtualString)
        ShaferError = oShafer.GetLicense(LicenseCode, elRegistraionString)
        If ShaferError <> 0 Then
            Shafer.GetErrorMessage(ShaferError, Message)
            Return False
        End If
        My.Computer.FileSystem.WriteAllText(elGlobalRegFile, LicenseCode, False)
        Return elCheckLicenseStatus(LicenseStatus, Message)
    End Function

    Public Function CheckOut(ByRef Message As String) As Boolean Implements ILicenseOperations.CheckOut
        If elFeaturesCurrent.Count = 0 Then elGetFeatures()
        For Each Code As String In elFeaturesCurrent.Keys
            If Not CheckoutFeature(Code, Message) Then Return False
        Next
        Return True
    End Function

    Public Function CheckIn(ByRef Message As String) As Boolean Implements ILicenseOperations.CheckIn
        If elFeaturesCurrent.Count = 0 Then elGetFeatures()
        For Each Code As String In elFeaturesCurrent.Keys
            If Not CheckinFeature(Code, Message) Then Return False
        Next
        Return True
    End Function

    Public Function ReturnLicense(ByRef Message As String) As Boolean Implements ILicenseOperations.ReturnLicense
        ShaferError = oShafer.ReturnLicense(elLicenseCode)
        If ShaferError <> 0 Then
            Shafer.GetErrorMessage(ShaferError, Message)
            Return False
        End If
        Return True
    End Function

    Public Function ComputerId() As String Implements ILicenseOperations.ComputerId
        Dim Id As String = ""
        oShafer.NSAGetComputerID(Id)
        Return Id
    End Function

    Public Sub ShowLog(Text As String) Implements ILicenseOperations.ShowLog
        Dim LogForm As New eLLog
        LogForm.DisplayText = Text
        LogForm.ShowDialog()
    End Sub

    Public Sub [End]() Implements ILicenseOperations.End
        elEnd()
    End Sub
End Class
