#Region " Imports "
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
#End Region

Module Dialog
#Region "Dialog Form Loads"

#Region "Normal (Non-Modal) Forms"

#End Region

#End Region 'Dialog Form Loading
#Region " SaveOutputPDFFile "

#Region " Declarations "

#End Region 'Declarations

#End Region 'SaveOutputPDFFile
    
#Region " SaveOutputPDFFile "
    Friend Sub SaveOutputPDFFile(ByVal FileName As String)
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
    End Sub

#Region " OUTPUT PDF: Main Sub "

#End Region  'OUTPUT PDF: Main Sub

#Region " OUTPUT PDF: Process  "

#End Region

#End Region 'SaveOutputPDFFile

    ''' <summary>Opens the help file at the topic with HelpContextID.</summary>
    Friend Sub Get_Help(ByVal HelpContextID As Integer)
        If IO.File.Exists(HelpFilePath) Then Help.ShowHelp(Nothing, HelpFilePath, HelpNavigator.TopicId, CStr(HelpContextID))
    End Sub

End Module
