Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Fits curves to data the user enters in a table. It serves two callers:
''' - the fluid database editor (ShowFluidPropertyData / XferFluidDataFromForm): a custom fluid's
'''   name and, against temperature, its density, viscosity, vapour pressure, specific heat and
'''   thermal conductivity, each fitted with a polynomial (fit type -3) of the order chosen;
''' - the system properties' non-Newtonian viscosity model (ShowNSLData / XferNSLDataFromFrom):
'''   shear stress against shear rate, fitted with a power law (tau = K gamma^n, mode 0) or a
'''   Bingham plastic (tau = tau_y + mu_p gamma, mode 1).
''' Row 0 of the grid holds the titles, row 1 the units (editable), the rows below the data.
''' </summary>
Friend Class CurveFitConfigurationForm

    Private Const RowUnits As Integer = 1
    Private Const FirstDataRow As Integer = 2
    Private Const NumDataRows As Integer = 30
    ' Columns of the fluid table: temperature, then one per property in PT_ order.
    Private ReadOnly PropertyTitles() As String = {"Density", "Viscosity", "Specific Heat", "Thermal Conductivity", "Vapor Pressure"}
    Private ReadOnly PropertyDefaultUnits() As String = {"lbm/ft3", "centipoise", "Btu/lbm-R", "Btu/hr-ft-R", "psia"}
    Private ReadOnly PropertyIndexes() As Integer = {PT_Density, PT_Viscosity, PT_SpecificHeat, PT_ThermalConductivity, PT_VaporPressure}
    Private Const PointsShownFromFit As Integer = 11

    Private NSLMode As Integer = -1

    ''' <summary>
    ''' Sets the form up for a custom fluid. For an edit (EditMode True) the fluid's name and units
    ''' are shown, and its fits evaluated at points across its temperature range give the table.
    ''' </summary>
    Friend Sub ShowFluidPropertyData(ByVal Owner As FluidEditListForm, ByVal Fluid As CFluid, ByVal EditMode As Boolean)
        NSLMode = -1
        Text = If(EditMode, "Edit Fluid Data", "New Fluid")
        SetUpGrid("Temperature", PropertyTitles)
        GRD_Data.set_TextMatrix(RowUnits, 0, "deg. F")
        For Col As Integer = 1 To PropertyTitles.Length
            GRD_Data.set_TextMatrix(RowUnits, Col, PropertyDefaultUnits(Col - 1))
        Next
        CMB_Order.SelectedIndex = 2
        If Not EditMode Then Exit Sub
        With Fluid
            TXT_FluidName.Text = .FluidName
            GRD_Data.set_TextMatrix(RowUnits, 0, .TemperatureUnits)
            Dim Units() As String = {.DensityUnits, .ViscosityUnits, .SpecificHeatUnits, .ThermalConductivityUnits, .VaporPressureUnits}
            For Col As Integer = 1 To Units.Length
                If Not String.IsNullOrEmpty(Units(Col - 1)) Then GRD_Data.set_TextMatrix(RowUnits, Col, Units(Col - 1))
            Next
            For Point As Integer = 0 To PointsShownFromFit - 1
                Dim T As Single = .MinTemp + (.MaxTemp - .MinTemp) * Point / (PointsShownFromFit - 1)
                Dim Row As Integer = FirstDataRow + Point
                GRD_Data.set_TextMatrix(Row, 0, ToSTR(T))
                Dim Values() As Single = {.GetDensityValue(T, False), .GetViscosityValue(T, False), .GetSpecificHeatValue(T, False), .GetThermalConductivityValue(T, False), .GetVaporPressureValue(T)}
                Dim FitTypes() As Integer = {.DensityCurveFitType, .ViscosityCurveFitType, .SpecificHeatCurveFitType, .ThermalConductivityCurveFitType, .VaporPressureCurveFitType}
                For Col As Integer = 1 To Values.Length
                    If FitTypes(Col - 1) <> 0 Then GRD_Data.set_TextMatrix(Row, Col, ToSTR(Values(Col - 1)))
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Writes the name, units, temperature range and fitted constants into the editor's
    ''' CurrentFluidObj, a standard (type 1) fluid with temperature as its variable. A property
    ''' with too few points for the order keeps no fit.
    ''' </summary>
    Friend Sub XferFluidDataFromForm(ByVal Owner As FluidEditListForm)
        Dim Temperatures As List(Of Double) = Nothing
        With Owner.CurrentFluidObj
            .FluidName = TXT_FluidName.Text.Trim
            .FluidType = 1
            .IndependentVariableType = 0
            .TemperatureUnits = GRD_Data.get_TextMatrix(RowUnits, 0)
            .DensityUnits = GRD_Data.get_TextMatrix(RowUnits, 1)
            .ViscosityUnits = GRD_Data.get_TextMatrix(RowUnits, 2)
            .SpecificHeatUnits = GRD_Data.get_TextMatrix(RowUnits, 3)
            .ThermalConductivityUnits = GRD_Data.get_TextMatrix(RowUnits, 4)
            .VaporPressureUnits = GRD_Data.get_TextMatrix(RowUnits, 5)
            Dim MinT As Double = Double.MaxValue, MaxT As Double = Double.MinValue
            For Col As Integer = 1 To PropertyTitles.Length
                Dim X As New List(Of Double), Y As New List(Of Double)
                ReadColumns(Col, X, Y)
                Dim Constants() As Double = FitPolynomial(X, Y, Order)
                If Constants Is Nothing Then Continue For
                For Each T As Double In X
                    MinT = Math.Min(MinT, T) : MaxT = Math.Max(MaxT, T)
                Next
                Select Case PropertyIndexes(Col - 1)
                    Case PT_Density
                        .DensityCurveFitType = CT_Polynomial
                        For i As Integer = 0 To Constants.Length - 1 : .DensityConstant(i) = CSng(Constants(i)) : Next
                    Case PT_Viscosity
                        .ViscosityCurveFitType = CT_Polynomial
                        For i As Integer = 0 To Constants.Length - 1 : .ViscosityConstant(i) = CSng(Constants(i)) : Next
                    Case PT_SpecificHeat
                        .SpecificHeatCurveFitType = CT_Polynomial
                        For i As Integer = 0 To Constants.Length - 1 : .SpecificHeatConstant(i) = CSng(Constants(i)) : Next
                    Case PT_ThermalConductivity
                        .ThermalConductivityCurveFitType = CT_Polynomial
                        For i As Integer = 0 To Constants.Length - 1 : .ThermalConductivityConstant(i) = CSng(Constants(i)) : Next
                    Case PT_VaporPressure
                        .VaporPressureCurveFitType = CT_Polynomial
                        For i As Integer = 0 To Constants.Length - 1 : .VaporPressureConstant(i) = CSng(Constants(i)) : Next
                End Select
            Next
            If MaxT >= MinT Then
                .MinTemp = CSng(MinT)
                .MaxTemp = CSng(MaxT)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets the form up for the rheological data of the system properties: Mode 0 power law,
    ''' 1 Bingham plastic. The table starts from the dialog's data.
    ''' </summary>
    Friend Sub ShowNSLData(ByVal Owner As SystemPropertiesForm_Fathom, ByVal Mode As Integer)
        NSLMode = Mode
        Text = If(Mode = 0, "Power Law Curve Fit", "Bingham Plastic Curve Fit")
        LBL_FluidName.Visible = False
        TXT_FluidName.Visible = False
        LBL_Order.Visible = False
        CMB_Order.Visible = False
        SetUpGrid("Shear Rate", {"Shear Stress"})
        GRD_Data.set_TextMatrix(RowUnits, 0, "1/sec")
        GRD_Data.set_TextMatrix(RowUnits, 1, "Pa")
        With Owner.LocalRheologicalData
            If .NumDataPoints > NumDataRows Then GRD_Data.Rows = FirstDataRow + .NumDataPoints
            For Row As Integer = 1 To .NumDataPoints
                GRD_Data.set_TextMatrix(FirstDataRow + Row - 1, 0, ToSTR(.XValue(Row)))
                GRD_Data.set_TextMatrix(FirstDataRow + Row - 1, 1, ToSTR(.YValue(Row, 1)))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Keeps the table as the dialog's rheological data and puts the fitted constants in its
    ''' viscosity model boxes: power law K (Pa-sec^n) and n, or Bingham plastic viscosity (Pa-sec)
    ''' and yield stress (Pa). The shear stress is taken in Pa and the shear rate in 1/sec.
    ''' </summary>
    Friend Sub XferNSLDataFromFrom(ByVal Owner As SystemPropertiesForm_Fathom, ByVal Mode As Integer)
        Dim X As New List(Of Double), Y As New List(Of Double)
        ReadColumns(1, X, Y)
        With Owner.LocalRheologicalData
            .ClearAllXYData()
            .XUnits = GRD_Data.get_TextMatrix(RowUnits, 0)
            .YUnits(1) = GRD_Data.get_TextMatrix(RowUnits, 1)
            For i As Integer = 0 To X.Count - 1
                .AddXYData(CSng(X(i)), CSng(Y(i)), 1, 0, False)
            Next
        End With
        Dim Constants() As Double
        If Mode = 0 Then
            ' ln tau = ln K + n ln gamma, over the points where both are positive.
            Dim LnX As New List(Of Double), LnY As New List(Of Double)
            For i As Integer = 0 To X.Count - 1
                If X(i) > 0 And Y(i) > 0 Then LnX.Add(Math.Log(X(i))) : LnY.Add(Math.Log(Y(i)))
            Next
            Constants = FitPolynomial(LnX, LnY, 1)
            If Constants Is Nothing Then Exit Sub
            Owner.TXT_ViscModelValue_K.Text = ToSTR(CSng(Math.Exp(Constants(0))))
            Owner.TXT_ViscModelValue_n.Text = ToSTR(CSng(Constants(1)))
        Else
            Constants = FitPolynomial(X, Y, 1)
            If Constants Is Nothing Then Exit Sub
            Owner.TXT_ViscModelValue_K.Text = ToSTR(CSng(Constants(1)))
            Owner.TXT_ViscModelValue_n.Text = ToSTR(CSng(Constants(0)))
            Change_ComboBox_ListIndex(Owner.CMB_ViscModelUnits_n, "Pa")
        End If
        Change_ComboBox_ListIndex(Owner.CMB_ViscModelUnits_K, "Pa-sec")
    End Sub

    Private ReadOnly Property Order() As Integer
        Get
            Return CMB_Order.SelectedIndex + 1
        End Get
    End Property

    Private Sub SetUpGrid(ByVal XTitle As String, ByVal YTitles() As String)
        With GRD_Data
            .Cols = YTitles.Length + 1
            .Rows = FirstDataRow + NumDataRows
            .FixedRows = 1
            .FixedCols = 0
            .set_TextMatrix(0, 0, XTitle)
            For Col As Integer = 1 To YTitles.Length
                .set_TextMatrix(0, Col, YTitles(Col - 1))
            Next
        End With
    End Sub

    ''' <summary>The rows whose column 0 and column Col both hold numbers.</summary>
    Private Sub ReadColumns(ByVal Col As Integer, ByVal X As List(Of Double), ByVal Y As List(Of Double))
        For Row As Integer = FirstDataRow To GRD_Data.Rows - 1
            Dim XValue, YValue As Double
            If Double.TryParse(GRD_Data.get_TextMatrix(Row, 0), XValue) AndAlso Double.TryParse(GRD_Data.get_TextMatrix(Row, Col), YValue) Then
                X.Add(XValue)
                Y.Add(YValue)
            End If
        Next
    End Sub

    ''' <summary>A fluid needs a name and, like every fit, enough points for its order.</summary>
    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_OK.Click
        Dim X As New List(Of Double), Y As New List(Of Double)
        ReadColumns(1, X, Y)
        Dim Needed As Integer = If(NSLMode < 0, Order + 1, 2)
        If NSLMode < 0 AndAlso TXT_FluidName.Text.Trim = "" Then
            MsgBox("Enter a name for the fluid.", MsgBoxStyle.Exclamation, Text)
        ElseIf X.Count < Needed Then
            MsgBox("Enter at least " & Needed & " data points in the first property column.", MsgBoxStyle.Exclamation, Text)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

End Class
