' A dialog for entering a new Bayer liquor fluid or editing an existing one. The caller must first
' call ShowNewFluid or ShowEditFluid, which sets FormUsage and prepares the name box;
' ShowEditFluid also fills the value boxes from the fluid. BTN_OK_Click checks the name and then
' the six values in turn, and closes with DialogResult OK only if all pass. The shown code only
' reads the fluid, and the entered values stay in the text boxes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class BayerLiquorEditForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Load sets this to False, and only the Cancel button sets it to True.
	''' </summary>
	Friend Cancelled As Boolean
	
	Private Enum BayerFormUsageEnum
		formusageNew = 0
		formusageEdit = 1
	End Enum
	
	''' <summary>
	''' Without a call to a Show method this keeps its default of formusageNew (0), so the
	''' duplicate-name check in BTN_OK_Click still applies.
	''' </summary>
	Dim FormUsage As BayerFormUsageEnum
	
	Friend Sub ShowEditFluid(ByRef LocalFluid As CFluid)
		'======================================================================================
		'called in the case of editing the Bayer liquor values
		'======================================================================================
		FormUsage = BayerFormUsageEnum.formusageEdit
		With LocalFluid
			If Not EmptyString(.FluidName) Then
				TXT_FluidName.Text = .FluidName
			End If
			' The second argument is False here but True in ShowNewFluid. Because BTN_OK_Click
			' skips the name-clash test in edit mode, an existing fluid's own name is accepted.
			EnableTextBox(TXT_FluidName, False, True, False)
			' Values of zero or below leave their box blank, so a stored 0 appears the same as no
			' value.
			If .BayerTA > 0 Then
				TXT_BayerTA.Text = ToSTR(.BayerTA)
			End If
			If .BayerTC > 0 Then
				TXT_BayerTC.Text = ToSTR(.BayerTC)
			End If
			If .BayerA > 0 Then
				TXT_BayerA.Text = ToSTR(.BayerA)
			End If
			If .BayerCl > 0 Then
				TXT_BayerCl.Text = ToSTR(.BayerCl)
			End If
			If .BayerSO4 > 0 Then
				TXT_BayerSO4.Text = ToSTR(.BayerSO4)
			End If
			If .BayerTOC > 0 Then
				TXT_BayerTOC.Text = ToSTR(.BayerTOC)
			End If
		End With
		
		'center the form
		CenterForm(Me)
		
	End Sub
	
	Friend Sub ShowNewFluid()
		'======================================================================================
		'called in the case of entering the Bayer Liquor values
		'======================================================================================
		FormUsage = BayerFormUsageEnum.formusageNew
		
		EnableTextBox(TXT_FluidName, True, True, False)
		
		'center the form
		CenterForm(Me)
		
	End Sub
	
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		'cancels the form
		Cancelled = True
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
		
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		' When EXE_Mode is set, a runtime error in any step moves on to the next statement instead
		' of stopping the handler.
		If EXE_Mode Then On Error Resume Next
		
		Dim tmpstr As String
		Dim CanClose As Boolean
		
		CanClose = True
		tmpstr = ""
		
		'[look through the enabled boxes and make sure that values have been entered
		If EmptyString(TXT_FluidName.Text) Then
			CanClose = False
			tmpstr = "No name for the fluid was entered."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_FluidName
				If .Enabled And .Visible Then .Focus()
			End With
		ElseIf GetCustomFluidIndex(TXT_FluidName.Text) > 0 And FormUsage = BayerFormUsageEnum.formusageNew Then 
			'check the name of the fluid to make sure it doesn't conflict with an existing fluid ID
			CanClose = False
			tmpstr = "The name of the fluid entered is already used. Please select a different name."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_FluidName
				If .Enabled And .Visible Then .Focus()
			End With
		ElseIf CSingle(TXT_BayerTA.Text, False, False) < 0 Then 
			CanClose = False
			tmpstr = "Please enter a valid 'TA' value."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_BayerTA
				If .Enabled And .Visible Then .Focus()
			End With
		ElseIf CSingle(TXT_BayerTC.Text, False, False) < 0 Then 
			CanClose = False
			tmpstr = "Please enter a valid 'TC' value."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_BayerTC
				If .Enabled And .Visible Then .Focus()
			End With
		ElseIf CSingle(TXT_BayerA.Text, False, False) < 0 Then 
			CanClose = False
			tmpstr = "Please enter a valid 'A' value."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_BayerA
				If .Enabled And .Visible Then .Focus()
			End With
		ElseIf CSingle(TXT_BayerCl.Text, False, False) < 0 Then 
			CanClose = False
			tmpstr = "Please enter a valid 'CL' value."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_BayerCl
				If .Enabled And .Visible Then .Focus()
			End With
		ElseIf CSingle(TXT_BayerSO4.Text, False, False) < 0 Then 
			CanClose = False
			tmpstr = "Please enter a valid 'SO4' value."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_BayerSO4
				If .Enabled And .Visible Then .Focus()
			End With
		ElseIf CSingle(TXT_BayerTOC.Text, False, False) < 0 Then 
			CanClose = False
			tmpstr = "Please enter a valid 'TOC' value."
			ShowMessage(tmpstr, 0, Windows.Forms.MessageBoxIcon.Information, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
			With TXT_BayerTOC
				If .Enabled And .Visible Then .Focus()
			End With
		End If
	
		' If a check failed, the dialog stays open with focus on the offending box, and
		' DialogResult is left unset.
		If CanClose = True Then
			Me.DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		End If
		
	End Sub
	
	Private Sub BayerLiquorEditForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
			'DO NOTHING FOR NOW
		End If
	End Sub
	
	Private Sub BayerLiquorEditForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetFonts(Me)
		' Resetting the flag on Load means a reused form instance does not keep a True value from
		' an earlier Cancel.
		Cancelled = False
	End Sub
End Class
