Imports System.ComponentModel

''' <summary>
''' A button with a drop-down arrow at its right. A click on the arrow opens SplitMenuStrip (or
''' SplitMenu) under the button; a click anywhere else is an ordinary Click.
''' </summary>
Friend Class RENVEVIAButtonSplit
    Inherits Button

#Region "Member Variables"
    ' The width of the arrow part at the right of the button.
    Private Const SplitWidth As Integer = 18
    Private mSplitMenuStrip As ContextMenuStrip
    Private mSplitMenu As ContextMenu
#End Region

#Region "Custom Properties"
    <Category("_RENVEVIA")> Friend Property SplitMenuStrip() As ContextMenuStrip
        Get
            Return mSplitMenuStrip
        End Get
        Set(ByVal Value As ContextMenuStrip)
            mSplitMenuStrip = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property SplitMenu() As ContextMenu
        Get
            Return mSplitMenu
        End Get
        Set(ByVal Value As ContextMenu)
            mSplitMenu = Value
            Invalidate()
        End Set
    End Property
#End Region

    ''' <summary>True when X lies on the arrow part of a button that has a menu to open.</summary>
    Friend Function IsOnSplit(ByVal X As Integer) As Boolean
        Return (mSplitMenuStrip IsNot Nothing Or mSplitMenu IsNot Nothing) And X >= Width - SplitWidth
    End Function

    ''' <summary>Opens the split menu just under the button.</summary>
    Friend Sub ShowSplitMenu()
        If mSplitMenuStrip IsNot Nothing Then
            mSplitMenuStrip.Show(Me, 0, Height)
        ElseIf mSplitMenu IsNot Nothing Then
            mSplitMenu.Show(Me, New Point(0, Height))
        End If
    End Sub

    Private mSplitClicked As Boolean
    Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
        mSplitClicked = mevent.Button = MouseButtons.Left AndAlso IsOnSplit(mevent.X)
        If mSplitClicked Then
            ShowSplitMenu()
        Else
            MyBase.OnMouseDown(mevent)
        End If
    End Sub
    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        ' The click that opened the split menu is not a click on the button.
        If mSplitClicked Then
            mSplitClicked = False
        Else
            MyBase.OnClick(e)
        End If
    End Sub
    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)
        If mSplitMenuStrip Is Nothing And mSplitMenu Is Nothing Then Exit Sub
        ' A separator line and a small down arrow in the split part.
        Dim X As Integer = Width - SplitWidth
        pevent.Graphics.DrawLine(SystemPens.ControlDark, X, 4, X, Height - 5)
        Dim Mid As Integer = X + SplitWidth \ 2
        Dim Top As Integer = Height \ 2 - 2
        pevent.Graphics.FillPolygon(If(Enabled, SystemBrushes.ControlText, SystemBrushes.GrayText), New Point() {New Point(Mid - 4, Top), New Point(Mid + 4, Top), New Point(Mid, Top + 4)})
    End Sub
End Class
