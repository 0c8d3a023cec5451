Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' A flat track bar: a rounded bar, the elapsed part of it up to the thumb in another colour, and a
''' rounded thumb. The thumb follows the mouse, the arrow keys (SmallChange), Page Up/Down
''' (LargeChange) and the wheel. ColorScheme sets all the colours at once.
''' </summary>
Friend Class RENVEVIATrackBar
    Inherits Control

    Friend Enum ColorSchemes
        RENVEVIAGreen
    End Enum

    Friend Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

#Region "Member Variables"
    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 100
    Private mValue As Integer = 0
    Private mSmallChange As UInteger = 1
    Private mLargeChange As UInteger = 5
    Private mThumbSize As Byte = 8
    Private mThumbRoundRectSize As New Size(4, 4)
    Private mBorderRoundRectSize As New Size(4, 4)
    Private mColorScheme As ColorSchemes = ColorSchemes.RENVEVIAGreen
    Private mColorBarInner As Color = SystemColors.Control
    Private mColorBarOuter As Color = SystemColors.Control
    Private mColorBarPen As Color = SystemColors.ControlDark
    Private mColorElapsedInner As Color = Color.LawnGreen
    Private mColorElapsedOuter As Color = Color.LimeGreen
    Private mColorThumbInner As Color = SystemColors.Control
    Private mColorThumbOuter As Color = SystemColors.Control
    Private mColorThumbPen As Color = SystemColors.ControlDark
    Private mDragging As Boolean
#End Region

#Region "Custom Properties"
    <Category("_RENVEVIA"), DefaultValue(0)> Friend Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal Value As Integer)
            mMinimum = Value
            If mMaximum < mMinimum Then mMaximum = mMinimum
            Me.Value = mValue
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(100)> Friend Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal Value As Integer)
            mMaximum = Value
            If mMinimum > mMaximum Then mMinimum = mMaximum
            Me.Value = mValue
            Invalidate()
        End Set
    End Property
    '************************************
    ''' <summary>Kept between Minimum and Maximum; a change raises ValueChanged.</summary>
    <Category("_RENVEVIA"), DefaultValue(0)> Friend Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal NewValue As Integer)
            NewValue = Math.Max(mMinimum, Math.Min(mMaximum, NewValue))
            If NewValue <> mValue Then
                mValue = NewValue
                Invalidate()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property SmallChange() As UInteger
        Get
            Return mSmallChange
        End Get
        Set(ByVal Value As UInteger)
            mSmallChange = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property LargeChange() As UInteger
        Get
            Return mLargeChange
        End Get
        Set(ByVal Value As UInteger)
            mLargeChange = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ThumbSize() As Byte
        Get
            Return mThumbSize
        End Get
        Set(ByVal Value As Byte)
            mThumbSize = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ThumbRoundRectSize() As Size
        Get
            Return mThumbRoundRectSize
        End Get
        Set(ByVal Value As Size)
            mThumbRoundRectSize = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property BorderRoundRectSize() As Size
        Get
            Return mBorderRoundRectSize
        End Get
        Set(ByVal Value As Size)
            mBorderRoundRectSize = Value
            Invalidate()
        End Set
    End Property
    '************************************
    ''' <summary>Sets every bar, elapsed and thumb colour to those of the scheme.</summary>
    <Category("_RENVEVIA")> Friend Property ColorScheme() As ColorSchemes
        Get
            Return mColorScheme
        End Get
        Set(ByVal Value As ColorSchemes)
            mColorScheme = Value
            Select Case Value
                Case ColorSchemes.RENVEVIAGreen
                    mColorBarInner = SystemColors.Control
                    mColorBarOuter = SystemColors.Control
                    mColorBarPen = SystemColors.ControlDark
                    mColorElapsedInner = Color.LawnGreen
                    mColorElapsedOuter = Color.LimeGreen
                    mColorThumbInner = SystemColors.Control
                    mColorThumbOuter = SystemColors.Control
                    mColorThumbPen = SystemColors.ControlDark
            End Select
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorBarInner() As Color
        Get
            Return mColorBarInner
        End Get
        Set(ByVal Value As Color)
            mColorBarInner = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorBarOuter() As Color
        Get
            Return mColorBarOuter
        End Get
        Set(ByVal Value As Color)
            mColorBarOuter = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorBarPen() As Color
        Get
            Return mColorBarPen
        End Get
        Set(ByVal Value As Color)
            mColorBarPen = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorElapsedInner() As Color
        Get
            Return mColorElapsedInner
        End Get
        Set(ByVal Value As Color)
            mColorElapsedInner = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorElapsedOuter() As Color
        Get
            Return mColorElapsedOuter
        End Get
        Set(ByVal Value As Color)
            mColorElapsedOuter = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorThumbInner() As Color
        Get
            Return mColorThumbInner
        End Get
        Set(ByVal Value As Color)
            mColorThumbInner = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorThumbOuter() As Color
        Get
            Return mColorThumbOuter
        End Get
        Set(ByVal Value As Color)
            mColorThumbOuter = Value
            Invalidate()
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ColorThumbPen() As Color
        Get
            Return mColorThumbPen
        End Get
        Set(ByVal Value As Color)
            mColorThumbPen = Value
            Invalidate()
        End Set
    End Property
#End Region

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.Selectable, True)
        Size = New Size(100, 21)
    End Sub

    ''' <summary>
    ''' The value at horizontal position X: Minimum at the thumb's leftmost centre and Maximum at its
    ''' rightmost, rounded. On a 108-pixel bar with an 8-pixel thumb and range 0 to 100, X = 54 gives 50.
    ''' </summary>
    Friend Function ValueAt(ByVal X As Integer) As Integer
        Dim Track As Integer = Math.Max(1, Width - mThumbSize)
        Dim Fraction As Double = Math.Max(0, Math.Min(1, (X - mThumbSize / 2) / Track))
        Return CInt(Math.Round(mMinimum + Fraction * (mMaximum - mMinimum)))
    End Function

    Private Function ThumbLeft() As Integer
        If mMaximum = mMinimum Then Return 0
        Return CInt((Width - mThumbSize) * (mValue - mMinimum) / (mMaximum - mMinimum))
    End Function

    Private Shared Function RoundRect(ByVal R As Rectangle, ByVal Corner As Size) As GraphicsPath
        Dim Path As New GraphicsPath
        Dim W As Integer = Math.Max(1, Math.Min(Corner.Width, R.Width \ 2)) * 2
        Dim H As Integer = Math.Max(1, Math.Min(Corner.Height, R.Height \ 2)) * 2
        Path.AddArc(R.X, R.Y, W, H, 180, 90)
        Path.AddArc(R.Right - W, R.Y, W, H, 270, 90)
        Path.AddArc(R.Right - W, R.Bottom - H, W, H, 0, 90)
        Path.AddArc(R.X, R.Bottom - H, W, H, 90, 90)
        Path.CloseFigure()
        Return Path
    End Function

    Private Shared Sub FillRound(ByVal G As System.Drawing.Graphics, ByVal R As Rectangle, ByVal Corner As Size, ByVal Inner As Color, ByVal Outer As Color, ByVal Border As Color)
        If R.Width < 2 Or R.Height < 2 Then Exit Sub
        Using Path As GraphicsPath = RoundRect(R, Corner), Fill As New LinearGradientBrush(R, Outer, Inner, LinearGradientMode.Vertical), Edge As New Pen(Border)
            G.FillPath(Fill, Path)
            G.DrawPath(Edge, Path)
        End Using
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim BarHeight As Integer = Math.Max(4, Height \ 3)
        Dim Bar As New Rectangle(mThumbSize \ 2, (Height - BarHeight) \ 2, Width - mThumbSize - 1, BarHeight)
        Dim Thumb As New Rectangle(ThumbLeft(), 1, mThumbSize, Height - 3)
        Dim Elapsed As New Rectangle(Bar.X, Bar.Y, Thumb.X + mThumbSize \ 2 - Bar.X, Bar.Height)
        FillRound(e.Graphics, Bar, mBorderRoundRectSize, mColorBarInner, mColorBarOuter, mColorBarPen)
        If Enabled Then FillRound(e.Graphics, Elapsed, mBorderRoundRectSize, mColorElapsedInner, mColorElapsedOuter, mColorBarPen)
        FillRound(e.Graphics, Thumb, mThumbRoundRectSize, mColorThumbInner, mColorThumbOuter, mColorThumbPen)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then
            Focus()
            mDragging = True
            Value = ValueAt(e.X)
        End If
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If mDragging Then Value = ValueAt(e.X)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        mDragging = False
    End Sub
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        Value += Math.Sign(e.Delta) * CInt(mSmallChange)
    End Sub
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            Case Keys.Left, Keys.Down
                Value -= CInt(mSmallChange)
            Case Keys.Right, Keys.Up
                Value += CInt(mSmallChange)
            Case Keys.PageDown
                Value -= CInt(mLargeChange)
            Case Keys.PageUp
                Value += CInt(mLargeChange)
            Case Keys.Home
                Value = mMinimum
            Case Keys.End
                Value = mMaximum
        End Select
    End Sub
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        Invalidate()
    End Sub
End Class
