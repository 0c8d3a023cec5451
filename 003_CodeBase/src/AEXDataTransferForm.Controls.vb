' Moves pump data between the model and an XML pump datasheet, in either import or export mode.
' ShowImportPump and ShowExportPump set the mode and show the form, and SetControls branches on
' that mode. SetControls shows the matching tab and fills labels with red placeholders when no
' datasheet or no model output is present. OpenDatasheetFile loads the chosen file into the shared
' xmlDoc, while SaveDatasheetFile only records the chosen name in the filename label. The
' max-suction search reads the selected pump's suction pressure from each scenario the user picks,
' keeps the largest in the preferred pressure units, and lists unreadable scenarios in an info
' dialog.
Partial Friend Class AEXDataTransferForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Largest suction pressure found by the last search, in the units held by
	''' MaxSuctionPressureUnits. It is reset to 0 before each search, so only a positive reading can
	''' ever be recorded.
	''' </summary>
	Private MaxSuctionPressure As Object
	Private MaxSuctionPressureUnits As Object

	''' <summary>
	''' Flag ends as 0 when nothing needs restoring (units are "None", the same as LastUsed, or
	''' already active), -1 when the units are not found, and 1 when this call enabled them. If the
	''' status is neither disabled nor normal, Flag keeps its incoming value.
	''' </summary>
	Private Sub CheckAndSetUnits(ByRef Units As String, ByRef FamilyType As Integer, ByRef LastUsed As String, ByRef Flag As Integer)
		'---------------------------------------------------------
		' If units are available and not currently active, select
		' them.  Flag indicates when done so that they may be
		' restored when proessing is complete.
		'---------------------------------------------------------
		Dim UnitIndex As Integer
		Dim UnitStatus As Integer
		If Units = "None" Then
			' Here to skip units with no associated unit system
			Flag = 0
		Else
			' A repeat of the previous units skips the lookup entirely, which is why LastUsed is
			' updated below.
			If Units = LastUsed Then
				' A units change was made last time and the desired
				' units were active.
				Flag = 0
			Else
				' Get index of units
				UnitIndex = GetUnitIndex(FamilyType, Units)
				' An index of zero or less is treated as "units not found".
				If UnitIndex <= 0 Then
					Flag = -1
				Else
					UnitStatus = GetUnitStatus(FamilyType, UnitIndex)
					If UnitStatus = DISABLED_UNIT_STATUS Then
						' The unit system is available but not active
						Flag = 1
						EnableUnits(FamilyType, UnitIndex, False)
					ElseIf UnitStatus = NORMAL_UNIT_STATUS Then
						' The unit system is active
						Flag = 0
					End If
					' This is recorded whenever the units were found, so the next call with the
					' same units returns early with Flag 0.
					LastUsed = Units
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Returns True only when the dialog is not cancelled and Err.Number is zero. On success only
	''' the label changes, to the name chosen in FORMMDI.CMDialogSave. The dialog starts from the
	''' current filename when a datasheet is loaded, otherwise from the *.xml pattern.
	''' </summary>
	Private Function SaveDatasheetFile() As Boolean
		'---------------------------------------------------------
		' Displays standard Windows dialog class to specify
		' datasheet save file name.
		'---------------------------------------------------------
		Dim ErrNum As Integer
		Dim DataString As String
		Dim CMDialogInitName As String
		If PumpDatasheetIsLoaded Then
			CMDialogInitName = LBL_PumpDatasheetFilename.Text
		Else
			CMDialogInitName = "*.xml"
		End If

		If COMMON.DisplaySaveFileDialog("Save Pump Datasheet As", "Pump Datasheet (*.xml)|*.xml|All (*.*)|*.*",
										".xml", CMDialogInitName, Me, Nothing, True) = DialogResult.Cancel Then
			SaveDatasheetFile = False
		ElseIf Err.Number Then
			SaveDatasheetFile = False
			DataString = "The following error occurred while saving the file:" & vbCrLf & vbCrLf & "".PadLeft(6)
			ErrNum = Err.Number
			DataString = DataString & WORKMOD.CMDialogErrorCheck(ErrNum)
			' The saved code is put back, so Err.Number still reports the failure after the
			' message text is built.
			Err.Number = ErrNum
			COMMON.ShowMessage(DataString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
		Else
			LBL_PumpDatasheetFilename.Text = FORMMDI.CMDialogSave.FileName
			SaveDatasheetFile = True
		End If
	End Function

	''' <summary>
	''' On cancel or error, the label shows the load prompt and False is returned. Success replaces
	''' xmlDoc with a fresh document read from the chosen file, and the label turns blue.
	''' </summary>
	Private Function OpenDatasheetFile() As Boolean
		Dim ErrNum As Integer
		Dim DataString As String

		If COMMON.DisplayOpenFileDialog("Open Pump Datasheet", "Pump Datasheet (*.xml)|*.xml|All (*.*)|*.*",
										".xml", "*.xml", Me, Nothing) = DialogResult.Cancel Then
			LBL_PumpDatasheetFilename.Text = "A Pump datasheet must be loaded in order to transfer datasheet information."
			OpenDatasheetFile = False
		ElseIf Err.Number Then
			OpenDatasheetFile = False
			LBL_PumpDatasheetFilename.Text = "A Pump datasheet must be loaded in order to transfer datasheet information."
			DataString = "The following error occurred while opening the file:" & vbCrLf & vbCrLf & "".PadLeft(6)
			ErrNum = Err.Number
			DataString = DataString & WORKMOD.CMDialogErrorCheck(ErrNum)
			Err.Number = ErrNum
			COMMON.ShowMessage(DataString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
		Else
			xmlDoc = New DatasheetDocument()
			' Both settings are made before Load because they govern how Load reads the file.
			xmlDoc.XmlResolver = Nothing
			xmlDoc.PreserveWhitespace = True
			xmlDoc.Load(FORMMDI.CMDialogOpen.FileName)
			LBL_PumpDatasheetFilename.Text = FORMMDI.CMDialogOpen.FileName
			LBL_PumpDatasheetFilename.ForeColor = Color.Blue
			OpenDatasheetFile = True
		End If
	End Function

	''' <summary>
	''' Always returns True.
	''' </summary>
	Private Function SetControls() As Boolean
		Select Case AEXPumpTransferFormUsage
			Case AEXPumpTransferEnum.IMPORT_PUMP_AEX
				TAB_Import.Visible = True
				TAB_Export.Visible = False
				If Not PumpDatasheetIsLoaded Then
					BTN_OK.Enabled = False
					LBL_ProjectNumberData.Text = "Unspecified"
					LBL_ProjectNumberData.ForeColor = Color.Red
					LBL_ItemTagNumberData.Text = "Unspecified"
					LBL_ItemTagNumberData.ForeColor = Color.Red
					LBL_FluidNameData.Text = "Unspecified"
					LBL_FluidNameData.ForeColor = Color.Red
					LBL_SpecificGravityData.Text = "Unspecified"
					LBL_SpecificGravityData.ForeColor = Color.Red
					LBL_VaporPressureData.Text = "Unspecified"
					LBL_VaporPressureData.ForeColor = Color.Red
					LBL_ViscosityData.Text = "Unspecified"
					LBL_ViscosityData.ForeColor = Color.Red
					LBL_RatedCapacityData.Text = "Unspecified"
					LBL_RatedCapacityData.ForeColor = Color.Red
					LBL_RatedHeadCurveDataAvailable.Text = "Unspecified"
					LBL_RatedHeadCurveDataAvailable.ForeColor = Color.Red
					LBL_RatedEffCurveDataAvailable.Text = "Unspecified"
					LBL_RatedEffCurveDataAvailable.ForeColor = Color.Red
					LBL_RatedNPSHCurveDataAvailable.Text = "Unspecified"
					LBL_RatedNPSHCurveDataAvailable.ForeColor = Color.Red
				Else
					BTN_OK.Enabled = True
				End If
				OPT_AnalysisCase_Rated.Checked = True
				' The handler is called directly because setting Checked to a value it already has
				' raises no CheckedChanged event, and its work must still run.
				OPT_AnalysisCase_Rated_CheckedChanged(OPT_AnalysisCase_Rated, New System.EventArgs())
			Case AEXPumpTransferEnum.EXPORT_PUMP_AEX
				TAB_Import.Visible = False
				TAB_Export.Visible = True
				' In export mode, OK is enabled only when a datasheet is loaded.
				If PumpDatasheetIsLoaded Then
					BTN_OK.Enabled = True
				Else
					BTN_OK.Enabled = False
				End If
				If COMPDATA.OutputData.IsThereOutput = False Then
					LBL_RatedSuctionPressureData.Text = "No Output Available"
					LBL_RatedSuctionPressureData.ForeColor = Color.Red
					LBL_RatedDifferentialHeadData.Text = "No Output Available"
					LBL_RatedDifferentialHeadData.ForeColor = Color.Red
					LBL_RatedHydraulicPowerData.Text = "No Output Available"
					LBL_RatedHydraulicPowerData.ForeColor = Color.Red
					LBL_RatedNPSHAData.Text = "No Output Available"
					LBL_RatedNPSHAData.ForeColor = Color.Red
				Else
					' Real output replaces the "No Output Available" placeholders with rated
					' values from the model.
					GetRatedModelData()
				End If
				' The max-suction labels are reset only when no search result exists, so a
				' previous result survives a refresh.
				If Not SpecifiedMaxSuctionScenario Then
					LBL_SelectSearchScenarios.Text = "Unspecified"
					LBL_SelectSearchScenarios.ForeColor = Color.Red
					LBL_MaxSuctionPressureData.Text = "Unspecified"
					LBL_MaxSuctionPressureData.ForeColor = Color.Red
				End If
				LBL_MaxSuctionSearchError.Visible = False
		End Select
		SetControls = True
	End Function


	Friend Sub ShowImportPump()
		AEXPumpTransferFormUsage = AEXPumpTransferEnum.IMPORT_PUMP_AEX
		Me.Text = " Import AEX Pump Data"
		Me.Show()
	End Sub

	Friend Sub ShowExportPump()
		AEXPumpTransferFormUsage = AEXPumpTransferEnum.EXPORT_PUMP_AEX
		Me.Text = " Export AEX Pump Data"
		Me.Show()
	End Sub

	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		' References to the datasheet are dropped so none outlives the form.
		xmlDoc = Nothing
		xmlNode = Nothing
		Me.Close()
	End Sub

	Private Sub BTN_FindMaxSuction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_FindMaxSuction.Click
		Dim SearchOK As Boolean
		Dim EmbeddedScenario As Integer
		Dim SelectScenarioForm As SelectScenarioForm
		Dim txtMsg() As String
		Dim NumberOfMessages As Integer
		Dim DisplayErrors As Boolean
		Dim PumpNumber As Integer
		Dim InfoDialog As InfoForm
		Dim Scenario As Integer
		Dim MaxPump As Single
		Dim OldCursor As System.Windows.Forms.Cursor

		' Old selections are cleared first, because the loop below processes every selected
		' scenario.
		ScenarioMgr.ClearSelectedScenarios()

		SelectScenarioForm = New SelectScenarioForm
		SelectScenarioForm.ShowDialog(Me)
		If SelectScenarioForm.DialogResult = DialogResult.Cancel Then
			Exit Sub
		End If
		With ScenarioMgr
			' txtMsg is used from index 1 upward, with index 0 left empty. NumberOfMessages always
			' equals the last filled index, and each new message grows the array by one with ReDim
			' Preserve.
			ReDim txtMsg(3)
			txtMsg(1) = " "
			txtMsg(2) = "Unable to read the output files for the following scenarios:"
			txtMsg(3) = " "
			NumberOfMessages = 3
			DisplayErrors = False
			' The result is reset so a search that finds nothing cannot keep an earlier maximum.
			MaxSuctionPressure = 0.0#
			SpecifiedMaxSuctionScenario = False
			For EmbeddedScenario = 1 To .NumberOfSelectedScenarios
				PumpNumber = CMB_SelectPump.AFTListSelectedValue()
				MaxPump = GetSpecificDataFromTransFile(.SelectedScenario(EmbeddedScenario), TransObjTypeEnum.TransObjTypeJct, JctObj(PumpNumber).Number, 1, 0.0#, 0, PumpNumber)
				' A value below the one returned by GetSpecialOutputFlags(0, True) means the
				' output could not be read. That scenario's path is added to the message list and
				' it is left out of the maximum.
				If MaxPump < GetSpecialOutputFlags(0, True) Then
					DisplayErrors = True
					NumberOfMessages = NumberOfMessages + 1
					ReDim Preserve txtMsg(NumberOfMessages)
					txtMsg(NumberOfMessages) = ScenarioMgr.Scenario(.SelectedScenario(EmbeddedScenario)).FullPath
				Else
					' The value is converted from psia to the preferred units before the
					' comparison, so the stored maximum and its label share units. For example,
					' readings of 50, 80 and 65 keep 80 and record the second selected scenario.
					MaxPump = ConvertPressure(MaxPump, "psia", ParameterData.PreferredUnits(ParameterTypeEnum.PressureParameter), -1)
					If MaxPump > MaxSuctionPressure Then
						MaxSuctionPressure = MaxPump
						MaxSuctionPressureUnits = ParameterData.PreferredUnits(ParameterTypeEnum.PressureParameter)
						Scenario = ScenarioMgr.SelectedScenario(EmbeddedScenario)
						SpecifiedMaxSuctionScenario = True
					End If
				End If
			Next EmbeddedScenario
		End With
		If SpecifiedMaxSuctionScenario Then
			LBL_SelectSearchScenarios.Text = ScenarioMgr.Scenario(Scenario).FullPath
			LBL_SelectSearchScenarios.ForeColor = Color.Blue
			' Shown to four decimals, so 80 displays as "80.0000" followed by the unit name.
			LBL_MaxSuctionPressureData.Text = Format(MaxSuctionPressure, "#0.0000") & " " & ParameterData.PreferredUnits(ParameterTypeEnum.PressureParameter)
			LBL_MaxSuctionPressureData.ForeColor = Color.Blue
			' Some scenarios failed while others succeeded, so a note explains that the maximum
			' comes from the rest.
			If DisplayErrors Then
				NumberOfMessages = NumberOfMessages + 1
				ReDim Preserve txtMsg(NumberOfMessages)
				txtMsg(NumberOfMessages) = " "
				NumberOfMessages = NumberOfMessages + 1
				ReDim Preserve txtMsg(NumberOfMessages)
				txtMsg(NumberOfMessages) = "Maximum Suction Pressure was selected from the remaining scenarios."
			End If
		Else
			' Nothing usable was found, which includes the case of no selected scenarios.
			' SetControls therefore resets the labels to red "Unspecified", and the errors are
			' always shown.
			SearchOK = SetControls()
			DisplayErrors = True
			NumberOfMessages = NumberOfMessages + 1
			ReDim Preserve txtMsg(NumberOfMessages)
			txtMsg(NumberOfMessages) = " "
			NumberOfMessages = NumberOfMessages + 1
			ReDim Preserve txtMsg(NumberOfMessages)
			txtMsg(NumberOfMessages) = "Unable to find Maximum Suction Pressure. Errors reading scenario outputs. Please check the scenario results."
		End If
		If DisplayErrors Then
			' The cursor is switched to the default while the modal dialog is open and restored
			' afterward.
			OldCursor = Windows.Forms.Cursor.Current
			Windows.Forms.Cursor.Current = Cursors.Default
			InfoDialog = New InfoForm
			With InfoDialog
				' The help topic is assigned only if the dialog does not already have one.
				If .HelpTopic = 0 Then .HelpTopic = 521
				.Text = "Max Suction Pressure Search Status"
				.LBL_Header.Text = "Max Suction Pressure Search Status Messages:"
				.ShowDataWithArray(0, 0, txtMsg, NumberOfMessages, True, True)
			End With
			InfoDialog.ShowDialog()
			ReDim txtMsg(1)
			NumberOfMessages = 0
			Windows.Forms.Cursor.Current = OldCursor
			' The error label stays visible after any reported problem, and is hidden only after a
			' fully clean search.
			LBL_MaxSuctionSearchError.Visible = True
		Else
			LBL_MaxSuctionSearchError.Visible = False
		End If
	End Sub

End Class
