Imports System.Windows.Forms
Imports System.Drawing

Friend Class AboutForm

    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Update screen font
        Common.SetFonts(Me)

        Me.Text = "About " & AFTAppName

        ' Customize info for specific versions
        If EXE_Mode AndAlso ProtectionMode <> protectmodeEnum.protectmodeELicense Then
            Me.BTN_eLicense.Visible = False
            Me.BTN_eLicense.Enabled = False
            ' Shifts OK and System Info down by 13 into the space left by the hidden button.
            Me.BTN_OK.Top += 13
            Me.BTN_SystemInfo.Top += 13
        End If

        Me.PIC_AppIcon.Image = My.Resources.TorneviaIcon_PNG

        ' AppVersion is indexed by character: the application number, two version digits, the
        ' minor digit and the build, so "120301204" shows as "3.0.1204", as on the splash screen.
        Me.LBL_AppTitle.Text = AFTAppName & " " & AppVersion(3) _
            & "." & AppVersion(4) & "." & AppVersion.Substring(5) _
            & " " & VersionDate

        Me.LBL_Copyright.Text = GetCopyrightInfo(False)

        Me.LBL_Warning.Text = GetWarningText()


        ' Hide free form
        Me.LBL_LicenseInfo.Visible = False

    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        Call Me.Close()
    End Sub

    Private Sub BTN_SystemInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SystemInfo.Click
        Call ShowSystemInfo()
    End Sub

    Private Sub ShowSystemInfo()
        ' Display system information as inquired by user
        Try
            ' If the tool cannot start, the user gets a message instead of an unhandled exception.
            Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start("MSINFO32.EXE")
            End Using
        Catch
            MsgBox("Failed to load system information.", vbInformation, AFTAppName)
        End Try
    End Sub

    Private Sub BTN_eLicense_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_eLicense.Click
        ShowLicenseManager()
    End Sub
End Class
