Partial Class CFluid

    'The following group of variables are used for alumina slurries using
    '   the Jalbelia correlations

    ''' <summary>
    ''' Sets the pure-fluid and solids densities, pure-fluid viscosity, solid mass and volume
    ''' fractions, mixture density, terminal and w velocities, and drag coefficients. InputPressure
    ''' and InputTemperature are only read here. When EXE_Mode is set, a statement that raises an
    ''' error is skipped and execution continues, so that field keeps its earlier value.
    ''' </summary>
    Friend Sub SetSolidFractions(ByRef InputPressure As Single, ByRef InputTemperature As Single)
        'This procedure computes various quantities including solids concentrations given fluid concentrations

        If EXE_Mode Then On Error Resume Next

        'Declare variables
        Dim TorneviaFlag As Integer
        Dim MassFluid As Single     'Mass of pure fluid
        Dim MassSolids As Single    'Mass of solids
        Dim Pressure As Double      'Pressure and temperature of fluids
        Dim Temperature As Double
        Dim FluidTemperature As Single
        Dim SolidTempDegC As Single 'Temperature of solids (deg. C)
        Dim Temp As Single          'A temporary variable used for various purposes
        Dim VolumeFluid As Single   'Volume of pure fluid
        Dim VolumeSolids As Single  'Volume of solids

        ' The no-solids path leaves both fractions, the solids density and all velocities at 0,
        ' and the mixture density equal to the fluid density. Cd50 and Cd85 are not changed on
        ' this path, so they keep whatever the last call left.
        If NumSolidsAdded = 0 Or mvarFluidSolid Is Nothing Then
            'This fluid has no solids added

            'Define the volume fractions to be 0
            SolidMassFraction = 0.0#
            SolidVolFraction = 0.0#

            'Compute the terminal velocity of the fluid considered without adding any solids

            'Determine the fluid type and get the density of the fluid
            FluidTemperature = InputTemperature

            Select Case FluidType
                Case 1, 5

                    'Set the fluid density
                    If UnitsExist(DensityUnits) Then
                        ' Dividing lbm/ft3 by 0.06242796548856326 gives kg/m3, e.g. 62.43 lbm/ft3
                        ' becomes about 1000 kg/m3. Every density in this method is brought to
                        ' kg/m3 the same way.
                        DensityPureFluid = GetDensityValue(FluidTemperature, False) * Convert_To_lbm_ft3(DensityUnits) / 0.06242796548856326
                    Else
                        DensityPureFluid = 0.0#
                    End If

                    'Set the fluid viscosity
                    If UnitsExist(ViscosityUnits) Then
                        'Set the viscosity
                        ViscosityPureFluid = GetViscosityValue(FluidTemperature, False) * Convert_To_lbm_p_sec_ft(ViscosityUnits) * Convert_From_lbm_p_sec_ft("Pa-sec")
                    Else
                        ViscosityPureFluid = 0.0#
                    End If

                Case 4
                    Pressure = InputPressure
                    Temperature = InputTemperature
                    ' Density is divided and viscosity multiplied by the same factors as above, so
                    ' these results are handled as lbm/ft3 and lbm/(ft-s).
                    DensityPureFluid = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcDensity, _
                        Pressure, Temperature, -1, False, 1)
                    DensityPureFluid = DensityPureFluid / 0.06242796548856326

                    ViscosityPureFluid = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcViscosity, _
                        Pressure, Temperature, -1, False, 1)
                    ViscosityPureFluid = ViscosityPureFluid * Convert_From_lbm_p_sec_ft("Pa-sec")

                Case 2, 3
                    Pressure = InputPressure
                    Temperature = InputTemperature
                    DensityPureFluid = AFTGetTorneviaPropertyPT(2, Pressure, Temperature, 0, TorneviaFlag, 0, False, 1)
                    DensityPureFluid = DensityPureFluid / 0.06242796548856326

                    ViscosityPureFluid = AFTGetTorneviaPropertyPT(6, Pressure, Temperature, 0, TorneviaFlag, 0, False, 1)
                    ' A zero viscosity from the first call is retried once with the sixth argument
                    ' set to 1. A second zero stays 0.
                    If ViscosityPureFluid = 0 Then
                        ViscosityPureFluid = AFTGetTorneviaPropertyPT(6, Pressure, Temperature, 0, TorneviaFlag, 1, False, 1)
                    End If
                    ViscosityPureFluid = ViscosityPureFluid * Convert_From_lbm_p_sec_ft("Pa-sec")

                Case 6, 7
                    Pressure = InputPressure
                    Temperature = InputTemperature

                    ' Outside settling mode, fluid types 6 and 7 keep the density and viscosity
                    ' from before this call. This path reads the composition of ProjectFluid(1),
                    ' not RefPropComposition of this object.
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        'Compute density and viscosity
                        DensityPureFluid = GetProperty_FromPT(RefProp.DynamicPropertyEnum.Density, Pressure, Temperature, _
                            SystemData.ProjectFluid(1).RefPropComposition, SystemData.TorneviaPhase)
                        ViscosityPureFluid = GetProperty_FromPT(RefProp.DynamicPropertyEnum.Viscosity, Pressure, Temperature, _
                            SystemData.ProjectFluid(1).RefPropComposition, SystemData.TorneviaPhase)
                    End If
            End Select

            'Define the solids density
            DensitySolids = 0.0#

            'Define the mixture density
            DensityMixture = DensityPureFluid

            'Define the particle terminal velocities
            Vt50 = 0.0#
            Vt85 = 0.0#

            'Define the particle w-velocities
            w50 = 0.0#
            w85 = 0.0#

        Else


            ' Only mvarFluidSolid is used. NumSolidsAdded is compared with 0 only and never
            ' selects among several solids.
            FluidTemperature = InputTemperature

            'This fluid has at least one solid
            Select Case FluidType
            Case 1, 5

                    'Get the density
                    DensityPureFluid = GetDensityValue(FluidTemperature, False) * Convert_To_lbm_ft3(DensityUnits) / 0.06242796548856326

                    'Get the viscosity
                    ViscosityPureFluid = GetViscosityValue(FluidTemperature, False) _
                        * Convert_To_lbm_p_sec_ft(ViscosityUnits) * Convert_From_lbm_p_sec_ft("Pa-sec")

                Case 4
                    Pressure = InputPressure
                    Temperature = InputTemperature
                    DensityPureFluid = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcDensity, _
                        Pressure, Temperature, -1, False, 1)
                    DensityPureFluid = DensityPureFluid / 0.06242796548856326

                    ViscosityPureFluid = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcViscosity, _
                        Pressure, Temperature, -1, False, 1)
                    ViscosityPureFluid = ViscosityPureFluid * Convert_From_lbm_p_sec_ft("Pa-sec")

            Case 2, 3
                    Pressure = InputPressure
                    Temperature = InputTemperature
                    DensityPureFluid = AFTGetTorneviaPropertyPT(2, Pressure, Temperature, 0, TorneviaFlag, 0, False, 1)
                    DensityPureFluid = DensityPureFluid / 0.06242796548856326

                    ViscosityPureFluid = AFTGetTorneviaPropertyPT(6, Pressure, Temperature, 0, TorneviaFlag, 0, False, 1)
                    If ViscosityPureFluid = 0 Then
                        ViscosityPureFluid = AFTGetTorneviaPropertyPT(6, Pressure, Temperature, 0, TorneviaFlag, 1, False, 1)
                    End If
                    ViscosityPureFluid = ViscosityPureFluid * Convert_From_lbm_p_sec_ft("Pa-sec")

            ' With solids, fluid types 6 and 7 are computed in every slurry mode and use this
            ' object's own RefPropComposition.
            Case 6, 7
                Pressure = InputPressure
                Temperature = InputTemperature

                        'Compute density and viscosity
                DensityPureFluid = GetProperty_FromPT(RefProp.DynamicPropertyEnum.Density, Pressure, Temperature, _
                    RefPropComposition, SystemData.TorneviaPhase)
                ViscosityPureFluid = GetProperty_FromPT(RefProp.DynamicPropertyEnum.Viscosity, Pressure, Temperature, _
                    RefPropComposition, SystemData.TorneviaPhase)
        End Select

            'Compute the solids temperature and convert to deg C
            If UnitsExist(TemperatureUnits) Then
                ' The solid density correlation takes deg C. Without known temperature units, the
                ' fluid temperature is passed unconverted.
                SolidTempDegC = ConvertTemperature(FluidTemperature, TemperatureUnits, "deg. C")
            Else
                SolidTempDegC = FluidTemperature
            End If

            DensitySolids = mvarFluidSolid.GetDensityValue(SolidTempDegC) * Convert_To_lbm_ft3(mvarFluidSolid.DensityUnits) / 0.06242796548856326

            'Depending on the concentration type, compute other volume and mass factors and fractions
            Select Case SolidConcentrationType
                ' Basis is one volume of mixture. A g/L value equals kg/m3, so with kg/m3
                ' densities the concentration is the solids mass per cubic metre.
                ' SolidConcentrationUnits is not applied for this type.
                Case conctypeEnum.conctypeGramsPerLiter
                    'Concentration is specified in mass of solid per volume of fluid-solid mixture
                    MassSolids = SolidConcentration
                    VolumeSolids = MassSolids / DensitySolids
                    VolumeFluid = 1 - VolumeSolids
                    MassFluid = VolumeFluid * DensityPureFluid
                    SolidMassFraction = MassSolids / (MassSolids + MassFluid)
                    ' E.g. 300 g/L, solids 2500 and fluid 1000 kg/m3: VolumeSolids 0.12, MassFluid
                    ' 880, mass fraction 300/1180 = 0.254, volume fraction 0.12.
                    SolidVolFraction = VolumeSolids / (VolumeSolids + VolumeFluid)
                ' Basis is one volume of mixture, with the fraction converted to a decimal first.
                Case conctypeEnum.conctypeVolFraction
                    'Concentration is specified in volume fraction of solids
                    VolumeSolids = SolidConcentration * Convert_To_Decimal(SolidConcentrationUnits)
                    MassSolids = VolumeSolids * DensitySolids
                    VolumeFluid = 1 - VolumeSolids
                    MassFluid = VolumeFluid * DensityPureFluid
                    ' E.g. 20 % with 2500 and 1000 kg/m3: MassSolids 500, MassFluid 800, mass
                    ' fraction 500/1300 = 0.385.
                    SolidMassFraction = MassSolids / (MassSolids + MassFluid)
                    SolidVolFraction = VolumeSolids
                ' Basis is one mass of mixture, so fluid volume comes from mass divided by
                ' density.
                Case conctypeEnum.conctypeMassFraction
                    'Concentration is specified in mass fraction of solids
                    MassSolids = SolidConcentration * Convert_To_Decimal(SolidConcentrationUnits)
                    VolumeSolids = MassSolids / DensitySolids
                    MassFluid = 1 - MassSolids
                    VolumeFluid = MassFluid / DensityPureFluid
                    SolidMassFraction = MassSolids
                    ' E.g. mass fraction 0.3 with 2500 and 1000 kg/m3: volumes 0.00012 and 0.0007,
                    ' volume fraction 0.00012/0.00082 = 0.146.
                    SolidVolFraction = VolumeSolids / (VolumeSolids + VolumeFluid)
                ' SolidConcentrationUnits is not applied here. E.g. ratio 0.5 gives mass fraction
                ' 0.5/1.5 = 0.333.
                Case conctypeEnum.conctypeSolidsRatio
                    'Concentration is specified as the ratio of solids mass to fluid mass
                    SolidMassFraction = SolidConcentration / (SolidConcentration + 1)
                    MassFluid = 1 - SolidMassFraction
                    VolumeSolids = SolidMassFraction / DensitySolids
                    VolumeFluid = MassFluid / DensityPureFluid
                    SolidVolFraction = VolumeSolids / (VolumeSolids + VolumeFluid)
            End Select

            'Initialize the velocities and drag coefficients
            Vt50 = 0.0#
            ' Zeroing first means a skipped drag or w calculation below leaves 0, not a value from
            ' an earlier call.
            Vt85 = 0.0#
            Cd50 = 0.0#
            Cd85 = 0.0#
            w50 = 0.0#
            w85 = 0.0#

            ' Volume-weighted, so both densities and SolidVolFraction must already be set. E.g.
            ' 0.12 of 2500 in 1000 gives 880 + 300 = 1180 kg/m3.
            DensityMixture = DensityPureFluid * (1 - SolidVolFraction) + DensitySolids * SolidVolFraction

            'Compute the terminal velocities (w velocities) and the drag on the particles
            Vt50 = GetSolidTerminalVelocity(mvarFluidSolid.d50Meters)
            Vt85 = GetSolidTerminalVelocity(mvarFluidSolid.d85Meters)

            ' From weight less buoyancy equal to drag at terminal velocity. E.g. d 0.0001 m,
            ' density difference 1500, fluid 1000 kg/m3, Vt 0.01 m/s gives Cd 5.886/0.3 = 19.6. A
            ' zero velocity skips this to avoid dividing by zero, leaving Cd at 0.
            If Vt50 > 0 Then
                Cd50 = 4 * mvarFluidSolid.d50Meters * _
                    (DensitySolids - DensityPureFluid) * 9.81 / (3.0 * Vt50 ^ 2 * DensityPureFluid)
            End If
            If Vt85 > 0 Then
                Cd85 = 4 * mvarFluidSolid.d85Meters * _
                    (DensitySolids - DensityPureFluid) * 9.81 / (3.0 * Vt85 ^ 2 * DensityPureFluid)
            End If

            'Compute the w velocities
            If (DensitySolids - DensityPureFluid) > 0 Then
                ' The cube root of (density difference x g x viscosity / fluid density squared)
                ' has units of m/s. E.g. 1500, 9.81, 0.001 Pa-s and 1000 kg/m3 give 1.47e-5, cube
                ' root 0.0245, times 2.7 = 0.066 m/s.
                Temp = 2.7 * ((DensitySolids - DensityPureFluid) * 9.81 * ViscosityPureFluid / DensityPureFluid ^ 2) ^ (1.0# / 3.0#)
            Else
                ' A zero or negative density difference skips the cube root, since a fractional
                ' power of a negative base gives NaN. The constant 2.7 is then used as it stands.
                Temp = 2.7
            End If

            ' w stays 0 whenever the matching terminal velocity is not positive. E.g. Vt50 0.01
            ' with the 0.066 term above gives w50 = 0.075.
            If Vt50 > 0 Then
                w50 = 0.9 * Vt50 + Temp
            End If
            If Vt85 > 0 Then
                w85 = 0.9 * Vt85 + Temp
            End If

        End If

    End Sub
    ''' <summary>
    ''' Returns liquor viscosity in Pa-sec at TempDegC, which is only read. UseOldJalbeliaProps
    ''' selects the built-in correlation or the library call. The library's Double result is passed
    ''' through its string form to the project's CSingle.
    ''' </summary>
    Private Function CalcBayerViscosity(ByRef TempDegC As Single) As Single
        'This function computes the viscosity of the Jalbelia suspension at TempDegC in deg. C

        If EXE_Mode Then On Error Resume Next

        'Declare variables
        Dim MassFracAlumina As Single   'Mass fraction of alumina
        Dim Temp As Single
        Dim DebugP As String
        Dim BayerUnits As String
        Dim TAgpL As Double
        Dim TCgpL As Double
        Dim Al2O3gpL As Double
        Dim TOCgpL As Double
        Dim Na2SO4gpL As Double
        Dim NaClgpL As Double
        Dim yvalue As Double
        Dim TempC As Double

        ' MassFracAlumina is BayerTA minus BayerTC in g/L, not a dimensionless fraction.
        If UseOldJalbeliaProps Then
            'The user has elected to use the old Jalbelia DLL (linked to Fathom through the CommonCode.dll file)

            'Compute the viscosity after Bayer's correlation
            MassFracAlumina = BayerTA - BayerTC

            Temp = TempDegC + 273.15       'Temperature in K
            Dim Tr As Single    'Reduced temperature

            ' E.g. 25 deg C gives 298.15/647.3 = 0.461.
            Tr = Temp / 647.3              'Note 647.3 is the critical temperature of water in K
            ' Values above 1 become 0.9999, so 1 - Tr cannot go negative under the fractional
            ' power below.
            If Tr > 1 Then
                Tr = 0.9999                 'Cutoff for 0<=Tr<1 for ok high temps
            End If
            ' The lower bound keeps Log(Tr) and the division by Tr ^ 10.07 finite.
            If Tr < 0.0001 Then
                Tr = 0.0001                 'Cutoff for 0<=Tr<1 for ok low temps
            End If

            Dim LnEta As Single     'Natural log of eta: eta is the ratio of
                                    '   the liquid to vapor viscosity of water

            LnEta = -16.173
            LnEta = LnEta + 8.12 * (1 - Tr) ^ 0.68
            LnEta = LnEta + 13.02 * Tr ^ 1.44
            LnEta = LnEta + 0.0000714 / Tr ^ 10.07
            LnEta = LnEta - 8.115 * Math.Log(Tr)

            Dim VisW As Single              'Viscosity of water
            VisW = Math.Exp(LnEta)

            'Based on a published correlation (Trans. Metal Conf, 1998)
            LnEta = 0.596 * BayerTC / Temp
            ' Every concentration term is divided by the kelvin temperature or its square, so
            ' composition effects shrink as temperature rises. With all concentrations 0 the sum
            ' is 0 and the result is the water viscosity alone.
            LnEta = LnEta + 222.2 * BayerTC / Temp ^ 2
            LnEta = LnEta + 2.832 * BayerA / Temp
            LnEta = LnEta - 320.6 * BayerA / Temp ^ 2
            LnEta = LnEta + 1.507 * MassFracAlumina / Temp
            LnEta = LnEta + 0.725 * BayerSO4 / Temp
            LnEta = LnEta + 0.373 * BayerCl / Temp
            LnEta = LnEta + 1850 * BayerTOC / Temp ^ 2

            'Return the value of viscosity in Pa-sec
            CalcBayerViscosity = Math.Exp(LnEta) * VisW
        Else
            'The user is using the new Jalbelia DLL (AHEAProps.dll: fluid library for Jalbelia slurry calculations)

            TempC = TempDegC           'Temperature (Celcius)
            TAgpL = BayerTA            'Total Alumina (g/L)
            TCgpL = BayerTC            'Caustic (g/L)
            Al2O3gpL = BayerA          'Dissolved alumina portion of total alumina concentration (g/L)
            TOCgpL = BayerTOC          'Total organic carbon concentration (g/L)
            Na2SO4gpL = BayerSO4       'Sulfate ion concentration (g/L)
            NaClgpL = BayerCl          'Chloride ion concentration (g/L)

            ' DebugP starts empty, so the text begins with a line break. It is built and written
            ' to file only when GeneralDebugFlag selects Jalbelia properties.
            If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                DebugP = DebugP & vbCrLf & "*** Calling Viscosity DLL ***"
                DebugP = DebugP & vbCrLf & "  TempC     = " & ToSTR(TempC)
                DebugP = DebugP & vbCrLf & "  TAgpL     = " & ToSTR(TAgpL)
                DebugP = DebugP & vbCrLf & "  TCgpL     = " & ToSTR(TCgpL)
                DebugP = DebugP & vbCrLf & "  Al2O3gpL  = " & ToSTR(Al2O3gpL)
                DebugP = DebugP & vbCrLf & "  TOCgpL    = " & ToSTR(TOCgpL)
                DebugP = DebugP & vbCrLf & "  Na2SO4gpL = " & ToSTR(Na2SO4gpL)
                DebugP = DebugP & vbCrLf & "  NaClgpL   = " & ToSTR(NaClgpL)

                'Write the debug message to file
                WriteDebugLineToFile(DebugP, 0, "Jalbelia Property Debug.txt", 7, 0, False)

            End If

            'Initialize the units string
            BayerUnits = "".PadLeft(20)

            'Get the viscosity
            BayerViscosity_F(TempC, TAgpL, TCgpL, Al2O3gpL, _
                             TOCgpL, Na2SO4gpL, NaClgpL, yvalue, BayerUnits)

            ' The returned-value block replaces DebugP rather than appending to it. BayerUnits
            ' went in as 20 spaces, and whatever it holds after the call is written beside the
            ' value.
            If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                'Add to the debug string
                DebugP = "Returned"
                DebugP = DebugP & vbCrLf & "  Viscosity = " & _
                         ToSTR(yvalue) & " " & BayerUnits

                'Write the debug message to file
                WriteDebugLineToFile(DebugP, 0, "Jalbelia Property Debug.txt", 7, 0, False)
            End If

            'Convert the value to floating point
            CalcBayerViscosity = CSingle(ToSTR(yvalue), False, False)
        End If


    End Function
    ''' <summary>
    ''' Returns liquor thermal conductivity at TempDegC, which is only read. It follows the same
    ''' old/new split, debug output and string round trip as CalcBayerViscosity.
    ''' </summary>
    Private Function CalcBayerThermalConductivity(ByRef TempDegC As Single) As Single
        'This function computes the thermal conductivity of the Jalbelia suspension at
        '   TempDegC in deg. C

        If EXE_Mode Then On Error Resume Next

        'Declare variables
        Dim TempK As Single
        Dim Temperr As Single
        Dim condash As Single
        Dim condw As Single
        Dim condbm As Single
        Dim MassFracAlumina As Single   'Mass fraction of alumina

        Dim TempC As Double
        Dim TAgpL As Double
        Dim TCgpL As Double
        Dim Al2O3gpL As Double
        Dim TOCgpL As Double
        Dim Na2SO4gpL As Double
        Dim NaClgpL As Double
        Dim yvalue As Double
        Dim BayerUnits As String
        Dim DebugP As String

        If UseOldJalbeliaProps Then
            'The user has elected to use the old Jalbelia DLL (linked to Fathom through the CommonCode.dll file)

            'Compute the thermal conductivity after Bayer's correlation

            condw = 0.60320187

            ' TA minus TC in g/L, as in CalcBayerViscosity.
            MassFracAlumina = BayerTA - BayerTC

            TempK = TempDegC + 273.15       'Temperature in K
            Temperr = TempK / 647.3       'Note that 647.3 is the critical temperture of water in K
            ' Clamping to 0.9999 keeps 1 - Temperr positive for the division by its 0.3 power
            ' below.
            If Temperr > 1 Then
                Temperr = 0.9999                 'Cutoff for 0<=Temperr<1
            End If
            If Temperr < 0.0001 Then
                Temperr = 0.0001             'Cutoff for 0<=Temperr<1
            End If

            condash = -2.092
            condash = condash - 1.864 * Temperr ^ 1.7
            condash = condash + 4.41 * Temperr ^ 0.4
            ' This term grows as Temperr nears 1. At the clamp, 0.0001 ^ 0.3 = 0.063, so it
            ' subtracts about 0.43.
            condash = condash - 0.027 / (1 - Temperr) ^ 0.3

            ' Composition correction. It is 0 when all concentrations are 0, leaving the water
            ' term unchanged.
            condbm = -0.01 * BayerA / 51
            condbm = condbm + 0.020934 * (BayerTC / 53 - BayerA / 51)
            condbm = condbm - 0.00756 * MassFracAlumina / 106
            condbm = condbm - 0.02 * BayerTOC / 68
            condbm = condbm + 0.001163 * BayerSO4 / 142
            condbm = condbm - 0.005466 * BayerCl / 58.4

            ' Equal to condash x (1 + condbm / condw), so condbm acts as a relative correction
            ' scaled by condw.
            CalcBayerThermalConductivity = condash + (condash / condw) * condbm
        Else
            TempC = TempDegC           'Temperature (Celcius)
            TAgpL = BayerTA            'Total Alumina (g/L)
            TCgpL = BayerTC            'Caustic (g/L)
            Al2O3gpL = BayerA          'Dissolved alumina portion of total alumina concentration (g/L)
            TOCgpL = BayerTOC          'Total organic carbon concentration (g/L)
            Na2SO4gpL = BayerSO4       'Sulfate ion concentration (g/L)
            NaClgpL = BayerCl          'Chloride ion concentration (g/L)

            If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                DebugP = DebugP & vbCrLf & "*** Calling Thermal Conductivity DLL ***"
                DebugP = DebugP & vbCrLf & "  TempC     = " & ToSTR(TempC)
                DebugP = DebugP & vbCrLf & "  TAgpL     = " & ToSTR(TAgpL)
                DebugP = DebugP & vbCrLf & "  TCgpL     = " & ToSTR(TCgpL)
                DebugP = DebugP & vbCrLf & "  Al2O3gpL  = " & ToSTR(Al2O3gpL)
                DebugP = DebugP & vbCrLf & "  TOCgpL    = " & ToSTR(TOCgpL)
                DebugP = DebugP & vbCrLf & "  Na2SO4gpL = " & ToSTR(Na2SO4gpL)
                DebugP = DebugP & vbCrLf & "  NaClgpL   = " & ToSTR(NaClgpL)
                'Write the debug message to file
                WriteDebugLineToFile(DebugP, 0, "Jalbelia Property Debug.txt", 7, 0, False)

            End If

            'Initialize the units string
            BayerUnits = "".PadLeft(20)

            'Get the thermal conductivity
            BayerThermCond_F(TempC, TAgpL, TCgpL, Al2O3gpL, _
                             TOCgpL, Na2SO4gpL, NaClgpL, yvalue, BayerUnits)

            If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                'Add to the debug string
                DebugP = "Returned"
                DebugP = DebugP & vbCrLf & "  Conductivity = " & _
                         ToSTR(yvalue) & " " & BayerUnits

                'Write the debug message to file
                WriteDebugLineToFile(DebugP, 0, "Jalbelia Property Debug.txt", 7, 0, False)
            End If

            'Convert the value to floating point
            CalcBayerThermalConductivity = CSingle(ToSTR(yvalue), False, False)
        End If


    End Function
    ''' <summary>
    ''' Returns liquor specific heat at TempDegC, which is only read, with the same old/new split
    ''' and debug output as the other Bayer functions.
    ''' </summary>
    Private Function CalcBayerSpecificHeat(ByRef TempDegC As Single) As Single
        'This function computes the specific heat of the Jalbelia suspension at TempDegC in deg. C
        If EXE_Mode Then On Error Resume Next

        'Declare variables
        Dim TempK As Single             'Temperature in Kelvin
        Dim Temperr As Single
        Dim Tc As Single
        Dim cpash As Single
        Dim cpw As Single
        Dim MassFracAlumina As Single   'Mass fraction of alumina
        Dim TempC As Double 'Temperature (Celcius)
        Dim TAgpL As Double 'Total Alumina (g/L)
        Dim TCgpL As Double 'Caustic (g/L)
        Dim Al2O3gpL As Double  'Dissolved alumina portion of total alumina concentration (g/L)
        Dim TOCgpL As Double    'Total organic carbon concentration (g/L)
        Dim Na2SO4gpL As Double 'Sulfate ion concentration (g/L)
        Dim NaClgpL As Double   'Chloride ion concentration (g/L)
        Dim yvalue As Double
        Dim BayerUnits As String
        Dim DebugP As String

        If UseOldJalbeliaProps Then
            'The user has elected to use the old Jalbelia DLL (linked to Fathom through the CommonCode.dll file)

            'Compute the specific heat after Bayer's correlation
            MassFracAlumina = BayerTA - BayerTC

            TempK = TempDegC + 273.15   'Temperature in K
            Tc = 647.3                   'Critical temperature for water in K
            Temperr = TempK / Tc
            If Temperr > 1 Then
                Temperr = 0.9999                 'Cutoff for 0<=Temperr<1
            End If
            If Temperr < 0.0001 Then
                Temperr = 0.0001             'Cutoff for 0<=Temperr<1
            End If

            ' The exponent is -0.15 in floating form. The term grows as temperature falls, and the
            ' lower clamp keeps it finite.
            cpw = 2323.73 / Tc * Temperr ^ (-0.15000000000000002)
            cpw = cpw + 1360.5 / Tc * Temperr ^ 4.0#
            cpw = cpw + 1762.0 / Tc * Temperr ^ 19
            ' The negative power of 1 - Temperr grows sharply near the critical point. At the
            ' 0.9999 clamp this term is about 0.0299 x 57500 = 1720.
            cpw = cpw + 19.361 / Tc * (1 - Temperr) ^ (-1.19)

            ' Composition correction added to the water term. It is 0 when all concentrations are
            ' 0.
            cpash = 0.000002971 * BayerTC ^ 2
            cpash = cpash - 0.002826 * BayerTC
            cpash = cpash - 0.001209 * BayerA
            cpash = cpash - 0.00001961 * BayerA ^ 2
            cpash = cpash + 0.00001296 * BayerA * BayerTC
            cpash = cpash - 0.002777 * MassFracAlumina
            cpash = cpash + 0.00001415 * MassFracAlumina * BayerA
            cpash = cpash - 0.004928 * BayerCl
            cpash = cpash - 0.002141 * BayerSO4
            cpash = cpash - 0.003536 * BayerTOC

            CalcBayerSpecificHeat = cpash + cpw
        Else
            TempC = TempDegC           'Temperature (Celcius)
            TAgpL = BayerTA            'Total Alumina (g/L)
            TCgpL = BayerTC            'Caustic (g/L)
            Al2O3gpL = BayerA          'Dissolved alumina portion of total alumina concentration (g/L)
            TOCgpL = BayerTOC          'Total organic carbon concentration (g/L)
            Na2SO4gpL = BayerSO4       'Sulfate ion concentration (g/L)
            NaClgpL = BayerCl          'Chloride ion concentration (g/L)

            If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                DebugP = DebugP & vbCrLf & "*** Calling Specific Heat DLL ***"
                DebugP = DebugP & vbCrLf & "  TempC     = " & ToSTR(TempC)
                DebugP = DebugP & vbCrLf & "  TAgpL     = " & ToSTR(TAgpL)
                DebugP = DebugP & vbCrLf & "  TCgpL     = " & ToSTR(TCgpL)
                DebugP = DebugP & vbCrLf & "  Al2O3gpL  = " & ToSTR(Al2O3gpL)
                DebugP = DebugP & vbCrLf & "  TOCgpL    = " & ToSTR(TOCgpL)
                DebugP = DebugP & vbCrLf & "  Na2SO4gpL = " & ToSTR(Na2SO4gpL)
                DebugP = DebugP & vbCrLf & "  NaClgpL   = " & ToSTR(NaClgpL)

                'Write the debug message to file
                WriteDebugLineToFile(DebugP, 0, "Jalbelia Property Debug.txt", 7, 0, False)
            End If

            'Initialize the units string
            BayerUnits = "".PadLeft(20)

            'Get the specific heat
            BayerSpecHeat_F(TempC, TAgpL, TCgpL, Al2O3gpL, _
                            TOCgpL, Na2SO4gpL, NaClgpL, yvalue, BayerUnits)

            If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                'Write to the debug string
                DebugP = "Returned"
                DebugP = DebugP & vbCrLf & "  Specific Heat = " & _
                         ToSTR(yvalue) & " " & BayerUnits

                'Write the debug message to file
                WriteDebugLineToFile(DebugP, 0, "Jalbelia Property Debug.txt", 7, 0, False)
            End If

            'Convert the value to floating point
            CalcBayerSpecificHeat = CSingle(ToSTR(yvalue), False, False)
        End If


    End Function
    ''' <summary>
    ''' The setter does nothing when the value is unchanged, so NSLScaleIDChange runs only on a real
    ''' change.
    ''' </summary>
    Friend Property NSLScaleID() As Single
        Get
            'Return the inner diameter of the scale pans
            NSLScaleID = mvarNSLScaleID

        End Get
        Set(ByVal value As Single)
            'Set the scale pan inner diameter

            If EXE_Mode Then On Error Resume Next

            'Process only if the value is changing
            If mvarNSLScaleID <> value Then
                ' A zero or negative diameter is stored as 0. NSLScaleIDChange then also replaces
                ' the units with "None" and sets the feet value to 0.
                If value > 0 Then
                    'Set the new scale pan inner diameter
                    mvarNSLScaleID = value
                Else
                    'Set it to 0
                    mvarNSLScaleID = 0.0#
                End If

                'Process the change
                NSLScaleIDChange()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting units while the diameter is 0 or less runs NSLScaleIDChange, which replaces the
    ''' units with "None". Set a positive diameter first, then the units, to get a nonzero
    ''' NSLScaleIDFeet.
    ''' </summary>
    Friend Property NSLScaleIDUnits() As String
        Get
            'Return the value of the units
            NSLScaleIDUnits = mvarNSLScaleIDUnits

        End Get
        Set(ByVal value As String)
            'Set the scale pan diameter units

            If EXE_Mode Then On Error Resume Next

            'Process only if units are changing
            If mvarNSLScaleIDUnits <> value Then
                ' An unrecognised unit string is still stored. NSLScaleIDFeet is then not
                ' recalculated and keeps its earlier value.
                mvarNSLScaleIDUnits = value
            End If

            'Do additional processing to assure consistent units and diameters
            If UnitsExist(mvarNSLScaleIDUnits) Then
                'Process the change
                NSLScaleIDChange()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 until both a positive diameter and known units have been set.
    ''' </summary>
    Friend ReadOnly Property NSLScaleIDFeet() As Single
        Get
            'Return the scale pan inner diameter in feet
            NSLScaleIDFeet = mvarNSLScaleIDFeet
        End Get
    End Property
    ''' <summary>
    ''' This is the only place mvarNSLScaleIDFeet is written. It needs known units and a positive
    ''' diameter; otherwise it resets both the units and the feet value.
    ''' </summary>
    Private Sub NSLScaleIDChange()
        'Update the diameters and make everything consistent
        If UnitsExist(mvarNSLScaleIDUnits) And mvarNSLScaleID > 0 Then
            ' Feet equals the diameter times the factor for its units.
            mvarNSLScaleIDFeet = Convert_To_Feet(mvarNSLScaleIDUnits) * mvarNSLScaleID
        Else
            'A consistent error may have occurred. Set the units to None, and the distance to 0.
            mvarNSLScaleIDUnits = "None"
            ' Resetting the units means a later unit assignment is needed to restore a feet value.
            mvarNSLScaleIDFeet = 0.0#

        End If
    End Sub
    ''' <summary>
    ''' Getter returns 0 for a property type not listed. Only the enthalpy index is range-checked;
    ''' every other index goes straight to its array.
    ''' </summary>
    Friend Property CurveFitConstant(ByVal PropertyType As fluidPropertyTypeEnum, ByVal index As Integer, _
         Optional ByVal CurveIndex As Integer = 1) As Single
        'Get or set a curve fit constant for a property
        'CurveIndex is only valid for fluidPropertyTypeEnum.DensityTable and fluidPropertyTypeEnum.Enthalpy
        'CurveIndex is ignored for all other values of PropertyType
        Get
            'Set default value
            CurveFitConstant = 0.0#

            'Return a specific curve fit constant
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    'Return a bulk modulus constant
                    CurveFitConstant = BulkModulusConstant(index)

                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    'Return a thermal conductivity constant
                    CurveFitConstant = ThermalConductivityConstant(index)

                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    'Return a density constant
                    CurveFitConstant = DensityConstant(index)

                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    'Return a density table curve fit constant
                    CurveFitConstant = DensityTableConstant(CurveIndex, index)

                ' An enthalpy index outside 0 to NumEnthalpyCurveFitConstants - 1 returns 0
                ' instead of reading the array.
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    'Set the constant only if the index represents an allowed value
                    If index >= 0 And index < NumEnthalpyCurveFitConstants Then
                        'Return a enthalpy curve fit constant
                        CurveFitConstant = EnthalpyConstant(CurveIndex, index)
                    End If

                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    'Return a rigidity coefficient constant
                    CurveFitConstant = RigidityCoefConstant(index)

                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    'Return a specific heat constant
                    CurveFitConstant = SpecificHeatConstant(index)

                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    'Return a vapor pressure curve fit constant
                    CurveFitConstant = VaporPressureConstant(index)

                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    'Return a viscosity constant
                    CurveFitConstant = ViscosityConstant(index)

                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    'Return a yield stress constant
                    CurveFitConstant = YieldStressConstant(index)

            End Select
        End Get
        Set(ByVal value As Single)

            'Set the value of the constant
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    'Set a bulk modulus constant
                    BulkModulusConstant(index) = value

                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    'Set a thermal conductivity constant
                    ThermalConductivityConstant(index) = value

                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    'Set a density constant
                    DensityConstant(index) = value

                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    'Set a density table curve fit constant
                    DensityTableConstant(CurveIndex, index) = value

                ' An out-of-range enthalpy index is ignored and nothing is stored.
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    'Set the constant only if the index represents an allowed value
                    If index >= 0 And index < NumEnthalpyCurveFitConstants Then
                        'Set an enthalpy curve fit constant
                        EnthalpyConstant(CurveIndex, index) = value
                    End If

                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    'Set a rigidity coefficient constant
                    RigidityCoefConstant(index) = value

                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    'Set a specific heat constant
                    SpecificHeatConstant(index) = value

                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    'Set a vapor pressure curve fit constant
                    VaporPressureConstant(index) = value

                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    'Set a viscosity constant
                    ViscosityConstant(index) = value

                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    'Set a yield stress constant
                    YieldStressConstant(index) = value

            End Select

        End Set

    End Property
    ''' <summary>
    ''' CurveIndex is not read, so the density table count is the same for every curve. Unlisted
    ''' property types return 0.
    ''' </summary>
    Friend Property NumCurveFitConsts(ByVal PropertyType As fluidPropertyTypeEnum, Optional ByVal CurveIndex As Integer = -1) As Integer
        'Return the number of curve fit constants for a property
        Get
            'Set default value
            NumCurveFitConsts = 0

            'Return the number of constants for the property
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    'Return the number of bulk modulus constants
                    NumCurveFitConsts = NumBulkModulusCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    'Return the number of thermal conductivity constants
                    NumCurveFitConsts = NumThermalConductivityCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    'Return the number of density constants
                    NumCurveFitConsts = NumDensityCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    'Return the number of density table constants
                    NumCurveFitConsts = NumDensityTableCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    'Return the number of enthalpy-pressure curve constants
                    NumCurveFitConsts = NumEnthalpyCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    'Return the number of rigidity coefficient constants
                    NumCurveFitConsts = NumRigidityCoefCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    'Return the number of specific heat constants
                    NumCurveFitConsts = NumSpecificHeatCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    'Return the number of vapor pressure constants
                    NumCurveFitConsts = NumVaporPressureCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    'Return the number of viscosity constants
                    NumCurveFitConsts = NumViscosityCurveFitConstants

                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    'Return the number of yield stress constants
                    NumCurveFitConsts = NumYieldStressCurveFitConstants

            End Select
        End Get
        Set(ByVal Value As Integer)
            Select Case PropertyType

                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    mvarNumBulkModulusCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    mvarNumThermalConductivityCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    mvarNumDensityCurveFitConstants = Value

                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    mvarNumDensityTableCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    mvarNumEnthalpyCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    mvarNumRigidityCoefCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    mvarNumSpecificHeatCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    mvarNumVaporPressureCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    mvarNumViscosityCurveFitConstants = Value
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress

                    mvarNumYieldStressCurveFitConstants = Value
            End Select
        End Set
    End Property
End Class
