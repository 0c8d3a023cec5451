Friend Module Version

    Friend Sub ShowOrderForm()
        If DemoType > 0 Then
            Dim frmOrder As New OrderForm()
            frmOrder.ShowDialog()
        End If
    End Sub

    Friend Function GetAppVersionString(VersionType As Integer) As String
        Dim sVersionType0 As String
        Dim VerString As String
        Dim RegNameString As String
        Dim EvalString As String
        If DemoType = 0 Then
            sVersionType0 = "Version " & AppVer
        Else
            sVersionType0 = "Version " & AppVer & " Demo"
        End If
        RegNameString = ""
        EvalString = ""
        If VersionType = 0 Then
            If DemoType = 0 Then
                VerString = AFTAppName & " " & sVersionType0
            Else
                ' In demo builds AFTAppName ends with the five characters " Demo" added by
                ' SetVersionInfo, and they are cut off here so that " Demo" appears only once,
                ' after the version number.
                VerString = Left(AFTAppName, Len(AFTAppName) - 5) & " " & sVersionType0
            End If
            If Len(EvalString) > 0 Then VerString = VerString & " " & EvalString
            If Len(RegNameString) > 0 Then VerString = VerString & " " & RegNameString
            If Len(VersionDate) > 0 Then VerString = VerString & " " & VersionDate
        ElseIf VersionType = 1 Then
            VerString = sVersionType0
            If Len(EvalString) > 0 Then VerString = VerString & " " & EvalString
        ElseIf VersionType = 2 Then
            VerString = VersionDate
        ElseIf VersionType = 3 Then
            VerString = sVersionType0
            If Len(VersionDate) > 0 Then VerString = VerString & " " & VersionDate
        ElseIf VersionType = 4 Then
            ' Trim removes the leading space that is left when RegNameString is empty.
            VerString = RegNameString & " " & VersionDate
            VerString = Trim(VerString)
        ElseIf VersionType = 5 Then
            VerString = AppName
            If VerString Is Nothing Then VerString = ""
        ElseIf VersionType = 6 Then
            Dim i As Integer
            ' This cuts the name at "Demo", so "QFS Tornevia Viewer Demo" becomes "QFS Tornevia
            ' Viewer". A name without "Demo" is returned whole.
            i = InStr(AFTAppName, "Demo")
            If i > 0 Then
                VerString = Trim(Left(AFTAppName, i - 1))
            Else
                VerString = AFTAppName
                If VerString Is Nothing Then VerString = ""
            End If
        Else
            VerString = ""
        End If
        GetAppVersionString = VerString
    End Function

    Friend Function GetCopyrightInfo(Optional SplashScreen As Object = False) As String
        ' If no arguments are passed, the company name follows on the same line. If SplashScreen is true, display a carriage return before the company name.
        Dim copyrightString As String = ""
        ' VersionDate must start with "(" followed by a four-digit year. Substring skips the
        ' parenthesis, and a VersionDate shorter than five characters throws
        ' ArgumentOutOfRangeException.
        copyrightString = "Copyright © 2000-" & VersionDate.Substring(1, 4)
        ' CBool accepts Boolean or numeric values here. A string that does not convert to Boolean
        ' throws.
        If CBool(SplashScreen) Then
            copyrightString &= vbCrLf & "BrimeRia Corporation."
        Else
            copyrightString &= " BrimeRia Corporation."
        End If
        copyrightString &= vbCrLf & "Portions Copyright © Microsoft Corporation."
        copyrightString &= vbCrLf & "Portions Copyright © Madison Technical Software."
        copyrightString &= vbCrLf & "Tornevia is a trademark of Madison Technical Software."
        copyrightString &= vbCrLf & "All Rights Reserved."
        Return copyrightString
    End Function

    Friend Function GetWarningText() As String
        ' The title bar version of the warning.
        Dim warningString = ""
        warningString = "Warning:  This product is licensed to you pursuant to the terms of the" & _
            " BrimeRia license agreement included with the original software," & _
            " and is protected by copyright law and" & _
            " international treaties. Unauthorized reproduction or distribution" & _
            " may result in severe civil and criminal penalties, and will be" & _
            " prosecuted to the maximum extent possible under the law."
        Return warningString
    End Function

    Friend Sub SetVersionInfo()
        ' SetVersionInfo must run before GetAppVersionString, GetCopyrightInfo or
        ' GetRandomMultiplier, because they read DemoType and the name and version globals set
        ' here.
        DemoType = 0 ' Flag = not-Zero to create demo verson with different name
        Dim DemoString As String = ""
        If DemoType > 0 Then DemoString = " Demo"
        AppVersion = "120" & "301204"
        VersionDate = "(2024.08.20)"
        TorneviaVersionRequired = "1.4"
        AppName = "Tornevia"
        AppVer = "3"
        Dim MainApp As String = "Tornevia Viewer"
        AppNameVer = MainApp & " " & AppVer
        ' AFTAppName ends in " Demo" only when DemoType > 0. GetAppVersionString types 0 and 6
        ' rely on that suffix.
        AFTAppName = "QFS " & MainApp & DemoString
        AFTAppNameVer = "QFS " & AppNameVer & DemoString
        StandaloneName = AFTAppName
        StandaloneNameVer = AFTAppNameVer
        AppDir = My.Application.Info.DirectoryPath
        ' This passes the folder that holds the executable as the DLL search directory.
        SetDllDirectory(AppDir)
    End Sub

    Public Function ConfirmDemoForm() As Integer
        ' This function is no longer needed. It was used to look up demo code passwords.
    End Function

    Friend Sub ShowSupportForm()
        Dim frmSupport As New SupportForm()
        frmSupport.ShowDialog()
    End Sub

    Public Function CheckDemoOK() As Integer
        ' True converted to Integer gives -1, so callers receive -1 and not 1.
        CheckDemoOK = True
    End Function

    Friend Sub GetKeyStr(Index As Integer, ByRef QueryString As String, ByRef ResponseString As String)
        ' These strings were sent via text during a demo on 7/28/2011.
        ' QS = Query String
        ' RS = Response String
        Dim qs, rs As String
        ' Any Index outside 1 to 9 falls back to the same strings as Case 1.
        Select Case Index
            Case 1
                ' Test strings
                qs = "F37DDC78CB64C89593"
                rs = "8088D674D061CD6CE9"
            Case 2
                ' Production strings
                qs = "EE7ADB4CE67EDA61DE"
                rs = "C6B08EBC94A18CA9A5"
            Case 3
                ' Tornevia Pro strings
                qs = "151D26341233193632"
                rs = "9686A586D060CD68E6"
            Case 4
                ' SE Viewer on-line strings
                qs = "5DC463CA69CF7DC243"
                rs = "61D27FD875CD69CCB7"
            Case 5
                ' SE CHEMWARE (SE 2000) strings
                qs = "F078D07CA6BA85D755"
                rs = "C1BC98B093AE9DB9A6"
            Case 6
                ' Tornevia DLL strings
                qs = "DE6EF655E141162521"
                rs = "FC7BA8B087AC8EB9A4"
            Case 7
                ' Chemical Calculator
                qs = "A9A9B488DE73C764D2"
                rs = "5DDA76D46CC06ACC59"
            Case 8
                ' Tornevia Plugin models
                qs = "50CE7CC39E87A3B7A2"
                rs = "53C292B995BF6DDF5F"
            Case 9
                qs = "A891BB6EC292AC8C8F"
                rs = "E96BC695BF9CBD69D2"
            Case Else
                qs = "F37DDC78CB64C89593"
                rs = "8088D674D061CD6CE9"
        End Select
        ' Both strings are decoded with the same key, GetKey(2).
        QueryString = Crypt("D", GetKey(2), qs)
        ResponseString = Crypt("D", GetKey(2), rs)
    End Sub

    Public Function GetRand(Max As Integer) As Integer
        Dim Minimum As Integer = 1
        ' Rnd returns a value in [0, 1), so the result ranges from 1 to Max inclusive. For
        ' example, Max = 32767 gives 1 to 32767. Rnd is not reseeded here.
        Dim Maximum As Integer = Max
        ' Generate random value between Min and Max.
        GetRand = CInt(Int((Maximum - Minimum + 1) * Rnd() + Minimum))
    End Function

    Public Function GetTestNum() As String
        Dim sStr, tStr, qStr As String
        ' Str puts a leading space before positive numbers, and Trim removes it.
        sStr = Trim(Str(GetRand(32767)))
        tStr = Crypt("E", GetKey(1), sStr)
        ' The first encrypted result becomes the key for encrypting the same number a second time.
        qStr = Crypt("E", tStr, sStr)
        GetTestNum = qStr
    End Function

    Friend Function GetRandomMultiplier(MinValue As Double, MaxValue As Double) As Double
        ' This function is used to randomize some of the properties returned in demo versions of Tornevia.
        If DemoType = 0 Then
            GetRandomMultiplier = 1
        Else
            Dim v As Double
            Dim ok As Boolean = False
            ' v falls in [0, MaxValue). MinValue must be below MaxValue, and the range must reach
            ' outside 0.9–1.1. Otherwise no value passes and the loop never ends.
            Do
                Randomize()
                v = MaxValue * Rnd()
                ' Looking for numbers that are not too close to 1.0
                ok = v >= MinValue And (v < 0.9 Or v > 1.1)
            Loop Until ok
            GetRandomMultiplier = v
        End If
    End Function

    '_________________________________________________________________________________
    Friend Function IsJctTypeValidForApp(ByRef JctType As Integer) As Boolean
        'This function determines if the specified junction type is valid
        'for the version of the program being run.
        Dim OKVal As Boolean
        '_________________________________________________________________________________

        Select Case JctType
            ' Accepted junction types are 1 through 20, 21, 27 and 28. Types 22 to 26 and anything above
            ' 28 fall to Case Else and are rejected.
            Case 1 To 20
                OKVal = True

            Case 21
                OKVal = True

            Case 27
                OKVal = True

            Case 28
                OKVal = True

            Case Else
                OKVal = False
        End Select

        'See if the junction type is allowed based on maximum complexity for the version
        If ComplexityLevel >= 100 Then
            ' This check must run after the first Select so that it can override an earlier True. At
            ' complexity 100 or more, types 13, 14, 18, 19 and 28 are refused even though the list above
            ' allows them.
            Select Case JctType
                Case 13, 14, 18, 19, 28
                    OKVal = False
            End Select
        End If

        Return OKVal

    End Function
End Module
