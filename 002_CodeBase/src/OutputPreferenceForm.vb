' A Windows Forms dialog for editing output preferences. These cover which output parameters are
' shown, in what order and with what units, the number formatting (digits, exponential notation,
' decimal alignment, magnitude limit), and the single-point and range layout options, each with a
' preview image. The Load handler first wires the designer controls into the index-addressed
' arrays, then fills the combos, then calls LoadOutputData to copy OutputData and PropOutputParams
' into the controls. Edits live only in the controls until OK runs Transfer_OutputData. The save,
' set-default, load and user-default handlers snapshot OutputData, go through the controls, then
' restore it. The Loading flag stops the two list boxes' selection handlers from reacting to each
' other's programmatic changes.
Option Compare Text

Friend Class OutputPreferenceForm

    Private Loading As Boolean
    ''' <summary>
    ''' Filled in the Load handler from the designer pages. A page is addressed by the same index as
    ''' TAB_OutputControl.SelectedIndex.
    ''' </summary>
    Private TAB_OutputControl_Page() As TabPage
    ''' <summary>
    ''' Index 0 holds the single-point control and index 1 the range control. The same pairing holds
    ''' for the three arrays below, and matches OutputData.ShortNames, WrapHeaders and RowColOrder
    ''' slots 0 and 1.
    ''' </summary>
    Private CHK_ShortNames() As CheckBox
    Private CHK_WrapHeaders() As CheckBox
    Private OPT_RowColOrder() As RadioButton
    Private OPT_RangeRowColOrder() As RadioButton

	Private Sub DeselectList(ByVal listBox As CheckedListBox)
		Dim i As Integer

		For i = 0 To (listBox.Items.Count - 1)
			listBox.SetSelected(0, False)
		Next i
	End Sub

	''' <summary>
	''' The item order must not change. DecAlign is stored as the SelectedIndex of this combo, and
	''' CMB_AlignmentOptions_SelectedIndexChanged treats indexes 0 and 1 as the modes that do not
	''' use the magnitude limit.
	''' </summary>
	Private Sub Load_Align_Box()
		CMB_AlignmentOptions.Items.Add("Always Align Decimal Points On Output")
		CMB_AlignmentOptions.Items.Add("Show Only Number Of Digits (not aligned)")
		CMB_AlignmentOptions.Items.Add("Align Only When Max/Min < Limit")
		CMB_AlignmentOptions.Items.Add("Use Exponential When Max/Min > Limit")
	End Sub

	Private Sub Load_Digit_Box()
		Dim DigitIndex As Integer

		' MinimumDigits gets "1" to "8" and MagnitudeLimit gets "4" to "11". For example,
		' DigitIndex 3 adds "3" and "6". This offset of 4 between item index and value is why
		' Limit is stored as SelectedIndex + 4.
		For DigitIndex = 1 To 8
			CMB_MinimumDigits.Items.Add(Trim(Str(DigitIndex)))
			CMB_MagnitudeLimit.Items.Add(Trim(Str(DigitIndex + 3)))
		Next DigitIndex
	End Sub

	Private Sub LoadOutputData(ByVal connectBD As Boolean)
		Dim i As Integer
		Dim j As Integer
		Dim tempParam As COutputParam


		' Errors are skipped only when EXE_Mode is true; otherwise they propagate to the caller.
		' The same guard appears in several methods below.
		If EXE_Mode Then On Error Resume Next

		' Both lists are rebuilt between BindStart and BindEnd, so LoadOutputData can be called
		' again, as it is after reading user defaults or a preferences file.
		LST_ShowParameters.BindStart()
		LST_UnusedParameters.BindStart()

		' ShownParameters slot 0 is never used, so the loop starts at 1. A shown parameter that
		' uses units gets the text "name<TAB>units". The units are read back later by splitting on
		' the tab.
		For i = 1 To OutputData.ShownParameters.Length - 1
			tempParam = PropOutputParams(OutputData.ShownParameters(i).PropertyIndex)
			If tempParam.UsesUnits = True Then
				LST_ShowParameters.AFTListAdd(tempParam.OutputCtrlName & vbTab & OutputData.ShownParameters(i).Units, tempParam.ID)
			Else
				LST_ShowParameters.AFTListAdd(tempParam.OutputCtrlName, tempParam.ID)
			End If
			tempParam = Nothing
		Next i

		' Parameters 1 to 31 feed the unused list. Indexes 9 and 10 are skipped outright, and so
		' is any parameter whose Description contains the marker text. Every listed parameter that
		' uses units also gets TempUnits reset to its committed Units.
		For j = 1 To 31
			If j = 9 OrElse j = 10 Then Continue For
			tempParam = PropOutputParams(j)
			If PropOutputParams(j).Description.Contains("Skip For Tornevia") = False Then
				LST_UnusedParameters.AFTListAdd(tempParam.OutputCtrlName, tempParam.ID)
			End If
			If tempParam.UsesUnits = True Then tempParam.TempUnits = tempParam.Units
			tempParam = Nothing
		Next j

		LST_ShowParameters.BindEnd()
		LST_UnusedParameters.BindEnd()

		TAB_OutputControl.SelectedIndex = 0

		LST_ShowParameters.SelectedItems.Clear()
		LST_UnusedParameters.SelectedItems.Clear()

		With OutputData
			CMB_MinimumDigits.Text = Trim(Str(.Digits))
			CHK_UseExpNotation.CheckState = CType(.Exponential, CheckState)
			CMB_AlignmentOptions.SelectedIndex = .DecAlign
			' Reverses the +4 offset of the limit combo. For example, a Limit of 6 selects index
			' 2, whose text is "6".
			CMB_MagnitudeLimit.SelectedIndex = .Limit - 4

			For i = 0 To 1
				CHK_ShortNames(i).CheckState = CType(.ShortNames(i), CheckState)
				CHK_WrapHeaders(i).CheckState = CType(.WrapHeaders(i), CheckState)
				If i = 0 Then
					' The stored RowColOrder value is used directly as an index into a two-element
					' option array, so it has to be 0 or 1.
					OPT_RowColOrder(.RowColOrder(i)).Checked = True
				Else
					OPT_RangeRowColOrder(.RowColOrder(i)).Checked = True
				End If
			Next i
		End With

		' Adds a tab stop so that the units column after the tab character lines up in the shown
		' list.
		SetTabStopsInAFTListBox(LST_ShowParameters, New Integer() {130})
	End Sub

	Private Sub Transfer_OutputData(ByVal connectBD As Boolean)
		Dim i As Integer
		Dim tempParam As COutputParam

		If EXE_Mode Then On Error Resume Next

		' Sizing the array to the item count gives slots 0 to Count. For example, three shown
		' items give a length of 4, and list items 0 to 2 fill slots 1 to 3.
		ReDim OutputData.ShownParameters(LST_ShowParameters.AFTList.Count)

		For i = 1 To OutputData.ShownParameters.Length - 1
			OutputData.ShownParameters(i).PropertyIndex = LST_ShowParameters.AFTList(i - 1).Value
			' The units for a shown parameter come only from its list text, taken as the second
			' tab-separated field. CMB_ParamUnits_SelectionChangeCommitted and the Add and
			' preferred-units handlers keep that text current.
			If PropOutputParams(OutputData.ShownParameters(i).PropertyIndex).UsesUnits Then _
			  OutputData.ShownParameters(i).Units = LST_ShowParameters.AFTList(i - 1).Name.Split(ControlChars.Tab)(1)
		Next i

		For i = 1 To 31
			tempParam = PropOutputParams(i)

			' A parameter with a TempDisplayOrder of 0 and a non-negative DisplayOrder has its
			' DisplayOrder and GridColumn cleared to 0. If it uses units, its Units are also set
			' to EMPTY_VALUE.
			If tempParam.TempDisplayOrder = 0 And tempParam.DisplayOrder >= 0 Then
				tempParam.DisplayOrder = 0
				tempParam.GridColumn = 0
				If tempParam.UsesUnits Then tempParam.Units = EMPTY_VALUE
			End If
			tempParam = Nothing
		Next i

		' New arrays, so that a copy of OutputData taken before this keeps its own.
		ReDim OutputData.ShortNames(1)
		ReDim OutputData.WrapHeaders(1)
		ReDim OutputData.RowColOrder(1)
		With OutputData
			.Digits = Val(CMB_MinimumDigits.Text)
			.Exponential = CHK_UseExpNotation.CheckState
			.DecAlign = CMB_AlignmentOptions.SelectedIndex
			' Stores the limit as the combo index plus 4, the inverse of the mapping in
			' LoadOutputData.
			.Limit = CMB_MagnitudeLimit.SelectedIndex + 4

			' Each CheckState is stored as its numeric value, so unchecked is 0 and checked is 1.
			' GetOption supplies the chosen index within each pair of option buttons.
			For i = 0 To 1
				.ShortNames(i) = CHK_ShortNames(i).CheckState
				.WrapHeaders(i) = CHK_WrapHeaders(i).CheckState
				If i = 0 Then
					.RowColOrder(i) = GetOption(OPT_RowColOrder)
				Else
					.RowColOrder(i) = GetOption(OPT_RangeRowColOrder)
				End If
			Next i
		End With
	End Sub

	''' <summary>
	''' Fills the three description labels for the output parameter at index. A negative index does
	''' nothing. A parameter with an empty VRText returns before the labels change, so they keep
	''' whatever they showed before.
	''' </summary>
	Private Sub UpdateParamDescription(ByVal index As Long)
		Dim tempParam As COutputParam

		If EXE_Mode Then On Error Resume Next

		If index >= 0 Then
			tempParam = PropOutputParams(index)

			If tempParam.VRText.Length = 0 Then Exit Sub
			LBL_ResultsHeader.Visible = True
			LBL_ShortName.Visible = True
			LBL_Description.Visible = True

			LBL_ResultsHeaderText.Text = ""
			LBL_ShortNameText.Text = ""
			LBL_DescriptionText.Text = ""
			LBL_ResultsHeaderText.Text = Clean_String(tempParam.HeaderNoUnits)
			' The earlier length check makes this Substring valid. A VRText ending in "=" is shown
			' without it, so "ABC=" becomes "ABC".
			If tempParam.VRText.Substring(tempParam.VRText.Length - 1, 1) = "=" Then
				LBL_ShortNameText.Text = tempParam.VRText.Substring(0, tempParam.VRText.Length - 1)
			Else
				LBL_ShortNameText.Text = tempParam.VRText
			End If
			LBL_DescriptionText.Text = tempParam.Description
			tempParam = Nothing
		End If
	End Sub

	''' <summary>
	''' Returns True for every input, so the check that calls it in BTN_AppDefaults_Click always
	''' passes.
	''' </summary>
	Private Function FilterAccept(ByVal listText As String, ByVal listType As Integer) As Boolean
		Return True
	End Function

	Private Sub BTN_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Add.Click
		Dim PickIndices() As RENVEVIAListItem
		Dim i As Integer
		Dim tempParam As COutputParam

		If LST_UnusedParameters.SelectedIndex < 0 Then
			MsgBox("No parameters are selected for adding.", MsgBoxStyle.Information, AFTAppName)
			Exit Sub
		End If

		' The selected items are copied out first, so the loop below works from a fixed set while
		' items are being added to the other list.
		ReDim PickIndices(LST_UnusedParameters.SelectedIndices.Count - 1)
		For i = 0 To LST_UnusedParameters.SelectedItems.Count - 1
			PickIndices(i) = CType(LST_UnusedParameters.SelectedItems(i), RENVEVIAListItem)
		Next i

		For i = 0 To LST_UnusedParameters.SelectedIndices.Count - 1
			tempParam = PropOutputParams(PickIndices(i).Value)
			' This value is provisional; it is overwritten below with the item's position in the
			' shown list.
			tempParam.TempDisplayOrder = PickIndices(i).Value + 1
			If tempParam.UsesUnits Then
				' Units the parameter already had are reused. Otherwise LoadParamComboBox fills
				' the hidden CMB_TempUnits combo, and the name it selects becomes the parameter's
				' units. Because of Option Compare Text, the comparison with EMPTY_VALUE ignores
				' case.
				If tempParam.TempUnits <> EMPTY_VALUE And Len(tempParam.TempUnits) > 0 Then
					LST_ShowParameters.AFTListAdd(tempParam.OutputCtrlName & vbTab & tempParam.TempUnits, tempParam.ID)
				Else
					LoadParamComboBox(CMB_TempUnits, tempParam.ID, EMPTY_VALUE)
					tempParam.TempUnits = CMB_TempUnits.AFTListSelectedNameText
					LST_ShowParameters.AFTListAdd(tempParam.OutputCtrlName & vbTab & tempParam.TempUnits, tempParam.ID)
				End If
			Else
				LST_ShowParameters.AFTListAdd(tempParam.OutputCtrlName, tempParam.ID)
			End If
			' The display order is 1-based. For example, an item that lands at list index 4 gets a
			' TempDisplayOrder of 5.
			tempParam.TempDisplayOrder = LST_ShowParameters.AFTListGetIndex(tempParam.ID) + 1
			tempParam = Nothing
		Next i
		LST_ShowParameters.SelectedIndex = -1
		LST_UnusedParameters.SelectedIndex = -1
	End Sub

	Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
		Cursor.Current = Cursors.Default
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub BTN_AppDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_AppDefaults.Click
		Dim i As Integer
		Dim tempParam As COutputParam
		Dim index As Integer
		' Slots 0 to 31 are addressed by AppDefault. pickOrder maps a default position to a
		' parameter index, and pickUnits holds the units for that position.
		Dim pickOrder(31) As Integer
		Dim pickUnits(31) As String

		If EXE_Mode Then On Error Resume Next

		Cursor.Current = Cursors.WaitCursor

		' index counts the default parameters starting from 1. The second loop therefore scans
		' positions 1 to count+1. For example, two defaults with AppDefault values 1 and 2 give
		' index 3.
		index = 1
		LST_UnusedParameters.BindStart()
		For i = 1 To 31
			tempParam = PropOutputParams(i)

			' A parameter that has an AppDefault and a non-negative DisplayOrder is slotted into
			' its default position with the preferred units for its unit type. Any other parameter
			' with a non-negative DisplayOrder gets a TempDisplayOrder of 0, and its TempUnits are
			' reset to its committed Units.
			If (tempParam.AppDefault > 0) AndAlso tempParam.DisplayOrder >= 0 Then
				index = index + 1
				pickOrder(tempParam.AppDefault) = i
				If tempParam.UsesUnits Then
					pickUnits(tempParam.AppDefault) = ParameterData.PreferredUnits(tempParam.UnitType)
				Else
					pickUnits(tempParam.AppDefault) = EMPTY_VALUE
				End If
			ElseIf tempParam.DisplayOrder >= 0 Then
				tempParam.TempDisplayOrder = 0
				If FilterAccept(tempParam.OutputCtrlName, 0) Then
					If tempParam.UsesUnits Then tempParam.TempUnits = tempParam.Units
				End If
			End If
			' Every parameter from 1 to 31 is added to the unused list, defaults included.
			LST_UnusedParameters.AFTListAdd(tempParam.OutputCtrlName, tempParam.ID)
			tempParam = Nothing
		Next i
		LST_UnusedParameters.BindEnd()


		LST_ShowParameters.BindStart()
		' Slots with no default parameter hold 0 and are skipped, so the shown list follows
		' AppDefault order.
		For i = 1 To index
			If pickOrder(i) > 0 Then
				tempParam = PropOutputParams(pickOrder(i))
				If tempParam.UsesUnits Then
					LoadParamComboBox(CMB_TempUnits, tempParam.ID, EMPTY_VALUE)
					LST_ShowParameters.AFTListAdd(tempParam.OutputCtrlName & vbTab & pickUnits(i), tempParam.ID)
				Else
					LST_ShowParameters.AFTListAdd(tempParam.OutputCtrlName, tempParam.ID)
				End If
				tempParam.TempDisplayOrder = i
				tempParam = Nothing
			End If
		Next i
		LST_ShowParameters.BindEnd()

		CMB_ParamUnits.BindStart()
		CMB_ParamUnits.BindEnd()
		LST_ShowParameters.SelectedItems.Clear()
		LST_UnusedParameters.SelectedItems.Clear()

		' These values match what the controls would show for the application defaults. Limit
		' index 2 means a limit of 6, the single-point layout uses option 0 with no wrapping, and
		' the range layout uses option 1 with header wrapping.
		CMB_MinimumDigits.Text = CStr(6)
		CHK_UseExpNotation.Checked = False
		CMB_AlignmentOptions.SelectedIndex = 0
		CMB_MagnitudeLimit.SelectedIndex = 2

		CHK_ShortNames(0).Checked = False
		CHK_WrapHeaders(0).Checked = False
		OPT_RowColOrder(0).Checked = True

		CHK_ShortNames(1).Checked = False
		CHK_WrapHeaders(1).Checked = True
		OPT_RangeRowColOrder(1).Checked = True

		Cursor.Current = Cursors.Default
		BTN_OK.Focus()
	End Sub

	Private Sub BTN_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Help.Click
		Dim S As String

		S = "Formatting_the_Output.html"
		Help.ShowHelp(Me, HelpFilePath, S)
		If BTN_OK.Enabled Then BTN_OK.Focus()

	End Sub

	Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

		If EXE_Mode Then On Error Resume Next

		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' OutputData and PropOutputParams change only here. Output is recalculated only when
		' CheckCalcButtonEnabled returns True, and ModelSavedFlag is cleared in either case.
		Transfer_OutputData(True)
		If CheckCalcButtonEnabled() Then CalculateOutput()
		ModelSavedFlag = False

		Cursor.Current = System.Windows.Forms.Cursors.Default

		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub


	Private Sub BTN_RemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_RemoveAll.Click
		Dim i As Integer
		Dim index As Integer

		If LST_ShowParameters.Items.Count = 0 Then
			MsgBox("There are no parameters to remove.", MsgBoxStyle.Information, AFTAppName)
			Exit Sub
		End If

		'Prompt user before deleting all.  Default button is "No" to prevent accidents.

		If MsgBox("Are you sure you want to remove all output parameters?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, AFTAppName) _
		   <> MsgBoxResult.No Then

			' Each shown parameter's TempDisplayOrder is marked -1 using the parameter index
			' stored as the list item's value, before the list is rebound.
			For i = 0 To LST_ShowParameters.Items.Count - 1
				index = LST_ShowParameters.AFTListGetValueByIndex(i)
				PropOutputParams(index).TempDisplayOrder = -1
			Next i

			' A BindStart directly followed by a BindEnd adds no items. The same pair is used on
			' CMB_ParamUnits wherever no units should be offered.
			LST_ShowParameters.BindStart()
			LST_ShowParameters.BindEnd()

			CMB_ParamUnits.BindStart()
			CMB_ParamUnits.BindEnd()
		End If
	End Sub


	Private Sub BTN_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Remove.Click
		Dim PickIndices() As RENVEVIAListItem
		Dim i As Integer

		If LST_ShowParameters.SelectedIndex < 0 Then
			MsgBox("No parameters are selected for removing.", MsgBoxStyle.Information, AFTAppName)
			Exit Sub
		End If

		' The items are captured by reference before any removal. Removing by index would shift
		' the indexes of the items still to be removed.
		ReDim PickIndices(LST_ShowParameters.SelectedIndices.Count - 1)
		For i = 0 To LST_ShowParameters.SelectedIndices.Count - 1
			PickIndices(i) = LST_ShowParameters.AFTList(LST_ShowParameters.SelectedIndices(i))
		Next i

		' Only the shown list changes. The unused list already holds every parameter, and no Temp
		' fields are touched here.
		For i = PickIndices.Count - 1 To 0 Step -1
			LST_ShowParameters.AFTList.Remove(PickIndices(i))
		Next i

		LST_UnusedParameters.SelectedIndices.Clear()
		LST_UnusedParameters.SelectedIndex = -1
		LST_ShowParameters.SelectedIndex = -1
	End Sub

	Private Sub BTN_SetAsDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SetAsDefault.Click
		Dim msg As String
		Dim tempData As OutputStyle

		On Error Resume Next

		msg = "Setting current window output selections as the default will erase all previous user default settings."
		msg = msg & " Are you sure you want to change the user defaults?"
		If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AFTAppName) = _
				MsgBoxResult.No Then Exit Sub
		Cursor.Current = Cursors.WaitCursor

		' Transfer_OutputData writes the dialog's values into OutputData so that
		' Write_INI_OutputPref sees them. Restoring the snapshot afterwards keeps the live
		' OutputData unchanged until OK is pressed.
		tempData = OutputData
		Transfer_OutputData(False)
		Write_INI_OutputPref()
		OutputData = tempData

		BTN_OK.Focus()
		Cursor.Current = Cursors.Default

	End Sub

	Private Sub BTN_UsePreferredUnits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_UsePreferredUnits.Click
		Dim FamilyNames(38) As String
		Dim FamilyVals(38) As Long
		Dim LST_UnitsForm As ApplyUnitsForm
		Dim OldUnitType As Long
		Dim i As Integer

		' Names and values fill slots 1 to 38 and slot 0 stays unused. The sort reorders the
		' values together with the names, so FamilyVals(i) is still the family of FamilyNames(i).
		For i = 0 To 37
			FamilyNames(i + 1) = GetUnitFamilyName(i)
			FamilyVals(i + 1) = i
		Next i
		Sort_String_Array_With_LongData(FamilyNames, FamilyVals, 38)

		LST_UnitsForm = New ApplyUnitsForm
		With LST_UnitsForm.LST_Units
			.BindStart()
			For i = 1 To 38
				OldUnitType = FamilyVals(i)
				' Only families whose FamilyStatus is 1 are offered. Each appears as its name
				' followed by its preferred units in parentheses, and the item value is the family
				' number.
				If UnitFamily(OldUnitType).FamilyStatus = 1 Then _
				  .RENVEVIAListAdd(GetUnitFamilyName(OldUnitType) & AddParen(ParameterData.PreferredUnits(OldUnitType), True), OldUnitType)
			Next i
			.BindEnd()
			.SelectedItems.Clear()
			If .Items.Count > 0 Then .TopIndex = 0
		End With


		If LST_UnitsForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			For i = 0 To LST_ShowParameters.AFTList.Count - 1
				Dim arrayPos As Integer = LST_ShowParameters.AFTList(i).Value

				If PropOutputParams(arrayPos).UsesUnits = True Then
					' A shown parameter gets new units only when its UnitType matches one of the
					' checked families. The units are whatever LoadParamComboBox selects in
					' CMB_TempUnits, and they are written into both TempUnits and the list text.
					' The loop stops at the first match.
					For j As Integer = 0 To LST_UnitsForm.LST_Units.CheckedIndices.Count - 1
						If (LST_UnitsForm.LST_Units.RENVEVIAList(LST_UnitsForm.LST_Units.CheckedIndices(j)).Value = PropOutputParams(arrayPos).UnitType) Then
							LoadParamComboBox(CMB_TempUnits, PropOutputParams(arrayPos).ID, EMPTY_VALUE)
							PropOutputParams(arrayPos).TempUnits = Trim(CMB_TempUnits.AFTListSelectedNameText)
							LST_ShowParameters.AFTListChangeNameText(LST_ShowParameters.AFTListGetIndex(arrayPos), PropOutputParams(arrayPos).OutputCtrlName & _
							  vbTab & PropOutputParams(arrayPos).TempUnits)
							Exit For
						End If
					Next
				End If
			Next i
			LST_ShowParameters.SelectedIndex = -1

			CMB_ParamUnits.BindStart()
			CMB_ParamUnits.BindEnd()
		End If
	End Sub

	Private Sub BTN_UserDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_UserDefaults.Click
		Dim ok As Boolean
		Dim msg As String
		Dim checkFailed As Boolean
		Dim tempData As OutputStyle

		On Error Resume Next

		' Keeps the live OutputData so that the user defaults reach only the controls.
		' LoadOutputData displays OutputData, and the snapshot is restored right after.
		tempData = OutputData

		CheckINIFile(checkFailed)
		' Returns with nothing changed when the INI check fails.
		If checkFailed Then Exit Sub

		Cursor.Current = Cursors.WaitCursor

		ok = Read_INI_OutputPref(0)

		' A missing set of user defaults is reported, but LoadOutputData still runs and shows
		' whatever OutputData holds at that point.
		If Not ok Then
			msg = "Could not find user defaults."
			MsgBox(msg, MsgBoxStyle.Exclamation, AFTAppName)
		End If

		LoadOutputData(False)
		OutputData = tempData

		Cursor.Current = Cursors.Default

		LST_ShowParameters.SelectedItems.Clear()
		LST_UnusedParameters.SelectedItems.Clear()
		BTN_OK.Focus()

	End Sub

	Private Sub CMB_AlignmentOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_AlignmentOptions.SelectedIndexChanged
		' Indexes 0 and 1 ("Always Align" and "Show Only Number Of Digits") do not use a limit, so
		' the limit combo and its label are disabled for them.
		If CMB_AlignmentOptions.SelectedIndex <= 1 Then
			CMB_MagnitudeLimit.Enabled = False
			LBL_MagnitudeLimit.Enabled = False
		Else
			CMB_MagnitudeLimit.Enabled = True
			LBL_MagnitudeLimit.Enabled = True
		End If
	End Sub

	Private Sub OutputPreferenceForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		If EXE_Mode Then On Error Resume Next

		Dim i As Integer

        ' While Loading is True, both list selection handlers return at once, so filling the lists
        ' during load fires no cross-clearing.
        Loading = True
		' The arrays must be filled before LoadOutputData and ChangePreviewImage run, because both
		' index these arrays.
		ReDim TAB_OutputControl_Page(1)
		TAB_OutputControl_Page(0) = TAB_OutputControl_Page0
		TAB_OutputControl_Page(1) = TAB_OutputControl_Page1

		ReDim CHK_ShortNames(1)
		ReDim CHK_WrapHeaders(1)
		ReDim OPT_RowColOrder(1)
		ReDim OPT_RangeRowColOrder(1)

		CHK_ShortNames(0) = CHK_ShortNames0
		CHK_ShortNames(1) = CHK_ShortNames1
		CHK_WrapHeaders(0) = CHK_WrapHeaders0
		CHK_WrapHeaders(1) = CHK_WrapHeaders1
		OPT_RowColOrder(0) = OPT_RowColOrder0
		OPT_RowColOrder(1) = OPT_RowColOrder1
		OPT_RangeRowColOrder(0) = OPT_RangeRowColOrder0
		OPT_RangeRowColOrder(1) = OPT_RangeRowColOrder1

		SetFonts(Me)

		TAB_OutputControl.SelectedIndex = 0
		' Only the selected tab page is enabled. TAB_OutputControl_SelectedIndexChanged keeps it
		' that way when the tab changes.
		TAB_OutputControl_Page(0).Enabled = True
		For i = 1 To TAB_OutputControl.TabPages.Count - 1
			TAB_OutputControl_Page(i).Enabled = False
		Next i

		Load_Digit_Box()
		Load_Align_Box()

		BTN_AppDefaults.Text = AppName & " &Defaults"
		LoadOutputData(True)

		' Sets both previews explicitly, since loading the settings may leave some CheckedChanged
		' events unfired.
		ChangePreviewImage(0)
		ChangePreviewImage(1)

		Cursor.Current = Cursors.Default

        Loading = False
	End Sub

	Private Sub BTN_SaveFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SaveFormat.Click
		Dim tempData As OutputStyle
		Dim SaveFileID As Integer
		Dim myDialog As SaveFileDialog

		On Error Resume Next

		myDialog = New SaveFileDialog
		myDialog.Title = "Save Output Preferences"
		myDialog.Filter = "Data (*.dat)|*.dat"
		myDialog.DefaultExt = "dat"
		myDialog.FileName = "*.dat"

		Select Case myDialog.ShowDialog
			Case System.Windows.Forms.DialogResult.Cancel
				Exit Sub
			Case System.Windows.Forms.DialogResult.OK
				Cursor.Current = Cursors.WaitCursor

				' As with the user defaults, OutputData is swapped for the dialog's values only
				' while SaveOutputPrefs writes the file, then restored.
				tempData = OutputData
				Transfer_OutputData(False)

				SaveFileID = FreeFile()
				FileOpen(SaveFileID, myDialog.FileName, OpenMode.Output)
				' The file starts with a title line, a blank line and the "[Output Preferences]"
				' section heading. BTN_LoadFormat_Click searches for this same heading when
				' reading the file back.
				PrintLine(SaveFileID, AppNameVer & " Output Preferences")
				PrintLine(SaveFileID)
				PrintLine(SaveFileID, "[Output Preferences]")
				SaveOutputPrefs(SaveFileID)
				FileClose(SaveFileID)

				OutputData = tempData
				BTN_OK.Focus()
				Cursor.Current = Cursors.Default
			Case Else
				Dim msg As String

				msg = "An error occurred while saving your preferences."
				MsgBox(msg, MsgBoxStyle.Critical, AFTAppName)
		End Select
	End Sub

	Private Sub BTN_LoadFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LoadFormat.Click
		Dim dataFileName As String
		Dim fileID As Integer
		Dim tempData As OutputStyle
		Dim oldFamNo As String
		Dim myDialog As OpenFileDialog

		On Error Resume Next

		' The snapshot is taken before the dialog opens. Values read from the file end up only in
		' the controls, because OutputData is restored after LoadOutputData.
		tempData = OutputData
		dataFileName = ""

		myDialog = New OpenFileDialog
		myDialog.Title = "Load Output Preferences"
		myDialog.Filter = "Data (*.dat)|*.dat|All (*.*)|*.*"
		myDialog.DefaultExt = "dat"
		myDialog.FileName = "*.dat"
		myDialog.Multiselect = False
		Select Case myDialog.ShowDialog
			Case System.Windows.Forms.DialogResult.OK
				dataFileName = myDialog.FileName
			Case System.Windows.Forms.DialogResult.Cancel
				Exit Sub
			Case Else
				Dim msg As String

				msg = "An error occurred while loading your preferences."
				MsgBox(msg, MsgBoxStyle.Critical, AFTAppName)
				Exit Sub
		End Select

		' A chosen file that does not exist returns without a message.
		If Not FileExists(dataFileName) Then Exit Sub
		Cursor.Current = Cursors.WaitCursor

		fileID = FreeFile()
		FileOpen(fileID, dataFileName, OpenMode.Input)

		' Moves the read position to the "[Output Preferences]" section written by
		' BTN_SaveFormat_Click before the preference values are read.
		LoadHeadingData(fileID, "[Output Preferences]", 0, False)

		oldFamNo = ""
		OutputPrefRead(0, oldFamNo)      'Output

		FileClose(fileID)

		LoadOutputData(False)
		OutputData = tempData

		Cursor.Current = Cursors.Default
		LST_ShowParameters.SelectedItems.Clear()
		LST_UnusedParameters.SelectedItems.Clear()
		BTN_OK.Focus()
	End Sub

	Private Sub LST_ShowParameters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_ShowParameters.Click
		' Clicking one list clears the other list's selection. Loading is held True so that the
		' other list's SelectedIndexChanged handler returns instead of clearing this list in turn.
		Loading = True
		LST_UnusedParameters.SelectedIndices.Clear()
		Loading = False
	End Sub

	Private Sub LST_UnusedParameters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_UnusedParameters.Click
		Loading = True
		LST_ShowParameters.SelectedIndices.Clear()
		Loading = False

	End Sub

	Private Sub LST_UnusedParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_UnusedParameters.DoubleClick
		BTN_Add_Click(sender, e)
	End Sub

	Private Sub LST_ShowParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_ShowParameters.DoubleClick
		BTN_Remove_Click(sender, e)
	End Sub

	Private Sub OPT_RowColOrder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_RowColOrder0.CheckedChanged, OPT_RowColOrder1.CheckedChanged

	End Sub

	Private Sub OPT_RangeRowColOrder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_RangeRowColOrder0.CheckedChanged, OPT_RangeRowColOrder1.CheckedChanged

	End Sub

	''' <summary>
	''' Disables every tab page, then re-enables only the one just selected.
	''' </summary>
	Private Sub TAB_OutputControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_OutputControl.SelectedIndexChanged
		Dim i As Integer

		For i = 0 To TAB_OutputControl.TabPages.Count - 1
			TAB_OutputControl_Page(i).Enabled = False
		Next i

		TAB_OutputControl_Page(TAB_OutputControl.SelectedIndex).Enabled = True

	End Sub

	Private Sub LST_ShowParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_ShowParameters.SelectedIndexChanged
		Dim tempUnits As String

		' Also guards against re-entry. Clearing the other list's selection below raises its
		' handler, which then returns at once.
		If Loading = True Then Exit Sub

		Loading = True
		LST_UnusedParameters.SelectedIndices.Clear()

		' The units combo and description are filled only for a single selection. With a multiple
		' selection or none, the labels are hidden and emptied and the units combo is emptied.
		If LST_ShowParameters.SelectedIndices.Count = 1 Then
			Dim index As Integer
			index = LST_ShowParameters.AFTListSelectedValue
			' The current units are the second tab-separated field of the item text, and they are
			' passed so that LoadParamComboBox can preselect them.
			If index > 0 AndAlso PropOutputParams(index).UsesUnits Then
				tempUnits = LST_ShowParameters.AFTListSelectedNameText.Split(ControlChars.Tab)(1)
			Else
				tempUnits = EMPTY_VALUE
			End If
			LoadParamComboBox(CMB_ParamUnits, LST_ShowParameters.AFTListSelectedValue, tempUnits)
			UpdateParamDescription(LST_ShowParameters.AFTListSelectedValue)
		Else
			LBL_ResultsHeader.Visible = False
			LBL_ResultsHeaderText.Text = ""
			LBL_ShortName.Visible = False
			LBL_ShortNameText.Text = ""
			LBL_Description.Visible = False
			LBL_DescriptionText.Text = ""
			CMB_ParamUnits.BindStart()
			CMB_ParamUnits.BindEnd()
		End If
		Loading = False
	End Sub

	Private Sub LST_UnusedParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_UnusedParameters.SelectedIndexChanged
		Dim outputIndex As Integer

		If Loading = True Then Exit Sub

		Loading = True
		LST_ShowParameters.SelectedIndices.Clear()

		' Parameters in the unused list are offered no units here; only their description is
		' shown.
		If LST_UnusedParameters.SelectedIndices.Count = 1 Then
			outputIndex = LST_UnusedParameters.AFTListSelectedValue
			CMB_ParamUnits.BindStart()
			CMB_ParamUnits.BindEnd()
			UpdateParamDescription(outputIndex)
		Else
			LBL_ResultsHeader.Visible = False
			LBL_ResultsHeaderText.Text = ""
			LBL_ShortName.Visible = False
			LBL_ShortNameText.Text = ""
			LBL_Description.Visible = False
			LBL_DescriptionText.Text = ""
			CMB_ParamUnits.BindStart()
			CMB_ParamUnits.BindEnd()
		End If
		Loading = False

	End Sub

	Private Sub BTN_MoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MoveUp.Click
		With LST_ShowParameters
			' Does nothing when nothing is selected or the first selected item is already at the
			' top. This keeps every target index at 0 or above.
			If (.SelectedIndices.Count = 0) OrElse .SelectedIndices(0) = 0 Then Exit Sub

			Dim Count As Integer = .SelectedIndices.Count - 1
			Dim cur(Count) As Integer
			Dim nxt(Count) As Integer
			Dim tempList(Count) As RENVEVIAListItem
			For i As Integer = 0 To Count
				cur(i) = .SelectedIndices(i)
				nxt(i) = cur(i) - 1
				tempList(i) = .AFTList(cur(i))
			Next
			' Moves are done top-down, each item going one place up. For example, with [A,B,C,D]
			' and C and D selected, the result is [A,C,D,B], and the selection moves to indexes 1
			' and 2.
			For i As Integer = 0 To Count
				.AFTList.Remove(tempList(i))
				.AFTList.Insert(nxt(i), tempList(i))
			Next
			.SelectedIndices.Clear()
			For i As Integer = 0 To Count
				.SelectedIndices.Add(nxt(i))
			Next
		End With
	End Sub

	Private Sub BTN_MoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MoveDown.Click
		With LST_ShowParameters
			' Does nothing when nothing is selected or the last selected item is already at the
			' bottom. This keeps every target index inside the list.
			If (.SelectedIndices.Count = 0) OrElse .SelectedIndices(.SelectedIndices.Count - 1) = .AFTList.Count - 1 Then Exit Sub

			Dim Count As Integer = .SelectedIndices.Count - 1
			Dim cur(Count) As Integer
			Dim nxt(Count) As Integer
			Dim tempList(Count) As RENVEVIAListItem
			For i As Integer = 0 To Count
				cur(i) = .SelectedIndices(i)
				nxt(i) = cur(i) + 1
				tempList(i) = .AFTList(cur(i))
			Next
			' Moves are done bottom-up so that an item already moved does not block the next one.
			' For example, with [A,B,C,D] and B and C selected, the result is [A,D,B,C].
			For i As Integer = Count To 0 Step -1
				.AFTList.Remove(tempList(i))
				.AFTList.Insert(nxt(i), tempList(i))
			Next
			.SelectedIndices.Clear()
			For i As Integer = 0 To Count
				.SelectedIndices.Add(nxt(i))
			Next
		End With
	End Sub

	''' <summary>
	''' SelectionChangeCommitted fires only for a user's choice, not when LoadParamComboBox sets the
	''' combo. The chosen units are written into the shown item's text, where Transfer_OutputData
	''' later reads them.
	''' </summary>
	Private Sub CMB_ParamUnits_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_ParamUnits.SelectionChangeCommitted
		Dim index As Integer
		Dim tempParam As COutputParam

		If EXE_Mode Then On Error Resume Next

		If LST_ShowParameters.SelectedIndices.Count = 1 Then
			index = LST_ShowParameters.AFTListSelectedValue
			tempParam = PropOutputParams(index)
			If tempParam.UsesUnits Then
				LST_ShowParameters.AFTListChangeNameText(LST_ShowParameters.SelectedIndex, tempParam.OutputCtrlName & vbTab & Trim(CMB_ParamUnits.AFTListSelectedNameText))
			End If
			tempParam = Nothing
		End If
	End Sub

	' Handle the image previews which help to give the user a visual cue 
	Private Sub ChangePreviewImage(ByVal InputModeIndex As Integer)
		' The preview resource name is built from a prefix, the option index, the short-names
		' CheckState and the wrap-headers CheckState. For example, option 1 with short names
		' unchecked and wrapping checked gives "SinglePointPreview101".
		Dim RowColOrder As Integer
		Dim ShortNames As Integer
		Dim WrapHeaders As Integer
		Dim ImageName As String

		If (InputModeIndex = 0) Then
			RowColOrder = GetOption(OPT_RowColOrder)
			ShortNames = CType(CHK_ShortNames(InputModeIndex).CheckState, Integer)
			WrapHeaders = CType(CHK_WrapHeaders(InputModeIndex).CheckState, Integer)
			ImageName = "SinglePointPreview"
			ImageName &= RowColOrder.ToString
			ImageName &= ShortNames.ToString
			ImageName &= WrapHeaders.ToString

			PIC_SinglePointPreview.Image = CType(My.Resources.ResourceManager.GetObject(ImageName), System.Drawing.Image)
		ElseIf (InputModeIndex = 1) Then
			RowColOrder = GetOption(OPT_RangeRowColOrder)
			ShortNames = CType(CHK_ShortNames(InputModeIndex).CheckState, Integer)
			WrapHeaders = CType(CHK_WrapHeaders(InputModeIndex).CheckState, Integer)
			ImageName = "RangePreview"
			ImageName &= RowColOrder.ToString
			ImageName &= ShortNames.ToString
			ImageName &= WrapHeaders.ToString

			PIC_RangePreview.Image = CType(My.Resources.ResourceManager.GetObject(ImageName), System.Drawing.Image)
		End If
	End Sub

	''' <summary>
	''' Any change to the single-point controls redraws only the single-point preview.
	''' RangeSettingChanged does the same for the range controls.
	''' </summary>
	Private Sub SinglePointSettingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ShortNames0.CheckedChanged, CHK_WrapHeaders0.CheckedChanged, OPT_RowColOrder0.CheckedChanged, OPT_RowColOrder1.CheckedChanged
		ChangePreviewImage(0)
	End Sub

	Private Sub RangeSettingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ShortNames1.CheckedChanged, CHK_WrapHeaders1.CheckedChanged, OPT_RangeRowColOrder0.CheckedChanged, OPT_RangeRowColOrder1.CheckedChanged
		ChangePreviewImage(1)
	End Sub

End Class
