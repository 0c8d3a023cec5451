' Members of the system properties dialog that its pieces call and none of them holds.
Partial Friend Class SystemPropertiesForm_Fathom

    ''' <summary>Unchecks the solid property overrides (the viscosity overrides stay).</summary>
    Private Sub ClearOverrides()
        For Each Overridden As CheckBox In {CHK_SolidDensityOverride, CHK_SolidBulkModulusOverride, CHK_SolidD50Override, CHK_SolidD85Override, CHK_SolidMOverride, CHK_SolidTermVelParamOverride}
            Overridden.CheckState = CheckState.Unchecked
        Next
    End Sub

    Private Sub ClearSolidProperties()
        For Each Box As TextBox In SolidPropertyBoxes()
            Box.Text = ""
        Next
    End Sub

    Private Function SolidPropertyBoxes() As TextBox()
        Return {TXT_SolidDensity, TXT_SolidBulkModulus, TXT_SolidD50, TXT_SolidD85, TXT_SolidM, TXT_SolidTermVelParam}
    End Function

    ''' <summary>
    ''' Solid properties are typed in for a user solid, taken from the database (unless overridden)
    ''' for a database solid, and closed with no solids.
    ''' </summary>
    Private Sub ArrangeSolidControlStates()
        Dim Overridden() As CheckBox = {CHK_SolidDensityOverride, CHK_SolidBulkModulusOverride, CHK_SolidD50Override, CHK_SolidD85Override, CHK_SolidMOverride, CHK_SolidTermVelParamOverride}
        Dim Boxes() As TextBox = SolidPropertyBoxes()
        Dim i As Integer
        CMB_SolidName.Enabled = OPT_SolidSource_Database.Checked
        For i = 0 To Boxes.Length - 1
            Overridden(i).Enabled = OPT_SolidSource_Database.Checked
            EnableTextBox(Boxes(i), OPT_SolidSource_User.Checked Or (OPT_SolidSource_Database.Checked And Overridden(i).Checked), True)
        Next
    End Sub

    ''' <summary>1 when the fluid has curve fits for specific heat and thermal conductivity (heat transfer can be modelled), else 0.</summary>
    Private Function HTModel(ByVal Fluid As CFluid) As Integer
        If Fluid Is Nothing Then Return 0
        If Fluid.NumSpecificHeatCurveFitConstants > 0 And Fluid.NumThermalConductivityCurveFitConstants > 0 Then Return TableCurve.HT_Applicable
        Return TableCurve.HT_NotApplicable
    End Function

End Class
