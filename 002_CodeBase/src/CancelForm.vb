''' <summary>
''' A status window shown modelessly while long work runs. Each Show method records the task it
''' serves in FormUsage and then shows the form, and callers can change the status text through
''' SetLabel. Load clears PrimeLabel and NumFormLoad, sets FormUsage to the standard modeless mode
''' and applies SetFonts.
''' </summary>
Friend Class CancelForm

    Private Enum formusageEnum
        formusageStandardModeless
        formusageKbaseBuild
        formusageKbaseRead
        formusageKbaseValidate
        formusageStartupMessage
    End Enum
    Friend HelpTopic As Long
    Private FormUsage As formusageEnum
    Friend PrimeLabel As String
    Private NumFormLoad As Integer
    Friend Sub ShowStartupMessage(ByVal AtStartup As Boolean)

        FormUsage = formusageEnum.formusageStartupMessage
        LBL_Info.Text = "Looking for application license. This may take a minute or two. Please wait."
        ' The title starts with AFTAppNameVer and ends with either Startup or Protection Check,
        ' depending on AtStartup.
        If AtStartup Then
            Me.Text = AFTAppNameVer & " Startup"
        Else
            Me.Text = AFTAppNameVer & " Protection Check"
        End If
        Me.Show()
        ' DoEvents handles pending window messages so the form paints its text before the caller's
        ' following work takes over the thread.
        Application.DoEvents()

    End Sub
    Friend Sub SetLabel(ByVal newLabel As String)
        LBL_Info.Text = newLabel
    End Sub
    Friend Sub ShowInitiateReadKbase()

        FormUsage = formusageEnum.formusageKbaseRead
        Me.Show()

    End Sub
    Friend Sub ShowKbaseValidate()

        FormUsage = formusageEnum.formusageKbaseValidate
        Me.Show()

    End Sub
    Friend Sub ShowInitiateBuildKbase()

        FormUsage = formusageEnum.formusageKbaseBuild
        Me.Show()

    End Sub
    Private Sub CancelForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        PrimeLabel = ""
        NumFormLoad = 0
        FormUsage = formusageEnum.formusageStandardModeless
        SetFonts(Me)

    End Sub
End Class
