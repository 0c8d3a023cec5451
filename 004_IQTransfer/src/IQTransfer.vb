' Copies the XML file named by the first command-line argument into the user's application-data
' folder, naming the copy from its productSize text plus a timestamp. ValidChars makes that name
' legal, and any failure is recorded through WriteToEventLog.
Imports System.Diagnostics
Imports System.IO
Imports System.Xml


Module IQTransfer

    Sub Main()
        Try
            Dim pathtoWrite As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData

            If Directory.Exists(pathtoWrite) Then
                ' Do nothing
            Else
                Directory.CreateDirectory(pathtoWrite)
            End If

            If My.Application.CommandLineArgs.Count > 0 Then
                If File.Exists(My.Application.CommandLineArgs(0).ToString) Then
                    Dim sourceFile As New System.IO.FileInfo(My.Application.CommandLineArgs(0).ToString)
                    Dim xdoc As New XmlDocument()
                    ' With no resolver, external resources referenced by the XML are not fetched
                    ' while loading.
                    xdoc.XmlResolver = Nothing
                    Using tr As TextReader = New StreamReader(sourceFile.FullName)
                        xdoc.LoadXml(tr.ReadToEnd())
                    End Using
                    Dim thisSize = ""
                    Try
                        ' An empty node list yields Nothing here, so a missing productSize throws
                        ' and the name becomes "unknown".
                        thisSize = xdoc.GetElementsByTagName("productSize")(0).InnerText
                    Catch ex As Exception
                        thisSize = "unknown"
                    End Try

                    Dim timeStamp As String = Format(Now(), " yyyy-MM-dd HH.mm.ss")
                    ' PadRight widens short sizes to 20 characters but never truncates. CopyTo
                    ' does not overwrite, so a repeat copy with the same size within one second
                    ' throws and is logged.
                    sourceFile.CopyTo(pathtoWrite & "\" & ValidChars(thisSize.PadRight(20, " "c) & timeStamp & ".iqx"))
                End If
            End If

        Catch ex As Exception
            Try
                ' Errors while logging are swallowed, so Main always ends quietly.
                WriteToEventLog(ex.ToString, My.Application.Info.CompanyName, EventLogEntryType.Error, My.Application.Info.ProductName)
            Catch exm As Exception

            End Try
        End Try
    End Sub

    Public Function WriteToEventLog(ByVal entry As String, ByVal appName As String, _
            ByVal eventType As EventLogEntryType, ByVal logName As String) As Boolean
        Dim objEventLog As New EventLog()

        Try
            ' Creating a source can throw, for example without sufficient rights; any exception
            ' returns False.
            If Not System.Diagnostics.EventLog.SourceExists(appName) Then
                System.Diagnostics.EventLog.CreateEventSource(appName, logName)
            End If
            objEventLog.Source = appName
            objEventLog.WriteEntry(entry, eventType)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Function ValidChars(s As String) As String
        Dim invalids As String = New String(Path.GetInvalidFileNameChars())
        ValidChars = ""
        For i As Integer = 0 To s.Length - 1
            ' Each invalid character becomes a space, so "a:b" becomes "a b" and the length is
            ' kept.
            If invalids.Contains(s(i)) Then
                ValidChars += " "
            Else
                ValidChars += s(i)
            End If
        Next
    End Function

End Module
