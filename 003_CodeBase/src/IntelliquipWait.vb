''' <summary>
''' Shows a small topmost window near the top-right of the screen that re-reads the files of an "IQ
''' Transfer\2" folder twice a second and lists their names. The folder sits two levels above the
''' user's application-data directory. Each listing is kept in FileInfos, so a caller can read the
''' files last seen after OK or Cancel closes the form with the matching DialogResult.
''' </summary>
Friend Class IntelliquipWait
    Inherits System.Windows.Forms.Form
    Private _FileInfos As System.IO.FileInfo()
    ''' <summary>
    ''' Set while a tick reads the folder, so a tick that starts during that read returns at once.
    ''' </summary>
    Private CheckingFiles As Boolean = False

    Private Sub IntelliquipWait_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = AFTAppNameVer & " (Waiting for Files...)"
        Me.TopMost = True
        Me.Top = 30
        Me.Left = My.Computer.Screen.Bounds.Width - Width - 30

        tmrIQXFer.Enabled = True
        tmrIQXFer.Interval = 500
        tmrIQXFer.Start()
    End Sub

    Friend Property FileInfos() As System.IO.FileInfo()
        Get
            Return _FileInfos
        End Get
        Set(ByVal value As System.IO.FileInfo())
            _FileInfos = value
        End Set
    End Property

    Private Sub tmrIQXFer_Tick_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrIQXFer.Tick
        If CheckingFiles Then
            Return
        End If
        Dim strDir As String = ""
        Dim di As System.IO.DirectoryInfo
        di = New System.IO.DirectoryInfo(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
        Try
            ' If the path lacks two ancestors, Parent is Nothing, and the caught exception ends
            ' the tick with nothing listed.
            di = di.Parent.Parent
            strDir = di.FullName & "\IQ Transfer\2"
            di = New System.IO.DirectoryInfo(strDir)

        Catch ex As Exception
            Return
        End Try

        Try
            CheckingFiles = True
            ListBox1.DisplayMember = "Name"
            ' If reading fails, such as when the folder is missing, the error is ignored, and both
            ' FileInfos and the list keep the previous listing.
            FileInfos = di.GetFiles
            ListBox1.DataSource = FileInfos
        Catch ex As Exception
        End Try

        CheckingFiles = False
        My.Application.DoEvents()
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
