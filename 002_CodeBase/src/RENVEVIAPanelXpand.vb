Imports System.ComponentModel

''' <summary>
''' A panel that folds up to its caption strip and opens again to its full height. A click on the
''' caption strip folds or opens it.
''' </summary>
Friend Class RENVEVIAPanelXpand
    Inherits Panel

#Region "Member Variables"
    Private mExpanded As Boolean = True
    Private mExpandedHeight As Integer
#End Region

#Region "Custom Properties"
    <Category("_RENVEVIA"), DefaultValue(True)> Friend Property Expanded() As Boolean
        Get
            Return mExpanded
        End Get
        Set(ByVal Value As Boolean)
            If Value = mExpanded Then Exit Property
            If Value Then
                mExpanded = True
                Height = mExpandedHeight
            Else
                mExpandedHeight = Height
                mExpanded = False
                Height = CaptionHeight()
            End If
            Invalidate()
        End Set
    End Property
#End Region

    Public Sub New()
        DoubleBuffered = True
    End Sub

    Private Function CaptionHeight() As Integer
        Return Font.Height + 6
    End Function

    ''' <summary>
    ''' Opens every RENVEVIAPanelXpand among the container's controls, and with Recursive also
    ''' those inside its other controls.
    ''' </summary>
    Friend Shared Sub ExpandAllPanels(ByVal Container As Control, ByVal Recursive As Boolean)
        If Container Is Nothing Then Exit Sub
        For Each Inner As Control In Container.Controls
            If TypeOf Inner Is RENVEVIAPanelXpand Then CType(Inner, RENVEVIAPanelXpand).Expanded = True
            If Recursive Then ExpandAllPanels(Inner, True)
        Next
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim Caption As New Rectangle(0, 0, Width, CaptionHeight())
        e.Graphics.FillRectangle(SystemBrushes.ControlDark, Caption)
        TextRenderer.DrawText(e.Graphics, If(mExpanded, "- ", "+ ") & Text, Font, Caption, SystemColors.ControlLightLight, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        If e.Y < CaptionHeight() Then Expanded = Not mExpanded
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub
End Class
