Imports System.ComponentModel

''' <summary>
''' A group box whose caption is a check box (AFTCheckBox, its text AFTText). The controls inside
''' are enabled only while the box is checked.
''' </summary>
Friend Class RENVEVIACheckedGroupBox
    Inherits GroupBox

    Friend WithEvents AFTCheckBox As New CheckBox

#Region "Custom Properties"
    <Category("_RENVEVIA")> Friend Property AFTText() As String
        Get
            Return AFTCheckBox.Text
        End Get
        Set(ByVal Value As String)
            AFTCheckBox.Text = Value
        End Set
    End Property
    '************************************
    ''' <summary>Checks or clears the box and enables or disables the controls inside to match.</summary>
    <Category("_RENVEVIA"), DefaultValue(False)> Friend Property AFTCheckAndInitialize() As Boolean
        Get
            Return AFTCheckBox.Checked
        End Get
        Set(ByVal Value As Boolean)
            AFTCheckBox.Checked = Value
            EnableInnerControls()
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
        AFTCheckBox.AutoSize = True
        AFTCheckBox.Location = New Point(8, 0)
        Controls.Add(AFTCheckBox)
    End Sub

    Private Sub EnableInnerControls()
        For Each Inner As Control In Controls
            If Inner IsNot AFTCheckBox Then Inner.Enabled = AFTCheckBox.Checked
        Next
    End Sub

    Private Sub AFTCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AFTCheckBox.CheckedChanged
        EnableInnerControls()
    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If e.Control IsNot AFTCheckBox Then e.Control.Enabled = AFTCheckBox.Checked
    End Sub
End Class
