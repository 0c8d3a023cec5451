' Supplies the program's edition and version details and a set of small user-interface helpers
' that depend on them. SetVersionInfo fills shared globals such as AppName, AppNameVer,
' AFTAppName, DemoType, ComplexityLevel and ViewerVersion. GetAppVersionString and StudMsg later
' read those globals, so SetVersionInfo has to run before them. IsJctTypeValidForApp filters
' junction types by ComplexityLevel, and GetCopyrightInfo and GetWarningText build the notice
' text. The other routines open modal forms behind a wait cursor, hide demo menu items, or fill a
' numbered array of keyboard shortcut help lines.
Option Explicit On
Imports System
Imports RENVEVIALib
Imports CodeBase.Nums
Imports CodeBase.COMMON
Imports CodeBase.CommonStrings
Imports CodeBase.CommonMath
Imports CodeBase.GlobalMod

Module VERSION

  '________________________________________________________________________________________
  Friend Sub SetDemoColors()
    'This sub establishes the color scheme used throughout the
    'demo programs.
    '________________________________________________________________________________________
  End Sub


  '_________________________________________________________________________________
  Friend Function IsJctTypeValidForApp(ByRef JctType As Integer) As Boolean
    'This function determines if the specified junction type is valid
    'for the version of the program being run.
    Dim OKVal As Boolean
    '_________________________________________________________________________________

    Select Case JctType
      ' Types 1 through 20 are accepted as one range, and 21, 27 and 28 are accepted one by one.
      ' Any other value falls to Case Else and is rejected, including 22 to 26, zero and negative
      ' numbers, so JctType 24 returns False.
      Case 1 To 20
        OKVal = True

      Case 21
        OKVal = True

      Case 27
        OKVal = True

      Case 28
        OKVal = True

      Case Else
        OKVal = False
    End Select

    'See if the junction type is allowed based on maximum complexity for the version
    If ComplexityLevel >= 100 Then
      ' This second pass can only take permission away and never grants it. When ComplexityLevel
      ' is 100 or more, these five types are rejected even though the first Select accepted them.
      ' SetVersionInfo sets ComplexityLevel to 0, which leaves this filter inactive.
      Select Case JctType
        Case 13, 14, 18, 19, 28
          OKVal = False
      End Select
    End If

    ' Worked case: JctType 14 with ComplexityLevel 100 is set True by the range 1 To 20, then set
    ' False here, so the function returns False.
    Return OKVal

  End Function


  '________________________________________________________________________________________
  Friend Sub SetupPSIM()
    'This sub calls the initial setup for the PSIM version
    '________________________________________________________________________________________
  End Sub


  '________________________________________________________________________________________
  Friend Sub SetupDemo()
    'This sub calls the initial setup for the demo version
    '________________________________________________________________________________________

    'Hide the demo menus
    HideDemoMenus()

  End Sub


  '________________________________________________________________________________________
  Friend Function GetAppVersionString(ByRef VersionType As Integer) As String
    ' VersionType chooses the format. 0 gives the full title with suffixes, 1 the major version
    ' with the pipe tag, 2 the fixed minor string alone and 3 the major version plus that string.
    ' 4 gives the minor string plus detail, 5 and 6 the prefixed app name, 7 the text after
    ' "Version " and 8 Major.Minor.Build. Any other value returns an empty string.
    Dim VersionString As String
    Dim SpaceIndex As Integer
    '________________________________________________________________________________________

    'Set up string var for use with determining the version-only info

    Dim VerStr As String = "Version " + My.Application.Info.Version.Major.ToString

    ' This is a fixed literal, so types 2, 3 and 4 do not follow the assembly's version number.
    Dim MinorVersionString As String = "(2020.03.19)"

    ' Nothing in this function assigns this again, so the detail suffix in types 0 and 4 stays
    ' empty and is skipped.
    Dim VersionDetailString As String = ""
    Dim PipeCountString As String = ""

    ' The pipe tag appears only when MaxAllowedPipes is exactly 25; any other limit leaves it
    ' empty.
    If MaxAllowedPipes = 25 Then PipeCountString = "(25 pipes)"

    If VersionType = 0 Then
      ' SetVersionInfo appends " Viewer", which is seven characters, to AFTAppName for viewer
      ' builds; cutting seven characters and trimming leaves the base name. A non-zero DemoType
      ' instead drops the last five characters.
      If ViewerVersion Then
        'Get rid of the Viewer that is tacked onto the end of the name for the viewer versions
        VersionString = AFTAppName.Substring(0, AFTAppName.Length - 7).Trim + " " & VerStr
      ElseIf DemoType = 0 Then
        VersionString = AFTAppName & " " & VerStr
      Else
        VersionString = AFTAppName.Substring(0, AFTAppName.Length - 5) & " " & VerStr
      End If
      ' Suffixes are added in a fixed order (pipe tag, detail, minor string), each after a single
      ' space, and empty ones are skipped so no doubled spaces appear.
      If Len(PipeCountString) > 0 Then VersionString = VersionString & " " & PipeCountString
      If Len(VersionDetailString) > 0 Then VersionString = VersionString & " " & VersionDetailString
      If Len(MinorVersionString) > 0 Then VersionString = VersionString & " " & MinorVersionString
    ElseIf VersionType = 1 Then
      VersionString = VerStr
      If Len(PipeCountString) > 0 Then VersionString = VersionString & " " & PipeCountString
      VersionString = VersionString.Trim
    ElseIf VersionType = 2 Then
      VersionString = MinorVersionString
    ElseIf VersionType = 3 Then
      VersionString = VerStr
      If Len(MinorVersionString) > 0 Then VersionString = VersionString & " " & MinorVersionString
    ElseIf VersionType = 4 Then
      If (VersionDetailString.Length > 0) Then
        VersionString = MinorVersionString & " " & VersionDetailString
      Else
        VersionString = MinorVersionString
      End If
      VersionString = VersionString.Trim
    ElseIf VersionType = 5 Then
      VersionString = "RENVEVIA " + AppName
    ElseIf VersionType = 6 Then
      VersionString = "RENVEVIA " + AppNameVer
      VersionString = "RENVEVIA " + AppNameVer
    ElseIf VersionType = 7 Then
      ' VerStr always begins with "Version ", so the first space is at index 7 and RightX receives
      ' 8.
      SpaceIndex = VerStr.IndexOf(" ")
      VersionString = RightX(VerStr, SpaceIndex + 1).Trim
    ElseIf VersionType = 8 Then
      VersionString = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
    Else
      VersionString = ""
    End If

    ' The result is returned by assigning to the function name rather than with Return.
    GetAppVersionString = VersionString

  End Function


  '_________________________________________________________________________________
  Friend Function DemoOption1Valid() As Boolean
    'Determines if the first user demo option is valid for the current
    'system date
    '________________________________________________________________________________________

  End Function


  Friend Function DemoOption2Valid() As Boolean
    'Determines if the second user demo option is valid for the current
    'system date
    '________________________________________________________________________________________

  End Function


  '________________________________________________________________________________________
  Friend Function GetCopyrightInfo(Optional ByVal ShowFullInfo As Boolean = False) As String
    'As of 10.2115 copyright and warning info moved to one string
    'Because of this change (with no line breaks inserted), reference to DemoType
    'that was part of this string must be moved out.  Further, the part of this 
    'string calling out the student version was moved to GetAppName as the 
    'student version now appears in the app version.
    '________________________________________________________________________________________

    Dim Temp As String = "Copyright © 1994-2020"
    ' Each notice is prefixed with vbCrLf, so the result is a single multi-line string with one
    ' notice per line.
    Temp &= vbCrLf & "Northbridge Hydraulics Corporation."
    ' IsAutomatedSizingUsedAny is checked here and again inside the full block, so when it returns
    ' True the credit line appears in both modes and the extra notice only in full mode.
    If IsAutomatedSizingUsedAny() Then
      Temp &= vbCrLf & "Powered by IntelliFlow® technology."
    End If
    ' The two modes differ in two places: full mode adds the third-party notice block, and short
    ' mode instead ends with the line pointing to Help/About.
    If ShowFullInfo = True Then
      Temp &= vbCrLf & " -- Portions Copyright © Microsoft Corporation."
      Temp &= vbCrLf & " -- Portions Copyright © Madison Technical Software."
      Temp &= vbCrLf & " -- Tornevia is a trademark of Madison Technical Software."
      Temp &= vbCrLf & " -- NIST REFPROP Copyright © U.S. Secretary of Commerce."
      If IsAutomatedSizingUsedAny() Then
        Temp &= vbCrLf & " -- Portions Copyright © Vanderplaats Research && Development, Inc."
      End If
    End If
    Temp &= vbCrLf & "All Rights Reserved."
    If ShowFullInfo = False Then Temp &= vbCrLf & "See Help/About for additional details."

    Return Temp

  End Function


  '_________________________________________________________________________________
  Friend Function GetWarningText() As String
    ' The warning is built as one paragraph without line breaks; each appended piece starts with a
    ' space so words stay separated.
    Dim Text1 As String
    '_________________________________________________________________________________

    Text1 = "Warning:  This product is licensed to you pursuant to the terms of the Northbridge"
    Text1 = Text1 & " Hydraulics license agreement included with the original software,"
    Text1 = Text1 & " and is protected by copyright law and"
    Text1 = Text1 & " international treaties. Unauthorized reproduction or distribution"
    Text1 = Text1 & " may result in severe civil and criminal penalties, and will be"
    Text1 = Text1 & " prosecuted to the maximum extent possible under the law."
    GetWarningText = Text1

  End Function


  '_________________________________________________________________________________
  Friend Sub SetVersionInfo()
    'This sub sets all the global variables related to version info
    'based on the current demo number
    Dim Spacer As String = ""
    '_________________________________________________________________________________

    ViewerVersion = False

    'These may later be read from a file
    AcademicVersion = False
    ' A level of 0 keeps the complexity filter in IsJctTypeValidForApp switched off.
    ComplexityLevel = 0

    ' AcademicVersion is tested second, so if both flags were True the Student label would replace
    ' the Viewer label. With both False here, Spacer stays empty.
    If ViewerVersion = True Then Spacer = " Viewer"
    If AcademicVersion = True Then Spacer = " Student"

    AppName = "Fathom"
    AppNameVer = "Fathom 11"
    AppVersion = "01110103"

    ' AFTAppName is the value GetAppVersionString trims for viewer and demo builds and that
    ' StudMsg shows to the user.
    AFTAppName = "RENVEVIA " & AppName & Spacer
    AFTAppNameVer = "RENVEVIA " & AppNameVer & Spacer

    'Do we have a demo type?
    DemoType = 0

    TorneviaVersionRequired = "1.4"

    ' AppRD takes today's date as an eight-digit yyyyMMdd string, so it changes with each day the
    ' program is started.
    AppRD = Format(Today, "yyyyMMdd")

  End Sub


  '________________________________________________________________________________________
  Friend Function ConfirmDemoForm() As Integer
    '________________________________________________________________________________________

  End Function


  '_________________________________________________________________________________
  Public Sub ShowSupportForm()
    'This function shows a form that allows a user to get information
    'needed when asking for help and optionally send this in an email.
    '_________________________________________________________________________________

    Dim Form As New CodeBase.SupportForm
    ' ShowDialog is modal, so this sub does not return until the user closes the support form.
    Form.ShowDialog()

  End Sub


  '_________________________________________________________________________________
  Friend Function CheckDemoOK() As Integer
    '_________________________________________________________________________________

    CheckDemoOK = -1

  End Function


  '_________________________________________________________________________________
  Friend Sub DBReview()
    'This function displays the show database form
    '_________________________________________________________________________________

    'Display a wait cursor
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    ' The wait cursor is set before the form is created, so it shows while the form loads.
    Dim Form As New ShowDBForm
    Form.ShowDialog()

  End Sub


  '________________________________________________________________________________________
  Friend Function GetRand(ByVal Max As Integer) As Integer
    '________________________________________________________________________________________

    Dim Index, LowxBound As Integer
    LowxBound = 1
    ' Rnd returns a value from 0 up to but not including 1, so Int(Max * Rnd() + 1) falls between
    ' 1 and Max. With Max = 6, Rnd 0 gives 1 and Rnd 0.99 gives Int(6.94) = 6.
    Index = CInt(Int((Max - LowxBound + 1) * Rnd() + LowxBound))
    GetRand = Index

  End Function


  '________________________________________________________________________________________
  Private Sub HideDemoMenus()
    '________________________________________________________________________________________

    'Main Window Menus no longer applicable, take out all items
    FORMMenus.tb_Help_HowtoOrder.Visible = False
    ' Both demo-related Help items are hidden here; SetupDemo relies on this to strip the demo
    ' menus from the main window.
    FORMMenus.tb_Help_ChangeDemoOption.Visible = False

  End Sub


  '_________________________________________________________________________________
  Public Sub ShowDBFromCnnct(ByVal FileDescr As String)
    'This function displays the show database form
    '_________________________________________________________________________________

    'Display a wait cursor
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    Dim Form As New ShowDBForm
    ' The labels are filled and both buttons enabled before ShowDialog, so the form opens already
    ' tied to this database. DBReview opens the same form without setting them.
    Form.LBL_DBFileName.Text = GetDBFileName(FileDescr)
    Form.LBL_DBName.Text = FileDescr
    Form.BTN_Show.Enabled = True
    Form.BTN_Print.Enabled = True
    Form.ShowDialog()

  End Sub


  '_________________________________________________________________________________
  Public Sub ShowDemoForm()
    'This function shows a form that allows the customer to
    'find out if there are any demos currently available.
    '_________________________________________________________________________________

  End Sub


  '________________________________________________________________________________________
  Public Sub ShowOrderForm()
    '________________________________________________________________________________________

  End Sub

  '________________________________________________________________________________________
  Private Sub StudMsg()
    '________________________________________________________________________________________

    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    ' The cursor is reset first so a wait cursor left by the calling operation does not stay over
    ' the message box.
    Dim Text1 As String = "This operation cannot be performed with the Student Version of " & AFTAppName & "."
    ShowMessage(Text1, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)

  End Sub

  '_________________________________________________________________________________
  Friend Sub CostDBCreate()
    '_________________________________________________________________________________

    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    Dim Form As New CostDatabaseForm
    Form.ShowDialog()

  End Sub

  '_________________________________________________________________________________
  Friend Sub DBManager()
    'This function displays the database manager form
    '_________________________________________________________________________________

    'Display a wait cursor
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    Dim Form As New DatabaseManagerForm
    Form.ShowDialog()

  End Sub


  '_________________________________________________________________________________
  Friend Sub BuildKeyboardString(ByRef StringArray() As String, ByRef NumArray As Integer)
    '_________________________________________________________________________________

    NumArray = 0
    ' ReDim gives indices 0 to 100. Because NumArray is advanced through CommonNumbers.Incr before
    ' each write, entries start at index 1 and index 0 stays unused.
    ReDim StringArray(100)

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = "Selection  - Default Mode (No Tool)"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "CTRL key – If items are not selected - will add items to existing selection."

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "CTRL key – If items are selected - will remove items from existing selection."

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "SHIFT key – Always adds items to existing selection"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "Drag Left to Right - Selects all objects completely inside the box"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "Drag Right to Left - Selects all objects completely or partially inside the box"

    CommonNumbers.Incr(NumArray)
    ' Empty strings act as blank separator lines between the groups of shortcuts.
    StringArray(NumArray) = ""

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = "Pipe Drawing Tool"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "Double-clicking tool - Tool remains active"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "SHIFT key (with orthogonal drawing off) - Draws horizontal or vertical pipes"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "SHIFT key (drawing new pipe with orthogonal drawing on) - Flips the pipe's vertex"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = ""

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = "Dragging junctions from Toolbox"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "CTRL key - Morphs junction"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "SHIFT key - Splits pipe"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = ""

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = "Panning on the Workspace"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "Toggle Pan Tool from the Workspace Toolbar (the hand icon)"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = ""

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = "Moving junctions with connected pipes"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "CTRL key - Move junctions but pipes do not move"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = ""

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = "Pipe and junction Properties window"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "F2 function key - Highlight feature toggle"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "F5 function key - Jump to next higher pipe or junction"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "CTRL-F5 function key - Jump to next lower pipe or junction"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "SHIFT-F5 function key - Jump to next higher junction of same type"

    CommonNumbers.Incr(NumArray)
    StringArray(NumArray) = vbTab + "SHIFT-CTRL-F5 function key - Jump to next lower junction of same type"

    ' The array is shrunk so its upper bound equals the entry count. With the 28 entries written
    ' above, it ends as indices 0 to 28.
    If NumArray > 0 Then
      ReDim Preserve StringArray(NumArray)
    End If

  End Sub


End Module
