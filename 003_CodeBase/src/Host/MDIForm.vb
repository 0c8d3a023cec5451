''' <summary>
''' Stand-in for the pipe-network program's main (MDI) window, which is the host program and not
''' part of this code base: it keeps what the dialogs read from and set on it (analysis type, cost
''' mode, which window is active, which sections of the model are complete, the file dialogs), and
''' its menu commands do nothing.
''' </summary>
Friend Class MDIForm

    Public AnalysisType As Integer = analysisTypeEnum.analysisTypeSteady
    Public costcalcMode As Integer
    Public PrimaryWindowActive As Integer
    Public Icon As Icon
    Public HighlightShown As Boolean
    Public ActiveForm As Object
    Private mvarSectionAvailable As New Dictionary(Of Integer, Boolean)
    Private mvarCMDialogOpen As OpenFileDialog
    Private mvarCMDialogSave As SaveFileDialog
    ''' <summary>A file name that answers the next file dialog in the user's place (a test's own call sets it); Nothing shows the dialog.</summary>
    Public FileDialogAnswer As String

    ''' <summary>The window's file dialogs, made when first asked for (they need a display).</summary>
    Public ReadOnly Property CMDialogOpen() As OpenFileDialog
        Get
            If mvarCMDialogOpen Is Nothing Then mvarCMDialogOpen = New OpenFileDialog
            Return mvarCMDialogOpen
        End Get
    End Property

    Public ReadOnly Property CMDialogSave() As SaveFileDialog
        Get
            If mvarCMDialogSave Is Nothing Then mvarCMDialogSave = New SaveFileDialog
            Return mvarCMDialogSave
        End Get
    End Property

    ''' <summary>Whether section (or window) Index of the model is complete.</summary>
    Default Public Property SectionMenuAvailable(ByVal Index As Integer) As Boolean
        Get
            Dim Value As Boolean
            mvarSectionAvailable.TryGetValue(Index, Value)
            Return Value
        End Get
        Set(value As Boolean)
            mvarSectionAvailable(Index) = value
        End Set
    End Property

    ''' <summary>The workspace draws pipes in Mode (PipeDrawModeEnum) from now on: the workspace preference.</summary>
    Public Sub ChangePipeDrawMode(ByVal Mode As Integer)
        WorkspacePref.PipeDrawMode = Mode
    End Sub

    Public Sub MNU_OptionsHighlight(ByVal Show As Boolean)
        HighlightShown = Show
    End Sub

    Public Sub SetActiveForm(ByVal Window As Object)
        ActiveForm = Window
    End Sub

    Public Sub MNU_HelpOverview()
    End Sub

    Public Sub MNU_HelpQuickStartGuide(ByVal UnitSystem As Integer)
    End Sub

    Public Sub MNU_HelpWebLatestRelease()
    End Sub

    Public Sub MNU_HelpWebSubscriptions()
    End Sub

End Class
