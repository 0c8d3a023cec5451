''' <summary>
''' Asks how a data file to import is laid out: the separator between its fields (Separator, a
''' sepTypeEnum value) and whether its first line is a header to skip (IgnoreFirstLine). It shows
''' the file's name, the columns the importer expects and the file's first lines.
''' </summary>
Friend Class DataFormatForm

    Private Const PreviewLines As Integer = 10

    ''' <summary>The separator chosen: 0 comma, 1 blank, 2 tab (sepTypeEnum).</summary>
    Friend ReadOnly Property Separator() As Integer
        Get
            If OPT_Separator_Tab.Checked Then Return 2
            If OPT_Separator_Blank.Checked Then Return 1
            Return 0
        End Get
    End Property

    Friend ReadOnly Property IgnoreFirstLine() As Boolean
        Get
            Return CHK_IgnoreFirstLine.Checked
        End Get
    End Property

    ''' <summary>Import of columns of values, e.g. "Shear Rate, Shear Stress".</summary>
    Friend Sub ShowPumpFormat(ByVal FileName As String, ByVal DataFormat As String)
        ShowFormat(FileName, DataFormat)
    End Sub

    ''' <summary>Import of a resistance table whose columns and units are given as "Use, units, None".</summary>
    Friend Sub ShowResistanceFormat(ByVal FileName As String, ByVal UnitsText As String)
        ShowFormat(FileName, UnitsText)
    End Sub

    Private Sub ShowFormat(ByVal FileName As String, ByVal DataFormat As String)
        LBL_FileName.Text = "File: " & FileName
        LBL_Format.Text = "Columns expected: " & DataFormat
        TXT_Preview.Clear()
        If Not System.IO.File.Exists(FileName) Then Exit Sub
        Using Reader As New System.IO.StreamReader(FileName)
            For I As Integer = 1 To PreviewLines
                Dim LineText As String = Reader.ReadLine()
                If LineText Is Nothing Then Exit For
                TXT_Preview.AppendText(LineText & vbCrLf)
            Next
        End Using
    End Sub

End Class
