' Draws a panel with a gradient background, optional edge borders and a caption that can be
' horizontal or rotated 90 or 270 degrees. OnPaintBackground fills the gradient and then draws the
' borders, and OnPaint draws the caption on top. When the pointer enters or hovers over the panel
' or any of its child controls, the MouseOver flag is set and the panel is invalidated, so the
' next background paint uses the hover colors. Any color property left as Color.Empty is replaced
' at paint time with a shade of Parent.BackColor. Setting Orientation also sets TextDirection,
' TextAlign, GradientAngle and the panel's size.
Imports System.ComponentModel

''' <summary>
''' Manages the RENVEVIAPanel
''' </summary>
''' <remarks></remarks>
Friend Class RENVEVIAPanel
    Inherits Panel
#Region "Custom Properties"
    'Enums
    Friend Enum FrameStyleEnum
        ''' <summary>
        ''' PictureFrame pulls the right and bottom light lines in by one pixel. DropShadow moves
        ''' the right and bottom dark lines one pixel inward. FixedSingle adds no offsets, so every
        ''' dark line sits on the outer edge with its light line one pixel inside.
        ''' </summary>
        PictureFrame
        DropShadow
        FixedSingle
    End Enum
    '************************************
    <Category("_RENVEVIA"), DefaultValue(FrameStyleEnum.DropShadow)> Friend Property FrameStyle() As FrameStyleEnum
        Get
            Return mFrameStyle
        End Get
        Set(ByVal Value As FrameStyleEnum)
            mFrameStyle = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(ContentAlignment.MiddleLeft)> Friend Property TextAlign() As ContentAlignment
        Get
            Return mTextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            mTextAlign = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(ToolStripTextDirection.Horizontal)> Friend Property Orientation() As ToolStripTextDirection
        Get
            Return mOrientation
        End Get
        Set(ByVal Value As ToolStripTextDirection)
            ' Measures the caption as it is when Orientation is set, so later changes to Text or
            ' Font do not resize the panel. With a measured size of 40x15 and a Padding of 3 on
            ' every side, Horizontal gives Width = 3+3+40+40 = 86 and Height = 3+3+15 = 21.
            Dim OK As SizeF = CreateGraphics().MeasureString(Text, Font)
            Select Case Value
                ' Inherit is handled like Horizontal, and both store Horizontal in TextDirection.
                ' An angle of 90 makes the gradient run from top to bottom.
                Case ToolStripTextDirection.Horizontal, ToolStripTextDirection.Inherit
                    TextAlign = ContentAlignment.MiddleLeft
                    TextDirection = ToolStripTextDirection.Horizontal
                    GradientAngle = 90
                    Width = CInt(Padding.Left + Padding.Right + OK.Width + OK.Width)
                    Height = CInt(Padding.Top + Padding.Bottom + OK.Height)
                ' The vertical layouts swap the roles of the measured height and width, giving a
                ' narrow, tall panel. Angle 0 runs the gradient from left to right.
                Case ToolStripTextDirection.Vertical270
                    TextAlign = ContentAlignment.MiddleLeft
                    TextDirection = ToolStripTextDirection.Vertical270
                    GradientAngle = 0
                    Width = CInt(Padding.Left + Padding.Right + OK.Height)
                    Height = CInt(Padding.Top + Padding.Bottom + OK.Width + OK.Width)
                Case ToolStripTextDirection.Vertical90
                    TextAlign = ContentAlignment.MiddleLeft
                    TextDirection = ToolStripTextDirection.Vertical90
                    ' Vertical90 uses 180, which reverses the gradient so the dark color is on the
                    ' left.
                    GradientAngle = 180
                    Width = CInt(Padding.Left + Padding.Right + OK.Height)
                    Height = CInt(Padding.Top + Padding.Bottom + OK.Width + OK.Width)
            End Select
            mOrientation = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(True)> Friend Property BorderShowTop() As Boolean
        Get
            Return mBorderTop
        End Get
        Set(ByVal Value As Boolean)
            mBorderTop = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(False)> Friend Property BorderColorShowDarkOnly() As Boolean
        Get
            Return mBorderColorDarkOnly
        End Get
        Set(ByVal Value As Boolean)
            mBorderColorDarkOnly = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(True)> Friend Property BorderShowBottom() As Boolean
        Get
            Return mBorderBottom
        End Get
        Set(ByVal Value As Boolean)
            mBorderBottom = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(True)> Friend Property BorderShowLeft() As Boolean
        Get
            Return mBorderLeft
        End Get
        Set(ByVal Value As Boolean)
            mBorderLeft = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(True)> Friend Property BorderShowRight() As Boolean
        Get
            Return mBorderRight
        End Get
        Set(ByVal Value As Boolean)
            mBorderRight = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(ToolStripTextDirection.Horizontal)> Friend Property TextDirection() As ToolStripTextDirection
        Get
            Return mTextDirection
        End Get
        Set(ByVal Value As ToolStripTextDirection)
            mTextDirection = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(90)> Friend Property GradientAngle() As Single
        Get
            Return mGradientAngle
        End Get
        Set(ByVal Value As Single)
            ' Angles outside 0 to 360 inclusive do not wrap. They fall back to 90, so both 400 and
            ' -10 become 90.
            If (Value >= 0) And (Value <= 360) Then
                mGradientAngle = Value
            Else
                mGradientAngle = 90
            End If
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property GradientButtonNormalLight() As Color
        Get
            Return mGradientButtonNormalLight
        End Get
        Set(ByVal Value As Color)
            mGradientButtonNormalLight = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property GradientButtonNormalDark() As Color
        Get
            Return mGradientButtonNormalDark
        End Get
        Set(ByVal Value As Color)
            mGradientButtonNormalDark = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property BorderColorLight() As Color
        Get
            Return mBorderColorLight
        End Get
        Set(ByVal Value As Color)
            mBorderColorLight = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property BorderColorDark() As Color
        Get
            Return mBorderColorDark
        End Get
        Set(ByVal Value As Color)
            mBorderColorDark = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property GradientButtonHoverLight() As Color
        Get
            Return mGradientButtonHoverLight
        End Get
        Set(ByVal Value As Color)
            mGradientButtonHoverLight = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property GradientButtonHoverDark() As Color
        Get
            Return mGradientButtonHoverDark
        End Get
        Set(ByVal Value As Color)
            mGradientButtonHoverDark = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property Caption() As String
        Get
            Return Text
        End Get
        Set(ByVal Value As String)
            Text = Value
            ' Refresh repaints at once, so a new caption appears without waiting for another
            ' invalidation.
            Refresh()
        End Set
    End Property

#End Region
#Region "Member Variables"
    Private mFrameStyle As FrameStyleEnum = FrameStyleEnum.DropShadow
    Private mTextAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private mBorderTop As Boolean = True
    Private mBorderBottom As Boolean = True
    Private mBorderRight As Boolean = True
    Private mBorderLeft As Boolean = True
    Private mOrientation As ToolStripTextDirection = ToolStripTextDirection.Horizontal
    Private mBorderColorDarkOnly As Boolean = False
    Private mTextDirection As ToolStripTextDirection = ToolStripTextDirection.Horizontal
    Private mGradientAngle As Single = 90.0F
    Private mGradientButtonHoverLight As System.Drawing.Color = System.Drawing.SystemColors.Control
    Private mGradientButtonHoverDark As System.Drawing.Color = System.Drawing.SystemColors.Control
    Private mGradientButtonNormalLight As System.Drawing.Color = System.Drawing.SystemColors.Control
    Private mGradientButtonNormalDark As System.Drawing.Color = System.Drawing.SystemColors.Control
    ''' <summary>
    ''' This field has no initializer, so it starts as Color.Empty and PaintBorders derives the dark
    ''' border from the parent. The other color fields start as system colors, which are not empty,
    ''' so they only fall back to the parent when set to Color.Empty.
    ''' </summary>
    Private mBorderColorDark As Drawing.Color
    Private mBorderColorLight As System.Drawing.Color = System.Drawing.SystemColors.Window
    ''' <summary>
    ''' Set by the mouse handlers and read by OnPaintBackground to choose between the hover gradient
    ''' and the normal gradient.
    ''' </summary>
    Private MouseOver As Boolean = False
#End Region


    Public Sub New()
        ' Double buffering keeps the repeated Invalidate calls from hover and resize from
        ' flickering.
        DoubleBuffered = True
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' The gradient is painted before the borders so the border lines stay visible over it.
        PaintPanelBack(e, MouseOver)
        PaintBorders(e)
    End Sub
    Private Sub IVResize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' The gradient rectangle and the border coordinates both depend on the size, so any resize
        ' triggers a full repaint.
        Invalidate()
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            ' The drawing path is chosen from the stored mTextDirection. An exception while
            ' drawing text is swallowed, so the background and borders painted earlier stay on
            ' screen.
            If mTextDirection = ToolStripTextDirection.Horizontal Or mTextDirection = ToolStripTextDirection.Inherit Then
                PaintText(e)
            Else
                PaintTextUpOrDown(e)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)
        ' Hooking the children keeps the hover look while the pointer is over a child. Only enter
        ' and hover are hooked, so the flag is cleared only by the panel's own MouseLeave.
        AddHandler e.Control.MouseEnter, AddressOf ChildMouseEnter
        AddHandler e.Control.MouseHover, AddressOf ChildMouseHover
    End Sub
    Friend Sub ChildMouseEnter(ByVal o As Object, ByVal e As EventArgs)
        MouseOver = True
        Invalidate()
    End Sub
    Friend Sub ChildMouseHover(ByVal o As Object, ByVal e As EventArgs)
        MouseOver = True
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        MouseOver = True
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseHover(ByVal e As EventArgs)
        MyBase.OnMouseHover(e)
        MouseOver = True
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        MouseOver = False
        Invalidate()
    End Sub
    Friend Sub PaintTextUpOrDown(ByVal e As PaintEventArgs)
        Dim w, h, X, Y As Single
        Dim Pn As New Pen(Color.Empty, 0)
        Dim bgBr As New SolidBrush(Color.Empty)
        Dim txtBr As New SolidBrush(ForeColor)
        MyBase.OnPaint(e)
        ' Read size
        w = Size.Width : h = Size.Height

        'Set up my hints for the paint method we're about to do.
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' Both calls use an empty color, so these two shapes leave nothing visible. The gradient
        ' painted in OnPaintBackground remains as the background.
        e.Graphics.DrawRectangle(Pn, 0, 0, w, h)
        e.Graphics.FillRectangle(bgBr, 0, 0, w, h)

        'Compute size and allowance for the caption and border
        Dim OK As SizeF = e.Graphics.MeasureString(Text, Font)

        'Draw the caption rotated...
        If TextDirection = ToolStripTextDirection.Vertical270 Then
            ' In the 270 branch the text reads from bottom to top, so the origin starts at the
            ' bottom edge. The measured width runs vertically and the measured height
            ' horizontally.
            X = 0 : Y = h
            Select Case TextAlign
                ' The row of TextAlign (Bottom, Middle or Top) picks X. With w = 30 and a text
                ' height of 15, Middle gives X = 15 - 7.5 = 7.5, which centers the column.
                Case ContentAlignment.BottomCenter, ContentAlignment.BottomLeft, ContentAlignment.BottomRight
                    X = w - OK.Height - Padding.Right
                Case ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight
                    X = w / 2 - OK.Height / 2
                Case ContentAlignment.TopCenter, ContentAlignment.TopLeft, ContentAlignment.TopRight
                    X = Padding.Left
            End Select

            ' The column of TextAlign (Left, Center or Right) picks Y, the point where the
            ' upward-running text starts. With h = 100 and a text width of 40, Center gives Y =
            ' 100 - 30 = 70, so the text spans 70 up to 30. Right ends the text at Padding.Top,
            ' and Left starts it at Padding.Bottom above the bottom edge.
            Select Case TextAlign
                Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                    Y = Y - (Y - OK.Width) / 2
                Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                    Y = Y - (Y - OK.Width) + Padding.Top
                Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                    Y = Y - Padding.Bottom
            End Select
            ' Translating before rotating makes the rotation pivot at the computed origin, so
            ' drawing at 0,0 places the text there.
            e.Graphics.TranslateTransform(X, Y)
            e.Graphics.RotateTransform(270)
            e.Graphics.DrawString(Text, Font, txtBr, 0, 0)
        Else
            ' After a 90 degree rotation, the text reads from top to bottom and its glyphs extend
            ' to the left of X. X therefore marks the right edge of the text column: with w = 30
            ' and a text height of 15, Middle gives X = 22.5, and the text covers 7.5 to 22.5.
            X = 0 : Y = 0
            Select Case TextAlign
                Case ContentAlignment.BottomCenter, ContentAlignment.BottomLeft, ContentAlignment.BottomRight
                    X = OK.Height + Padding.Left
                Case ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight
                    X = w / 2 + OK.Height / 2
                Case ContentAlignment.TopCenter, ContentAlignment.TopLeft, ContentAlignment.TopRight
                    X = w - Padding.Right
            End Select

            ' Y is where the downward text begins. With h = 100 and a text width of 40, Center
            ' gives 30 and Right gives 60, ending at the bottom edge with no padding. Left starts
            ' at Padding.Top.
            Select Case TextAlign
                Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                    Y = (h - OK.Width) / 2
                Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                    Y = h - OK.Width
                Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                    Y = Padding.Top
            End Select
            e.Graphics.TranslateTransform(X, Y)
            e.Graphics.RotateTransform(90)
            ' GenericTypographic drops the extra spacing that the default format adds around the
            ' string. The 270 branch draws with the default format.
            e.Graphics.DrawString(Text, Font, txtBr, 0, 0, StringFormat.GenericTypographic)
        End If
    End Sub
    Friend Sub PaintPanelBack(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal IsHovering As Boolean)
        Dim b As Brush
        Dim rc As System.Drawing.Rectangle = ClientRectangle
        ' Clipping to the invalidated rectangle keeps this fill from drawing outside the area
        ' being repainted.
        e.Graphics.SetClip(e.ClipRectangle)
        Dim DarkCheck As Color = GradientButtonHoverDark
        Dim LightCheck As Color = GradientButtonHoverLight
        Dim DarkUnCheck As Color = GradientButtonNormalDark
        Dim LightUnCheck As Color = GradientButtonNormalLight

        ' Empty gradient colors fall back to Parent.BackColor and darker shades of it. These
        ' branches read Parent, so the panel must have a parent whenever one of these colors is
        ' empty.
        If GradientButtonHoverDark.IsEmpty Then DarkCheck = ControlPaint.Dark(Parent.BackColor, 0.25F)
        If GradientButtonHoverLight.IsEmpty Then LightCheck = Parent.BackColor
        If GradientButtonNormalDark.IsEmpty Then DarkUnCheck = ControlPaint.Dark(Parent.BackColor)
        If GradientButtonNormalLight.IsEmpty Then LightUnCheck = Parent.BackColor

        If IsHovering Then
            ' The brush covers the whole client rectangle at mGradientAngle, from the light color
            ' to the dark color. It is disposed right after the fill.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(rc, LightCheck, DarkCheck, mGradientAngle)
        Else
            b = New System.Drawing.Drawing2D.LinearGradientBrush(rc, LightUnCheck, DarkUnCheck, mGradientAngle)
        End If
        e.Graphics.FillRectangle(b, rc)
        b.Dispose()
    End Sub
    Friend Sub PaintText(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim w As System.Drawing.Rectangle = ClientRectangle
        e.Graphics.SetClip(e.ClipRectangle)
        Try
            ' The text rectangle is the client area inset by Padding. The StringFormat below
            ' aligns the caption inside that rectangle.
            Dim rc As New System.Drawing.Rectangle(w.X + Padding.Left, w.Y + Padding.Top, w.Width - Padding.Right - Padding.Right, w.Height - Padding.Bottom - Padding.Top)
            Dim sf As System.Drawing.StringFormat = New System.Drawing.StringFormat
            ' Each ContentAlignment is split into a horizontal Alignment and a vertical
            ' LineAlignment. For example, BottomRight becomes Far and Far, and MiddleLeft becomes
            ' Near and Center.
            Select Case Me.mTextAlign
                Case System.Drawing.ContentAlignment.BottomCenter
                    sf.Alignment = System.Drawing.StringAlignment.Center
                    sf.LineAlignment = System.Drawing.StringAlignment.Far
                Case System.Drawing.ContentAlignment.BottomLeft
                    sf.Alignment = System.Drawing.StringAlignment.Near
                    sf.LineAlignment = System.Drawing.StringAlignment.Far
                Case System.Drawing.ContentAlignment.BottomRight
                    sf.Alignment = System.Drawing.StringAlignment.Far
                    sf.LineAlignment = System.Drawing.StringAlignment.Far
                Case System.Drawing.ContentAlignment.MiddleCenter
                    sf.Alignment = System.Drawing.StringAlignment.Center
                    sf.LineAlignment = System.Drawing.StringAlignment.Center
                Case System.Drawing.ContentAlignment.MiddleLeft
                    sf.Alignment = System.Drawing.StringAlignment.Near
                    sf.LineAlignment = System.Drawing.StringAlignment.Center
                Case System.Drawing.ContentAlignment.MiddleRight
                    sf.Alignment = System.Drawing.StringAlignment.Far
                    sf.LineAlignment = System.Drawing.StringAlignment.Center
                Case System.Drawing.ContentAlignment.TopCenter
                    sf.Alignment = System.Drawing.StringAlignment.Center
                    sf.LineAlignment = System.Drawing.StringAlignment.Near
                Case System.Drawing.ContentAlignment.TopLeft
                    sf.Alignment = System.Drawing.StringAlignment.Near
                    sf.LineAlignment = System.Drawing.StringAlignment.Near
                Case System.Drawing.ContentAlignment.TopRight
                    sf.Alignment = System.Drawing.StringAlignment.Far
                    sf.LineAlignment = System.Drawing.StringAlignment.Near
            End Select
            ' An empty caption draws nothing.
            If Me.Text.Length > 0 Then
                e.Graphics.DrawString(Me.Text, Me.Font, New System.Drawing.SolidBrush(Me.ForeColor), rc, sf)
            End If
        Catch ex As Exception
            ' ignore the error, i'll redo the paint next work time.
        End Try
    End Sub
    Friend Sub PaintBorders(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Dim Light As System.Drawing.Color
            Dim Dark As System.Drawing.Color
            ' Empty border colors come from the parent's BackColor, darkened for the dark line and
            ' lightened for the light line. If reading the parent throws, the Catch below skips
            ' the borders for that paint.
            If Me.mBorderColorDark.IsEmpty Then
                Dark = ControlPaint.Dark(Parent.BackColor)
            Else
                Dark = Me.mBorderColorDark
            End If
            If mBorderColorLight.IsEmpty Then
                Light = ControlPaint.Light(Parent.BackColor)
            Else
                Light = mBorderColorLight
            End If
            Dim lPn As New Pen(Light)
            Dim dPn As New Pen(Dark)
            Dim cw As Integer
            Dim ch As Integer
            Dim lts As Integer
            Dim ltb As Integer
            Dim ltr As Integer
            Dim ltl As Integer
            Dim lts2 As Integer
            Dim ltb2 As Integer

            ' cw and ch are the last pixel column and row, one less than Width and Height.
            cw = Width - 1 : ch = Height - 1
            lts = 0 : ltb = 0 : ltr = 0 : ltl = 0
            lts2 = 0 : ltb2 = 0
            ' Left, top, bottom and right
            If Me.mFrameStyle = FrameStyleEnum.PictureFrame Then
                ' In PictureFrame, lts and ltb start the light lines one pixel in where the left
                ' and top borders are shown. ltr and ltl end them one pixel short where the right
                ' and bottom borders are shown.
                If mBorderLeft Then lts = 1
                If mBorderTop Then ltb = 1
                If mBorderRight Then ltr = -1
                If mBorderBottom Then ltl = -1
            ElseIf Me.mFrameStyle = FrameStyleEnum.DropShadow Then
                If mBorderLeft Then lts = 1
                If mBorderTop Then ltb = 1
                If mBorderRight Then lts2 = -1
                If mBorderBottom Then ltb2 = -1
            End If

            If mBorderLeft Then
                ' The dark line takes the outer column, and the light line is drawn one pixel
                ' inside it unless BorderColorShowDarkOnly is set.
                e.Graphics.DrawLine(dPn, 0, 0, 0, ch + ltb2)
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(lPn, 1, ltb, 1, ch + ltl)
            End If
            If mBorderTop Then
                e.Graphics.DrawLine(dPn, 0, 0, cw + lts2, 0)
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(lPn, lts, 1, cw + ltr, 1)
            End If
            If mBorderRight Then
                e.Graphics.DrawLine(dPn, cw + lts2, 0, cw + lts2, ch + ltb2)
                ' In PictureFrame on a 100x50 panel, this light line is drawn at x = 98, from y =
                ' 1 to 48, just inside the dark edge at 99.
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(lPn, cw - 1 - lts2, ltb, cw - 1 - lts2, ch + ltl - ltb2)
            End If
            If mBorderBottom Then
                e.Graphics.DrawLine(dPn, 0, ch + ltb2, cw + lts2, ch + ltb2)
                ' This mirrors the right edge. In DropShadow the bottom light line lands on the
                ' outer row and the dark line one row above it, while in PictureFrame the light
                ' line sits one row inside the dark one.
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(lPn, lts, ch - 1 - ltb2, cw + ltr - lts2, ch - 1 - ltb2)
            End If
        Catch ex As Exception
            ' ignore the error, i'll redo the paint next work time.
        End Try
    End Sub
End Class
