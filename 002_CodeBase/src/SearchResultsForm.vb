''' <summary>
''' Lists the fluids a search found; OK (or a double-click) closes it with the chosen entry, whose
''' value is the fluid's index.
''' </summary>
Friend Class SearchResultsForm

    Friend Sub New()
        InitializeComponent()
        LST_Results.BindStart()
    End Sub

    Private Sub SearchResultsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
        LST_Results.BindEnd()
        If LST_Results.Items.Count > 0 Then LST_Results.SelectedIndex = 0
    End Sub

    Private Sub LST_Results_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LST_Results.DoubleClick
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Friend Sub RENVEVIAListAdd(ByVal Name As String, ByVal Value As Integer)
        LST_Results.AFTListAdd(Name, Value)
    End Sub

    Friend ReadOnly Property SelectedValue As Integer
        Get
            Return LST_Results.AFTListSelectedValue
        End Get
    End Property

End Class
