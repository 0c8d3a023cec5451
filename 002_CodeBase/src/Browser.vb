''' <summary>
''' Shows the Windows shell folder-picker dialog and returns the chosen path. GetPathString picks
''' browse flags from a path type, defaults the start folder to the application directory, and calls
''' BrowseForFolder. BrowseForFolder resolves the root folder, fills a BROWSEINFO, runs
''' SHBrowseForFolder and turns the returned item list into a path. While the dialog is open, the
''' shell calls CallBackFunction, which selects the start folder on opening and enables OK only for
''' items that have a file-system path. mstrStartPath is shared state that must be set before the
''' dialog opens, because the callback reads it.
''' </summary>
Module Browser
    ''' <summary>
    ''' Start folder handed from BrowseForFolder to the callback, since BI.lParam is left at zero
    ''' and carries nothing.
    ''' </summary>
    Private mstrStartPath As String

    ''' <summary>
    ''' Passed by reference to SHBrowseForFolder, so field order must follow the shell's structure;
    ''' strDisplayName receives the chosen item's display name.
    ''' </summary>
    Private Structure BROWSEINFO
        Public hwndOwner As IntPtr
        Public pidlRoot As IntPtr
        Public strDisplayName As String
        Public strTitle As String
        Public ulFlags As Integer
        Public lpfn As CallBackDelegate
        Public lParam As IntPtr
        Public iImage As Integer
    End Structure
    Private Delegate Function CallBackDelegate(ByVal hWnd As IntPtr, ByVal lngMsg As Integer, ByVal lngParam As IntPtr, ByVal lngData As IntPtr) As Integer

    ''' <summary>
    ''' conNoError marks success; conErrorExtendedError is returned both for a failed root lookup
    ''' and for a cancelled dialog.
    ''' </summary>
    Private Const conNoError = 0&
    ''' <summary>
    ''' Length in characters of every path buffer pre-filled with spaces below.
    ''' </summary>
    Private Const conMaxPath = 260
    Private Const conErrorExtendedError = 1208&
    Private Const BFFM_INITIALIZED As Integer = 1
    Private Const BFFM_SELCHANGED As Integer = 2
    Private Const WM_USER = &H400
    ''' <summary>
    ''' Messages the callback sends to the open dialog to set status text, enable OK and preselect a
    ''' folder.
    ''' </summary>
    Private Const BFFM_SETSTATUSTEXT As Integer = (WM_USER + 100)
    Private Const BFFM_ENABLEOK As Integer = (WM_USER + 101)
    Private Const BFFM_SETSELECTION As Integer = (WM_USER + 102)
    Private Const BIF_RETURNONLYFSDIRS As Long = 1
    Private Const BIF_DONTGOBELOWDOMAIN As Long = 2
    Private Const BIF_STATUSTEXT As Long = 4
    Private Const BIF_RETURNFSANCESTORS As Long = 8
    Private Const BIF_BROWSEFORCOMPUTER As Long = &H1000
    Private Const BIF_BROWSEFORPRINTER As Long = &H2000

    ''' <summary>
    ''' Root-folder IDs for the dialog; GetPathString only ever passes 0, the desktop.
    ''' </summary>
    Private Const CSIDL_DESKTOP = &H0
    Private Const CSIDL_PROGRAMS = &H2
    Private Const CSIDL_CONTROLS = &H3
    Private Const CSIDL_PRINTERS = &H4
    Private Const CSIDL_PERSONAL = &H5
    Private Const CSIDL_FAVORITES = &H6
    Private Const CSIDL_STARTUP = &H7
    Private Const CSIDL_RECENT = &H8
    Private Const CSIDL_SENDTO = &H9
    Private Const CSIDL_BITBUCKET = &HA
    Private Const CSIDL_STARTMENU = &HB
    Private Const CSIDL_DESKTOPDIRECTORY = &H10
    Private Const CSIDL_DRIVES = &H11
    Private Const CSIDL_NETWORK = &H12
    Private Const CSIDL_NETHOOD = &H13
    Private Const CSIDL_FONTS = &H14
    Private Const CSIDL_TEMPLATES = &H15
    Private Const CSIDL_COMMON_STARTMENU = &H16
    Private Const CSIDL_COMMON_PROGRAMS = &H17
    Private Const CSIDL_COMMON_STARTUP = &H18
    Private Const CSIDL_COMMON_DESKTOPDIRECTORY = &H19
    Private Const CSIDL_APPDATA = &H1A
    Private Const CSIDL_PRINTHOOD = &H1B

    Friend Declare Function SHGetSpecialFolderLocation Lib "Shell32.DLL" (ByVal hwndOwner As IntPtr, ByVal Folder As Integer, ByRef idl As IntPtr) As Integer

    ''' <summary>
    ''' Writes into a string buffer the caller has already sized, and returns nonzero only when the
    ''' item has a file-system path.
    ''' </summary>
    Private Declare Function SHGetPathFromIDList Lib "Shell32.DLL" (ByVal idl As IntPtr, ByVal Path As String) As Integer

    Private Declare Function SHBrowseForFolder Lib "Shell32.DLL" (ByRef bi As BROWSEINFO) As IntPtr

    ''' <summary>
    ''' The two SendMessageA aliases differ only in lParam: SendMessage passes an integer or handle,
    ''' and SendMessageStr passes a string.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Private Declare Function SendMessageStr Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As String) As IntPtr

    Private Declare Function GlobalFree Lib "kernel32" (ByVal hMem As IntPtr) As IntPtr

    ''' <summary>
    ''' Returns conNoError with strFolder set. On failure or cancel it returns conErrorExtendedError
    ''' and leaves strFolder unchanged.
    ''' </summary>
    Friend Function BrowseForFolder(ByVal lngCSIdl As Long, ByVal lngBifFlags As Long,
                                    ByRef strFolder As String,
                                    Optional ByVal strTitle As String = "Select Folder",
                                    Optional ByVal hWnd As Long = 0,
                                    Optional ByVal strStartLoc As String = "") As Long
        Dim idlRoot As Long
        Dim BI As BROWSEINFO
        ' Must be stored before SHBrowseForFolder runs, because the callback reads it on
        ' BFFM_INITIALIZED.
        mstrStartPath = strStartLoc
        If SHGetSpecialFolderLocation(hWnd, lngCSIdl, idlRoot) = conNoError Then
            BI.hwndOwner = hWnd
            BI.pidlRoot = idlRoot
            BI.strDisplayName = Space$(conMaxPath)
            BI.strTitle = strTitle
            BI.ulFlags = lngBifFlags
            BI.lpfn = AddressOf CallBackFunction

            ' idlRoot is reused to hold the selected item list; zero means the user cancelled.
            idlRoot = SHBrowseForFolder(BI)
            If idlRoot Then
                strFolder = Space$(conMaxPath)
                ' When the selection has no file-system path, the display name is returned instead
                ' and still counts as success.
                If SHGetPathFromIDList(idlRoot, strFolder) Then
                    strFolder = TrimNull(strFolder)
                    BrowseForFolder = conNoError
                Else
                    strFolder = TrimNull(BI.strDisplayName)
                    BrowseForFolder = conNoError
                End If
            Else
                BrowseForFolder = conErrorExtendedError
            End If
            Call GlobalFree(idlRoot)
        Else
            BrowseForFolder = conErrorExtendedError
        End If
    End Function

    Friend Function GetPathString(ByVal PathType As Integer,
                                  Optional ByVal Title As String = "Select folder",
                                  Optional ByVal StartFolder As String = "") As String

        Dim folder As String = ""
        Dim strTitle As String = Title
        Dim lpCSIdl As Long
        Dim lngBifFlags As Long
        Dim strStartFolder As String

        If StartFolder = "" Then
            strStartFolder = Trim(My.Application.Info.DirectoryPath)
        Else
            strStartFolder = StartFolder
        End If

        'Path flag
        If PathType = 1 Then
            lpCSIdl = 0
            lngBifFlags = BIF_RETURNONLYFSDIRS Or BIF_STATUSTEXT
        ElseIf PathType = 2 Then
            lpCSIdl = 0
            lngBifFlags = BIF_RETURNONLYFSDIRS Or BIF_STATUSTEXT Or BIF_BROWSEFORCOMPUTER
        End If

        ' Passing Nothing as the owner gives 0, so the dialog has no owner window.
        If BrowseForFolder(lpCSIdl, lngBifFlags, folder, strTitle, Nothing, strStartFolder) = conNoError Then
            GetPathString = folder
        Else
            GetPathString = "*/*Error"
        End If

    End Function

    ''' <summary>
    ''' Cuts at the first null character; for "C:\Data" followed by nulls, InStr gives 8 and Left
    ''' keeps 7 characters. A null in first position yields "", and with no null the whole string is
    ''' returned.
    ''' </summary>
    Private Function TrimNull(ByVal strValue As String) As String
        Dim intPos As Integer
        intPos = InStr(strValue, Chr(0))
        Select Case intPos
            Case Is > 1
                TrimNull = Left$(strValue, intPos - 1)
            Case 0
                TrimNull = strValue
            Case 1
                TrimNull = ""
            Case Else
                TrimNull = ""
        End Select
    End Function

    Private Function CallBackFunction(ByVal hWnd As IntPtr, ByVal lngMsg As Integer, ByVal lngParam As IntPtr, ByVal lngData As IntPtr) As Integer
        Dim strBuffer As String
        Select Case lngMsg

            Case BFFM_INITIALIZED
                ' OK stays disabled until a selection change confirms a file-system path.
                EnableOK(hWnd, False)
                SetSelection(hWnd, mstrStartPath)

            Case BFFM_SELCHANGED
                strBuffer = Space$(conMaxPath)
                ' lngParam holds the item list of the newly selected item.
                If SHGetPathFromIDList(lngParam, strBuffer) Then
                    strBuffer = TrimNull(strBuffer)
                    Call SetStatus(hWnd, strBuffer)
                    Call EnableOK(hWnd, True)
                Else
                    Call SetStatus(hWnd, vbNullString)
                    Call EnableOK(hWnd, False)
                End If
        End Select
        ' Always returns zero, whatever the message.
        CallBackFunction = conNoError
    End Function

    ''' <summary>
    ''' The text appears only when the dialog was opened with BIF_STATUSTEXT, which GetPathString
    ''' always sets.
    ''' </summary>
    Private Sub SetStatus(ByVal hWnd As Long, ByVal strText As String)
        SendMessageStr(hWnd, BFFM_SETSTATUSTEXT, 0&, strText)
    End Sub

    Private Sub EnableOK(ByVal hWnd As Long, ByVal fEnable As Boolean)
        Call SendMessage(hWnd, BFFM_ENABLEOK, 0&, If(fEnable, 1&, 0&))
    End Sub

    ''' <summary>
    ''' A numeric varSel is sent with wParam 0 as an item list. Anything else is sent with wParam 1
    ''' as a path string, and appending "" turns Nothing into an empty string.
    ''' </summary>
    Private Function SetSelection(ByVal hWnd As Long, ByVal varSel As Object) As Long
        If IsNumeric(varSel) Then
            SendMessage(hWnd, BFFM_SETSELECTION, 0&, varSel)
        Else
            SendMessageStr(hWnd, BFFM_SETSELECTION, 1&, varSel & "")
        End If
        SetSelection = conNoError
    End Function

End Module
