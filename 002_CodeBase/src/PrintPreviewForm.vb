''' <summary>
''' Hosts a print preview of a supplied document, paging with buttons, keys, the mouse wheel or a
''' typed one-based page number, and zooming from a fixed list. Every paging path sets the preview's
''' zero-based StartPage and keeps TXT_Page showing that page plus one. The shared Loading flag is
''' raised around these programmatic updates so the text box and zoom handlers ignore the changes
''' they cause. The document is held late-bound as Object, so it must expose PageCount and be
''' castable to PrintDocument.
''' </summary>
Friend Class PrintPreviewForm
    ''' <summary>
    ''' Starts True so events raised while the constructor fills the controls are ignored; cleared
    ''' at the end of the constructor.
    ''' </summary>
    Private Loading As Boolean = True
    Private PrintDocument As Object
    Private TextBoxNormalColor As Color
    Private TextBoxErrorColor As Color

    Friend Sub New (ByVal PrintDocument As Object)
    ' This call is required by the designer.
        InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
        SetFonts(Me)
        KeyPreview = True
        ' Captures the designer size as the minimum before the form is maximized.
        MinimumSize = Size
        WindowState = System.Windows.Forms.FormWindowState.Maximized
        TextBoxNormalColor = SystemColors.Window
        TextBoxErrorColor = Color.MistyRose

        Me.PrintDocument = PrintDocument
        PVW_PrintPreview.Document = (CType(PrintDocument, System.Drawing.Printing.PrintDocument))
        PVW_PrintPreview.StartPage = 0
        TXT_Page.Text = "1"
        BTN_PrevPage.Left += 5
        TXT_Page.Left += 5
        BTN_NextPage.Left = TXT_Page.Left + TXT_Page.Width + 7
        CMB_Zoom.BindStart()
        CMB_Zoom.AFTListAdd("Auto", -1)
        CMB_Zoom.AFTListAdd("500%", 500)
        CMB_Zoom.AFTListAdd("200%", 200)
        CMB_Zoom.AFTListAdd("100%", 100)
        CMB_Zoom.AFTListAdd("50%", 50)
        CMB_Zoom.AFTListAdd("25%", 25)
        CMB_Zoom.BindEnd()
        ' Selecting the -1 entry makes the list show Auto, matching the AutoZoom setting that
        ' follows.
        CMB_Zoom.AFTListSetSelectedItem(-1)
        PVW_PrintPreview.AutoZoom = True
        Loading = False

    End Sub

    Private Sub PrintDocument_OnEndPrint()

    End Sub

    ''' <summary>
    ''' KeyPreview lets these keys page the preview even when a child control has focus.
    ''' </summary>
    Private Sub PrintPreviewForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
        Case Keys.Home
            FirstPage()
        Case Keys.End
            LastPage()
        Case Keys.Up, Keys.Left, Keys.PageUp
            PreviousPage()
        Case Keys.Down, Keys.Right, Keys.PageDown
            NextPage()
        Case Else

        End Select
    End Sub

    ''' <summary>
    ''' A positive delta (wheel up) goes back a page; any other delta, zero included, goes forward.
    ''' </summary>
    Private Sub PrintPreviewForm_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then
            PreviousPage()
        Else
            NextPage()
        End If
    End Sub

    Private Sub BTN_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Close.Click
        Me.Close()
    End Sub

    Private Sub FirstPage()
        Loading = True
        TXT_Page.BackColor = TextBoxNormalColor
        TXT_Page.Text = "1"
        PVW_PrintPreview.StartPage = 0
        Loading = False
    End Sub

    Private Sub LastPage()
        Loading = True
        TXT_Page.BackColor = TextBoxNormalColor
        TXT_Page.Text = PrintDocument.PageCount.ToString
        ' StartPage is zero-based, so with 5 pages the box shows "5" and StartPage becomes 4.
        PVW_PrintPreview.StartPage = CInt(PrintDocument.PageCount - 1)
        Loading = False
    End Sub

    Private Sub PreviousPage()
        If PVW_PrintPreview.StartPage > 0 Then
            Loading = True
            ' The text is set before StartPage moves: from StartPage 2 the box shows "2" and
            ' StartPage becomes 1.
            TXT_Page.Text = (PVW_PrintPreview.StartPage - 1 + 1).ToString
            TXT_Page.BackColor = TextBoxNormalColor
            PVW_PrintPreview.StartPage -= 1
            Loading = False
        End If
    End Sub

    Private Sub NextPage()
        If PVW_PrintPreview.StartPage < PrintDocument.PageCount - 1 Then
            Loading = True
            ' From StartPage 2 the box shows "4" and StartPage becomes 3, the fourth page.
            TXT_Page.Text = (PVW_PrintPreview.StartPage + 1 + 1).ToString
            TXT_Page.BackColor = TextBoxNormalColor
            PVW_PrintPreview.StartPage += 1
            Loading = False
        End If
    End Sub

    Private Sub CMB_Zoom_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CMB_Zoom.KeyDown
        Select Case e.KeyCode
            ' Marks navigation keys handled so they page the preview through the form handler
            ' instead of changing the zoom selection.
            Case Keys.Home, Keys.End, Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown
                e.Handled = True
            Case Else
        End Select
    End Sub

    Private Sub CMB_Zoom_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Zoom.SelectionChangeCommitted
        If Loading = True Then
            Exit Sub
        End If
        ' -1 is the Auto entry; any other value is a percentage.
        If CMB_Zoom.AFTListSelectedValue = -1 Then
            PVW_PrintPreview.AutoZoom = True
        Else
            PVW_PrintPreview.AutoZoom = False
            ' A value of 200 gives a zoom factor of 2.0.
            PVW_PrintPreview.Zoom = CMB_Zoom.AFTListSelectedValue / 100
        End If
    End Sub

	Private Sub BTN_Print_Click(sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Print.Click
		Dim PrintDialog As PrintDialog = New PrintDialog()
		PrintDialog.Document = (CType(PrintDocument, System.Drawing.Printing.PrintDocument))
		If (PrintDialog.ShowDialog = DialogResult.OK) Then
			' The chosen printer settings are copied onto the document itself before printing.
			PrintDocument.PrinterSettings = PrintDialog.PrinterSettings
			' Mono's preview control leaves its preview controller on the document: print to the printer.
			PrintDocument.PrintController = New System.Drawing.Printing.StandardPrintController
			PrintDocument.Print
		End If
	End Sub

    Private Sub BTN_NextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_NextPage.Click
        NextPage()
    End Sub

    Private Sub BTN_PrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PrevPage.Click
        PreviousPage()
    End Sub

    Private Sub TXT_Page_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_Page.TextChanged
        Dim Value As Integer
        If Loading = True Then
            Exit Sub
        End If
        ' With 5 pages, "3" shows StartPage 2; "0", "6" or non-numeric text only tints the box and
        ' leaves the page unchanged.
        If Integer.TryParse(TXT_Page.Text, Value) AndAlso Value >= 1 AndAlso Value <= PrintDocument.PageCount Then
            PVW_PrintPreview.StartPage  = Value - 1
            TXT_Page.BackColor = TextBoxNormalColor
        Else
            TXT_Page.BackColor = TextBoxErrorColor
        End If
    End Sub
End Class
