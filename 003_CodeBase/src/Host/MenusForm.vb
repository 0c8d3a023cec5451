''' <summary>
''' Stand-in for the pipe-network program's menu and toolbar window (host program): the toolbar
''' buttons the dialogs show, hide or read.
''' </summary>
Friend Class MenusForm

    Friend Class ToolButton
        Public Visible As Boolean = True
        Public Pressed As Boolean
    End Class

    Public tb_Help_ChangeDemoOption As New ToolButton
    Public tb_Help_HowtoOrder As New ToolButton
    Public tb_View_ShowObjectStatus As New ToolButton

End Class
