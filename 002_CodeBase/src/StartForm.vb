''' <summary>
''' Startup splash that initialises global settings, checks that the program was launched by a host
''' application, and then opens the main view. Setup runs in a fixed order before the launch check,
''' so version, paths, units and INI settings are loaded first. If the launch check fails, the
''' program exits with a message. Otherwise the splash is shown while the main form is created, a
''' demo notice appears when applicable, and the splash closes itself.
''' </summary>
Friend Class StartForm
	''' <summary>
	''' Entry 0 is the executable path, so the launch check looks for three arguments after it.
	''' </summary>
	Private SysArgs() As String = Environment.GetCommandLineArgs()
	Private Sub StartForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim Msg As String = ""

		SetFonts(Me) 'set the fonts in the form
        EXE_Mode = True
        EMPTY_VALUE = "None"
        SetVersionInfo()
        SetRegionalSettings()

        SetupGlobalPaths()
        SetInitialFileNames()
        SetUpUnitArray()
        SetUpOutputParamObjects()
        Read_INI_INIControls()


        LoadingForm = New CancelForm
        If DemoType = DemoTypeEnum.None Then LoadingForm.ShowStartupMessage(True)

        ' The check needs a fixed token as the first argument and a responding process in the same
        ' session whose ID is the third argument. GetProcessById throws ArgumentException when no
        ' such process exists, which is treated as no protection.
        Try
            'if the computer is responding, and I am part of a document opened in
            'a foreoreground instance of ThermoSystem, then allow views to be opened
            If (SysArgs.Length = 4 _
                    AndAlso SysArgs(1) = "ScCpPvfM4@pp$" _
                    AndAlso Process.GetProcessById(CInt(SysArgs(3))).Responding _
                AndAlso Process.GetCurrentProcess.SessionId = Process.GetProcessById(CInt(SysArgs(3))).SessionId) _
            Or EXE_Mode = False Then
                ProtectionMode = protectmodeEnum.protectmodeELicense
            End If
        Catch ex As ArgumentException
            ProtectionMode = protectmodeEnum.protectmodeNoProtection
        Finally
            ' Finally runs whether or not the check threw, so every failed launch ends here.
            If ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                LoadingForm.Close()
                ShowMessage(AFTAppName & " can only be launched from Fathom, Arrow, Impulse, or xStream.", MsgBoxStyle.Exclamation, -1)
                System.Environment.Exit(0)
            End If
        End Try

        If DemoType = DemoTypeEnum.None Then LoadingForm.Close()

        Cursor.Current = Cursors.Default

        ' For example, an AppVersion of "ABC9012" gives "Release 9.0.12".
        LBL_Release.Text = "Release " & AppVersion(3) & "." & AppVersion(4) & "." & AppVersion.Substring(5) & " " & VersionDate
        If DemoType > 0 Then LBL_Release.Text = "Demo Version"
        LBL_License.Visible = False

        LBL_Copyright.Text = GetCopyrightInfo(True)
        LBL_Copyright.Text &= vbCrLf & "See Help/About for additional details."
        ' Reparenting to the picture box lets the labels draw over the splash image instead of the
        ' form.
        LBL_Release.Parent = PIC_SplashScreen
        LBL_License.Parent = PIC_SplashScreen
        LBL_Copyright.Parent = PIC_SplashScreen

        PIC_SplashScreen.Image = My.Resources.AFT_SplashScreen_Tornevia3

        Show()
        Refresh()
        BringToFront()

        MainForm = New CPViewMain
        If EXE_Mode Then Delay(5)
        MainForm.Show()
        BringToFront()
        Refresh()

        Cursor.Current = Cursors.Default

        'show warning message if using demo version
        If DemoType > DemoTypeEnum.None Then
            ' The splash is hidden first so it does not cover the modal demo notice.
            Hide()
            Beep()

            Msg = "This demo version of " & AFTAppName & " has the following limitation:"
            Msg &= vbCrLf & vbCrLf & "A random multiplier is applied to each output value before it is displayed. Graphs can be made of the data, however, they are designed to show the features of the graphing and not actual values."

            MsgBox(Msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, AFTAppName)
        End If

        Close()
    End Sub
End Class
