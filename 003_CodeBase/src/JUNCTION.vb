''' <summary>
''' The junction module of the pipe-network program: the interfaces through which it and the host
''' reach the junction edit dialogs (their junction object, usage, jump targets and the controls
''' they share).
''' </summary>
Module JUNCTION

    ''' <summary>What every junction edit dialog shows the junction code.</summary>
    Friend Interface iCommonJunctionForm
        ReadOnly Property cBTN_Constants() As Button
        ReadOnly Property cCHK_DefaultIconSize() As CheckBox
        ReadOnly Property cCHK_DisplayName() As CheckBox
        ReadOnly Property cCHK_DisplayNumber() As CheckBox
        ReadOnly Property cCHK_ElevationSame() As CheckBox
        ReadOnly Property cCMB_BaseAreaType() As AFTComboBox
        ReadOnly Property cCMB_CustomList() As AFTComboBox
        ReadOnly Property cCMB_ElevationUnits() As AFTComboBox
        ReadOnly Property cCMB_IconSize() As AFTComboBox
        ReadOnly Property cCMB_InitialPressureUnits() As AFTComboBox
        ReadOnly Property cCMB_InitialTemperatureUnits() As AFTComboBox
        ReadOnly Property cCMB_Name() As AFTComboBox
        ReadOnly Property cCMB_UserBaseAreaUnits() As AFTComboBox
        Property cCurrentJctIndex() As Integer
        ReadOnly Property cFormJCTObj() As CJctCommon
        Property cFormUsage() As specwinUsageEnum
        ReadOnly Property cFRM_Icon() As GroupBox
        ReadOnly Property cIMG_Icon() As PictureBox
        Property cJumpToJctIndex() As Integer
        Property cJumpToPipeIndex() As Integer
        ReadOnly Property cLBL_ConnectedPipe_Downstream() As Label
        ReadOnly Property cLBL_ConnectedPipe_Upstream() As Label
        ReadOnly Property cLBL_IconSize() As Label
        ReadOnly Property cLBL_InitialTemperature() As Label
        ReadOnly Property cLBL_Loss() As Label
        ReadOnly Property cOPT_ApplyTransientIgnore() As RadioButton
        ReadOnly Property cOPT_ApplyTransientInfinitePipe() As RadioButton
        ReadOnly Property cOPT_ApplyTransientNone() As RadioButton
        ReadOnly Property cOPT_InitialPressureHead() As RadioButton
        ReadOnly Property cOPT_InitialPressurePressure() As RadioButton
        ReadOnly Property cOPT_SpecialCondition_Alt1() As RadioButton
        ReadOnly Property cOPT_SpecialCondition_Alt2() As RadioButton
        ReadOnly Property cOPT_SpecialCondition_None() As RadioButton
        Property cRawDataFileName() As String
        Sub cSetupFormBeforeLoad()
        Sub cShowCustomJctEdit(ByRef CustomIndex As Integer)
        ReadOnly Property cTab_Specs() As RENVEVIATabPage
        ReadOnly Property cTXT_BaseArea() As TextBox
        ReadOnly Property cTXT_DesignFactorJct() As TextBox
        ReadOnly Property cTXT_Elevation() As TextBox
        ReadOnly Property cTXT_ElevationOut() As TextBox
        ReadOnly Property cTXT_InitialPressure() As TextBox
        ReadOnly Property cTXT_InitialTemperature() As TextBox
        ReadOnly Property cTXT_JctNumber() As TextBox
        ReadOnly Property cTXT_Loss() As TextBox
        ReadOnly Property cTXT_Notes() As TextBox
        ReadOnly Property cTXT_UserBaseArea() As TextBox
    End Interface

    ''' <summary>What a junction dialog with transient data and events adds.</summary>
    Friend Interface iCommonJunctionTransientform
        Inherits iCommonJunctionForm
        ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient() As Button
        ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient() As Button
        ReadOnly Property cBTN_EditTransGrid_FirstTransient() As Button
        ReadOnly Property cBTN_EditTransGrid_SecondTransient() As Button
        ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient() As Button
        ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As Button
        ReadOnly Property cBTN_ShowGraph_FirstTransient() As Button
        ReadOnly Property cBTN_ShowGraph_SecondTransient() As Button
        ReadOnly Property cCHK_RepeatTransient_FirstTransient() As CheckBox
        ReadOnly Property cCHK_RepeatTransient_SecondTransient() As CheckBox
        ReadOnly Property cCMB_EventFirstLocation_FirstEvent() As AFTComboBox
        ReadOnly Property cCMB_EventFirstLocation_SecondEvent() As AFTComboBox
        ReadOnly Property cCMB_EventFirstObject_FirstEvent() As AFTComboBox
        ReadOnly Property cCMB_EventFirstObject_SecondEvent() As AFTComboBox
        ReadOnly Property cCMB_EventOperator_FirstEvent() As AFTComboBox
        ReadOnly Property cCMB_EventOperator_SecondEvent() As AFTComboBox
        ReadOnly Property cCMB_EventParameter_FirstEvent() As AFTComboBox
        ReadOnly Property cCMB_EventParameter_SecondEvent() As AFTComboBox
        ReadOnly Property cCMB_EventSecondLocation_FirstEvent() As AFTComboBox
        ReadOnly Property cCMB_EventSecondLocation_SecondEvent() As AFTComboBox
        ReadOnly Property cCMB_EventSecondObject_FirstEvent() As AFTComboBox
        ReadOnly Property cCMB_EventSecondObject_SecondEvent() As AFTComboBox
        ReadOnly Property cCMB_EventValueUnits_FirstEvent() As AFTComboBox
        ReadOnly Property cCMB_EventValueUnits_SecondEvent() As AFTComboBox
        ReadOnly Property cCMB_TransientModel() As AFTComboBox
        ReadOnly Property cFRM_EventTab_First() As Panel
        ReadOnly Property cFRM_EventTab_Second() As Panel
        ReadOnly Property cFRM_FailureTransientTab_ClosingTransient() As Panel
        ReadOnly Property cFRM_FailureTransientTab_OpeningTransient() As Panel
        ReadOnly Property cFRM_TransientTab_FirstTransient() As Panel
        ReadOnly Property cFRM_TransientTab_SecondTransient() As Panel
        ReadOnly Property cGRD_FailureTransientData_ClosingTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ReadOnly Property cGRD_FailureTransientData_OpeningTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ReadOnly Property cGRD_TransientData_FirstTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ReadOnly Property cGRD_TransientData_SecondTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ReadOnly Property cLBL_EventFirstObject_FirstEvent() As Label
        ReadOnly Property cLBL_EventFirstObject_SecondEvent() As Label
        ReadOnly Property cLBL_EventParameter_FirstEvent() As Label
        ReadOnly Property cLBL_EventParameter_SecondEvent() As Label
        ReadOnly Property cLBL_EventSecondObject_FirstEvent() As Label
        ReadOnly Property cLBL_EventSecondObject_SecondEvent() As Label
        ReadOnly Property cLBL_EventValue_FirstEvent() As Label
        ReadOnly Property cLBL_EventValue_SecondEvent() As Label
        ReadOnly Property cLBL_Operator_FirstEvent() As Label
        ReadOnly Property cLBL_Operator_SecondEvent() As Label
        ReadOnly Property cOPT_AbsoluteTransient_Absolute() As RadioButton
        ReadOnly Property cOPT_AbsoluteTransient_Relative() As RadioButton
        ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute() As RadioButton
        ReadOnly Property cOPT_AbsoluteTransientFailure_Relative() As RadioButton
        ReadOnly Property cOPT_ApplyTransient_Ignore() As RadioButton
        ReadOnly Property cOPT_ApplyTransient_None() As RadioButton
        ReadOnly Property cOPT_ApplyTransient_NoReflections() As RadioButton
        ReadOnly Property cOPT_StartTransient_DualCyclic() As RadioButton
        ReadOnly Property cOPT_StartTransient_DualSequential() As RadioButton
        ReadOnly Property cOPT_StartTransient_Single() As RadioButton
        ReadOnly Property cOPT_StartTransient_Time() As RadioButton
        ReadOnly Property cTAB_Event_FirstEvent() As RENVEVIATabPage
        ReadOnly Property cTAB_Event_SecondEvent() As RENVEVIATabPage
        ReadOnly Property cTAB_FailureTransientData_ClosingTransient() As RENVEVIATabPage
        ReadOnly Property cTAB_FailureTransientData_OpeningTransient() As RENVEVIATabPage
        ReadOnly Property cTAB_TransientData_FirstTransient() As RENVEVIATabPage
        ReadOnly Property cTAB_TransientData_SecondTransient() As RENVEVIATabPage
        ReadOnly Property cTXT_EventValue_FirstEvent() As TextBox
        ReadOnly Property cTXT_EventValue_SecondEvent() As TextBox
    End Interface

    ''' <summary>A junction dialog that edits a custom junction of the library in its own way.</summary>
    Friend Interface iOverrideCustomJctEditForm
        ReadOnly Property cCHK_DefaultIconSize() As CheckBox
        ReadOnly Property cCHK_DisplayName() As CheckBox
        ReadOnly Property cCHK_DisplayNumber() As CheckBox
        ReadOnly Property cCHK_ElevationSame() As CheckBox
        ReadOnly Property cCMB_CustomList() As AFTComboBox
        ReadOnly Property cCMB_ElevationUnits() As AFTComboBox
        ReadOnly Property cCMB_IconSize() As AFTComboBox
        ReadOnly Property cCMB_InitialPressureUnits() As AFTComboBox
        ReadOnly Property cCMB_InitialTemperatureUnits() As AFTComboBox
        ReadOnly Property cCMB_Name() As AFTComboBox
        Property cCurrentJctIndex() As Integer
        ReadOnly Property cFormJCTObj() As CJctCommon
        ReadOnly Property cFRM_Icon() As GroupBox
        ReadOnly Property cIMG_Icon() As PictureBox
        ReadOnly Property cLBL_IconSize() As Label
        ReadOnly Property cLBL_InitialTemperature() As Label
        ReadOnly Property cOPT_ApplyTransientIgnore() As RadioButton
        ReadOnly Property cOPT_ApplyTransientNone() As RadioButton
        ReadOnly Property cOPT_InitialPressureHead() As RadioButton
        ReadOnly Property cOPT_InitialPressurePressure() As RadioButton
        Sub cShowCustomJctEdit(ByRef LocalParentForm As Form, ByRef CustomIndex As Integer)
        ReadOnly Property cTab_Specs() As RENVEVIATabPage
        ReadOnly Property cTXT_DesignFactorJct() As TextBox
        ReadOnly Property cTXT_Elevation() As TextBox
        ReadOnly Property cTXT_ElevationOut() As TextBox
        ReadOnly Property cTXT_InitialPressure() As TextBox
        ReadOnly Property cTXT_InitialTemperature() As TextBox
        ReadOnly Property cTXT_JctNumber() As TextBox
        ReadOnly Property cTXT_Notes() As TextBox
    End Interface

    ''' <summary>
    ''' Fills the combo (BindStart to BindEnd) with the junctions of type JctType other than the one
    ''' numbered ExcludeNumber ("J2 (Name)"), each item holding its index in JctObj.
    ''' </summary>
    Friend Sub LoadJctsIntoCombo(ByVal Combo As AFTComboBox, ByVal JctType As Integer, ByVal Unused1 As Boolean, ByVal ExcludeNumber As Integer, ByVal Unused2 As Boolean, ByVal Unused3 As Boolean, ByVal Unused4 As Boolean, ByVal Unused5 As Boolean)
        Combo.BindStart()
        For i As Integer = 1 To MaxJctIndex
            If JctObj(i) IsNot Nothing AndAlso JctObj(i).JctType = JctType AndAlso JctObj(i).Number <> ExcludeNumber Then
                Combo.AFTListAdd(JctObj(i).NumberAndName(True), i)
            End If
        Next
        Combo.BindEnd()
    End Sub

    ''' <summary>Fills the combo with the junction types by name, each item holding its type number.</summary>
    Friend Sub LoadJctTypes(ByVal Combo As AFTComboBox, ByVal Unused As Boolean)
        Combo.BindStart()
        For Each JctType As Integer In [Enum].GetValues(GetType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum)).Cast(Of Integer)().Distinct()
            Combo.AFTListAdd(JunctionTypeText(JctType), JctType)
        Next
        Combo.BindEnd()
    End Sub

    ''' <summary>Fills the initial pressure units: length units for a head (Kind 0) or pressure units (Kind 1).</summary>
    Friend Sub LoadInitialPressureUnits(ByVal Kind As Integer, ByVal Combo As AFTComboBox, ByVal Unused As Boolean)
        If Kind = 0 Then
            Load_Length_Units(Combo)
        Else
            Load_Pressure_Units(Combo)
        End If
    End Sub

    ''' <summary>
    ''' Sets ErrorFlag when the junction number typed in the dialog is not a whole number above 0 or
    ''' another junction of the model already has it.
    ''' </summary>
    Friend Sub ChkJctNum(ByVal Dialog As iCommonJunctionForm, ByRef ErrorFlag As Boolean)
        Dim Number As Integer
        If Not Integer.TryParse(Dialog.cTXT_JctNumber.Text.Trim, Number) OrElse Number < 1 Then
            ErrorFlag = True
            Exit Sub
        End If
        For i As Integer = 1 To MaxJctIndex
            If i <> Dialog.cCurrentJctIndex AndAlso JctObj(i) IsNot Nothing AndAlso JctObj(i).Number = Number Then ErrorFlag = True
        Next
    End Sub

    ''' <summary>"Rectangular Sharp", "V Notch Sharp" or "Cipolletti": the weir type's name in words.</summary>
    Friend Function GetWeirTypeText(ByVal WeirType As WeirTypeEnum) As String
        Return NameInWords([Enum].GetName(GetType(WeirTypeEnum), WeirType))
    End Function

    Friend Function GetWeirEquationText(ByVal WeirEquation As WeirEquationEnum) As String
        Return NameInWords([Enum].GetName(GetType(WeirEquationEnum), WeirEquation))
    End Function

    Private Function NameInWords(ByVal Name As String) As String
        If Name Is Nothing Then Return "None"
        Return System.Text.RegularExpressions.Regex.Replace(Name, "(?<=[a-z])(?=[A-Z])", " ")
    End Function

End Module
