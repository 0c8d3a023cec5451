Partial Class CFluid
    '*** CP Related Variables
    'This array contains all the data that was originally used to form the fluid
    'it is redimension to zero MDIs the lenght - 1 that contains the data that is used
    'on the Graphs screen. If the user changes the data it replaces these values with
    'the new ones. It only contains the specific data array that was used to form the fluid
    'and not any subsets. For other cases look to the FNaN() function.
    'This array is always of length (1) not zero. It contains the original data.
    '*new*
    '*ends*
    'This is a counter that indicates the last time the fluid information was
    'modified. It does NOT take into account changes done to the solids.
    '*** Steam Calc
    '*** CP Related Variables
    '*** Redwood
    'This is not the best way to work with this data. This variables should be COBJ_NSLScaleData.xxxx but
    'because the NSLScale database
    '*new*
    'ends*
    '##################################################
    '##################################################
    'SOLIDS
    '##################################################
    '##################################################
    Private Function GetSolidTerminalVelocity(ByRef SolidDiameter As Single) As Single
        'This function returns the solid terminal velocity
        'this particle diameter to be interested (mm) and
        'the solid and fluid densities and the viscosity. The terminal velocity
        'Is the velocity at which the particle would free fall
        '
        'In - SolidDiameter       Solid Diameter                                  in mm
        '
        'Out - GetSolidTerminalVelocity       Particle Terminal Velocity      in m/sec

        Dim DStar As Single
        Dim Uo As Single
        Dim lLogDstar As Single

        'Handle this error in the calling object
        If EXE_Mode Then On Error GoTo ChsErr

        'if it does not have the solid object defined then just exit.
        If mvarFluidSolid Is Nothing Then
            ' Without a solid object the velocity is 0, and no error is raised.
            GetSolidTerminalVelocity = 0
            Exit Function
        End If

        ' A zero or negative diameter returns 0 before any log10 or cube root is taken.
        If SolidDiameter <= 0 Then
            GetSolidTerminalVelocity = 0
            Exit Function
        End If
        ' DStar = d * (rho_f * (rho_s - rho_f) * 9.81 / mu^2)^(1/3), which is dimensionless. When
        ' solids are not denser than the fluid, the cube root has no positive base, so DStar is
        ' pinned to 1.
        If DensitySolids - DensityPureFluid > 0 Then
            DStar = SolidDiameter * (DensityPureFluid * (DensitySolids - DensityPureFluid) * 9.81 / ViscosityPureFluid ^ 2) ^ (1.0# / 3.0#)
        Else
            DStar = 1
        End If
        'Slurry Mode = Jalbelia, Use jalbelia method
        If (SlurryMode() = slurrymodeEnum.slurrymodeJalbelia) Then

            lLogDstar = log10(DStar)

            ' Example: DStar = 1 gives 1/18 - 0.00031234 + ... = 0.05524. The series is used only
            ' up to 3.8.
            If DStar <= 3.8 Then
                'Sigma star = (1/Shape factor) constant
                Uo = DStar ^ 2 / 18 - 0.00031234 * DStar ^ 5 + 0.0000016415 * DStar ^ 8 - 0.0000000007278 * DStar ^ 11
            ElseIf DStar < 7.58 Then
                Dim LogSigmaStar As Single

                ' Example: DStar = 5 gives log10 = 0.699, LogSigmaStar = -0.0159, and Uo = 0.964.
                LogSigmaStar = -1.5446 + 2.9162 * lLogDstar - 1.0432 * lLogDstar ^ 2
                Uo = 10 ^ LogSigmaStar

            ElseIf DStar < 227 Then
                Dim LogSigmaStar As Single
                LogSigmaStar = -1.64758 + 2.94786 * lLogDstar - 1.09703 * lLogDstar ^ 2 + 0.17129 * lLogDstar ^ 3
                Uo = 10 ^ (LogSigmaStar)

            Else
                Dim LogSigmaStar As Single
                LogSigmaStar = 5.18337 - 4.51034 * lLogDstar + 1.687 * lLogDstar ^ 2 - 0.189135 * lLogDstar ^ 3
                Uo = 10 ^ (LogSigmaStar)

            End If

            'Calculated value of the sigma star constant

            If DensitySolids - DensityPureFluid > 0 Then
                ' Uo is dimensionless. Dividing by (rho_f^2 / (mu * (rho_s - rho_f) * 9.81))^(1/3)
                ' converts it to a velocity. Without a positive density difference, Uo is returned
                ' unscaled.
                GetSolidTerminalVelocity = Uo / ((DensityPureFluid ^ 2 / (ViscosityPureFluid * (DensitySolids - DensityPureFluid) * 9.81)) ^ (1 / 3))
            Else
                GetSolidTerminalVelocity = Uo
            End If
        Else
            Dim Sphericity As Single
            Dim APStar As Single
            Dim CDr As Object
            Dim CDs As Single
            'Slurry Mode =|> Jalbelia, Use jalbelia method
            APStar = (math.sqrt((DensitySolids - DensityPureFluid) * 9.81 * SolidDiameter / (6 * DensityPureFluid)))
            ' Particle Reynolds number built from APStar.
            CDr = DensityPureFluid * APStar * SolidDiameter / ViscosityPureFluid
            ' Re of exactly 260 takes this branch. Re of 0 or less, or APStar of 0, leaves CDs at
            ' 0.
            If CDr >= 10 And CDr <= 260 Then
                ' Good for Particle Reynolds Numbers between 10 and 260
                lLogDstar = log10(CDr / 10)
                Dim lLogCDs As Single
                ' lLogDstar is reused here to hold log10(Re / 10). At Re = 260 this gives
                ' 10^0.6273 = 4.24, which matches the constant used above 260, so the curve is
                ' continuous. At Re = 10 it gives 1.61 * APStar.
                lLogCDs = 0.2069 + 0.5 * lLogDstar - 0.158 * lLogDstar ^ 1.72
                CDs = (10 ^ lLogCDs) * APStar
            ElseIf CDr > 260 Then
                ' Valid for Particle Reynolds Numbers greate or equal to 260
                CDs = 4.24 * APStar
            ElseIf CDr > 0 And APStar > 0 Then
                ' Valid for Particle Reynolds Numbers lesser or equal than  260
                CDs = APStar * (CDr / (3 * (1 + 0.08 * CDr ^ 1.2)) + 2.8 / (1 + 30000 * CDr ^ -3.2))
            End If
            'No Slurry mode
            GetSolidTerminalVelocity = CDs
        End If
        ' A positive VoVs is a direct multiplier. A negative VoVs holds a shape factor K as its
        ' absolute value, which is turned into a ratio at this DStar. Zero leaves the velocity of
        ' the largest particle unchanged.
        If mvarFluidSolid.VoVs > 0 Then
            'Returns the settling velocity of the particle sample
            GetSolidTerminalVelocity = mvarFluidSolid.VoVs * GetSolidTerminalVelocity
        ElseIf mvarFluidSolid.VoVs < 0 Then
            ' DStar is computed before the slurry mode branch, so this lookup also gets a value in
            ' the non-Jalbelia path. If solids are not denser than the fluid, that value is 1.
            GetSolidTerminalVelocity = GetVoVsFromShapeFactor(Math.Abs(mvarFluidSolid.VoVs), DStar) * GetSolidTerminalVelocity
        Else
            'Returns the terminal velocity of the largest particle in sample
            GetSolidTerminalVelocity = GetSolidTerminalVelocity
        End If
        Exit Function
' Errors land here only in EXE_Mode. The function then returns whatever was assigned so far, which
' is 0 if nothing was.
ChsErr:
        'Aqui se maneja el error
        Exit Function
    End Function
    ''' <summary>
    ''' Bilinear interpolation in log space over a K (0.1 to 1) by DStar (1 to 100) table. The table
    ''' runs only when the solid's own VoVs is negative; otherwise ShapeFactorK is ignored and VoVs
    ''' is returned. Index 0 of every array is unused. Example: K = 0.3 and DStar = 10 land exactly
    ''' on a grid point and return 0.64.
    ''' </summary>
    Private Function GetVoVsFromShapeFactor(ByRef ShapeFactorK As Single, ByRef dStar As Single) As Single
        'En funcion de shape factor vs Dstar
        Dim VoVsValues(5, 7) As Single
        Dim lKIndex As Integer
        Dim kOrg() As Single
        Dim dStarOrg(7) As Single
        Dim kFraction As Single
        Dim dStarFraction As Single
        Dim XLeftTopValue As Single
        Dim XRightTopValue As Single
        Dim XLeftTopValueIndex As Integer
        Dim XRightTopValueIndex As Integer
        Dim VoVs As Single
        ReDim kOrg(5)
        ReDim dStarOrg(7) ' elemtest num

        'Handle this error in the calling object
        If EXE_Mode Then On Error GoTo ChsErr
        '
        If mvarFluidSolid.VoVs < 0 Then

            kOrg(1) = 0.1
            kOrg(2) = 0.2
            kOrg(3) = 0.3
            kOrg(4) = 0.4
            kOrg(5) = 1

            dStarOrg(1) = 1
            dStarOrg(2) = 3
            dStarOrg(3) = 5
            dStarOrg(4) = 10
            dStarOrg(5) = 20
            dStarOrg(6) = 40
            dStarOrg(7) = 100

            VoVsValues(1, 1) = 0.26
            VoVsValues(1, 2) = 0.28
            VoVsValues(1, 3) = 0.31
            VoVsValues(1, 4) = 0.36
            VoVsValues(1, 5) = 0.35
            VoVsValues(1, 6) = 0.3
            VoVsValues(1, 7) = 0.25

            VoVsValues(2, 1) = 0.41
            VoVsValues(2, 2) = 0.43
            VoVsValues(2, 3) = 0.45
            VoVsValues(2, 4) = 0.5
            VoVsValues(2, 5) = 0.48
            VoVsValues(2, 6) = 0.44
            VoVsValues(2, 7) = 0.4

            VoVsValues(3, 1) = 0.57
            VoVsValues(3, 2) = 0.58
            VoVsValues(3, 3) = 0.6
            VoVsValues(3, 4) = 0.64
            VoVsValues(3, 5) = 0.62
            VoVsValues(3, 6) = 0.58
            VoVsValues(3, 7) = 0.56

            VoVsValues(4, 1) = 0.72
            VoVsValues(4, 2) = 0.72
            VoVsValues(4, 3) = 0.73
            VoVsValues(4, 4) = 0.77
            VoVsValues(4, 5) = 0.75
            VoVsValues(4, 6) = 0.71
            VoVsValues(4, 7) = 0.68

            VoVsValues(5, 1) = 1
            VoVsValues(5, 2) = 1
            VoVsValues(5, 3) = 1
            VoVsValues(5, 4) = 1
            VoVsValues(5, 5) = 1
            VoVsValues(5, 6) = 1
            VoVsValues(5, 7) = 1

            'Start by looking for the indexes of the values of k and dStar
            Dim kLeftIndex As Integer
            Dim kRightIndex As Integer
            Dim dStarLeftIndex As Integer
            Dim dStarRightIndex As Integer
            Dim dStarIndex As Integer
            'First for K
            kLeftIndex = 0
            ' The search finds the first kOrg above K, starting at index 2, so K below 0.2 uses
            ' the 0.1 to 0.2 bracket. K below 0.1 gives a negative kFraction and extrapolates.
            For dStarIndex = 2 To 5
                If ShapeFactorK < kOrg(dStarIndex) Then
                    kLeftIndex = dStarIndex - 1
                    kRightIndex = dStarIndex
                    Exit For
                End If
            Next

            'This piece of code modifies the limit case where the ShapeFactorK lookup value 
            'is higher than the higher spherity factor valid for the table
            If kLeftIndex = 0 Then
                ' K of 1 or more brackets between 0.4 and 1. Since kFraction reaches 1 there, the
                ' result is the all-ones row and no correction is applied.
                kLeftIndex = 4
                kRightIndex = 5
            End If
            'Look for Dstar To see where to interpolate
            dStarLeftIndex = 0
            ' DStar below 3 uses the 1 to 3 bracket, and DStar below 1 extrapolates. DStar of 100
            ' or more falls to the 40 to 100 bracket, and dStarFraction is not limited to 1.
            For dStarIndex = 2 To 7
                If dStar < dStarOrg(dStarIndex) Then
                    dStarLeftIndex = dStarIndex - 1
                    dStarRightIndex = dStarIndex
                    Exit For
                End If
            Next
            'This piece of code modifies the limit case where the added density value 
            'is higher than the higher added density valid for the SAMH table
            If (dStarLeftIndex = 0) Then
                dStarLeftIndex = 6
                dStarRightIndex = 7
            End If

            'Interpolacion con shape factor = 0.1
            Dim TemaNumerador As Single
            Dim TemaDenominador As Single
            TemaDenominador = log10(dStarOrg(dStarLeftIndex))
            TemaNumerador = log10(dStarOrg(dStarRightIndex))
            If dStar <= 0 Then
                dStarFraction = 0
            Else
                ' Example: DStar = 7 brackets 5 and 10, giving (0.8451 - 0.6990) / 0.3010 = 0.485.
                ' DStar equal to a grid value lands on the right-hand bracket, where the fraction
                ' is 0.
                dStarFraction = (log10(dStar) - TemaDenominador) / (TemaNumerador - TemaDenominador)
            End If

            'TopLeft value
            TemaDenominador = log10(VoVsValues(kLeftIndex, dStarLeftIndex))
            TemaNumerador = log10(VoVsValues(kLeftIndex, dStarRightIndex))
            ' Interpolation is done on log10 of the table values, so the result is geometric.
            ' LeftTop and RightTop are the kLeftIndex and kRightIndex rows at this DStar.
            XLeftTopValue = (TemaNumerador - TemaDenominador) * dStarFraction + TemaDenominador

            'TopRight value
            TemaDenominador = log10(VoVsValues(kRightIndex, dStarLeftIndex))
            TemaNumerador = log10(VoVsValues(kRightIndex, dStarRightIndex))
            XRightTopValue = (TemaNumerador - TemaDenominador) * dStarFraction + TemaDenominador

            'Segunda interpolacion
            TemaDenominador = log10(kOrg(kLeftIndex))
            TemaNumerador = log10(kOrg(kRightIndex))
            If ShapeFactorK <= 0 Then
                kFraction = 0
            ElseIf ShapeFactorK > 1 Then
                kFraction = 1
            Else
                kFraction = (log10(ShapeFactorK) - TemaDenominador) / (TemaNumerador - TemaDenominador)
            End If

            VoVs = (XRightTopValue - XLeftTopValue) * kFraction + XLeftTopValue

            ' The interpolated value is a log10, so it is raised back to a plain ratio.
            GetVoVsFromShapeFactor = 10 ^ VoVs
        Else
            'We return the factor on top of the largest particle
            GetVoVsFromShapeFactor = mvarFluidSolid.VoVs
        End If
        Exit Function
ChsErr:
        'Aqui se maneja el error
        Exit Function
    End Function

    '##################################################
    '##################################################
    'FLUIDS
    '##################################################
    '##################################################
    Friend Sub CreateRawDataSet(ByRef LocalRawDataObj As CRawDataSet)
        'This function creates the array of DataSets used to store the original fluid information.
        'We just stroe the original information here. The rest it
        'manipulate on the graphs screen. This information should be handle by the respective
        'FMode levels.
        'LocalRawDataObj is the CRawDataSet object that contains the new Fluid curve that we want to add
        'to Fluid Object
        mvarRawDataSet = Nothing
        ' A fresh instance is filled, so reassigning LocalRawDataObj later does not replace this
        ' fluid's set.
        mvarRawDataSet = New CRawDataSet
        mvarRawDataSet.CopyMeFrom(LocalRawDataObj)
        ' The count is only ever 1 here or 0 after DestroyRawDataSet.
        mvarNumRawDataSets = 1
    End Sub
    Friend Sub DestroyRawDataSet()
        ' This procedure destroyes the RawFluidData Array (mvarRawDataSet)
        mvarRawDataSet = Nothing
        mvarNumRawDataSets = 0
    End Sub
    ''' <summary>
    ''' The field order must mirror ParseCPFluidString: name, type, MaxTemp, MinTemp, units, mixture
    ''' number, fluid count, then name, alias, IR and fraction per fluid, then version, then solids.
    ''' </summary>
    Private Function BuildCPFluidString(ByRef ExcludeSolidData As Boolean) As String

        'this function takes the information stored in the Fluid object and converts it to
        'a comma delimited string data. it will retain the spaces within the Text data
        'I made this funciton to replace the ChsFluidStringGet Function in the 5.4 version to
        'allow for easier usage of this functionality.

        Dim ReturnString As String
        Dim FP1 As Integer
        Dim SetupString As String
        Dim SepType As GlobalMod.sepTypeEnum
        'assign the key variables to determine how to make these building blocks
        SepType = GlobalMod.sepTypeEnum.SepTypeComma 'ALWAYS COMMA WHEN BUILDING THIS INFO ALWAYS
        ' The parser hard-codes a comma, so the separator must stay a comma.
        SetupString = Common.GetSepTypeCharacter(SepType)

        'Handle this error in the calling object
        If EXE_Mode Then On Error GoTo ChsErr

        'Copy the immediate Variables into the function
        ReturnString = Common.RemoveFluidComma(FluidName, "", True) & "," & Common.CDecimalWrite(GlobalMod.ToSTR(FluidType)) & "," & Common.CDecimalWrite(GlobalMod.ToSTR(MaxTemp)) & "," & Common.CDecimalWrite(GlobalMod.ToSTR(MinTemp)) & _
                       "," & TemperatureUnits & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(CPMixtureNumber))
        ' A plain fluid is written as a one-member mixture with count 1 and fraction 1. The parser
        ' recognises count 1 with CPMixtureNumber 0 and folds it back to 0 fluids.
        If CPNumFluidsInMixture = 0 Then
            ReturnString = ReturnString & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(1))
            ReturnString = ReturnString & SetupString & Common.RemoveFluidComma(FluidName, "", True) & SetupString & Common.RemoveFluidComma(FluidNameAlias, "", True) & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(CPFluid_IR)) & _
                           SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(1))
        Else
            ReturnString = ReturnString & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(CPNumFluidsInMixture))
            For FP1 = 1 To CPNumFluidsInMixture
                With mvarCPMixture(FP1)
                    ' Names pass through RemoveFluidComma here and AddFluidComma on reading. The
                    ' two calls must stay paired.
                    ReturnString = ReturnString & SetupString & Common.RemoveFluidComma(.Fluidname, "", True) & SetupString & Common.RemoveFluidComma(.FluidNameAlias, "", True) & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(.FluidIR)) & _
                                   SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(.MixtureFraction))
                End With
            Next
        End If
        ' The parser reads the field written here as CPDataVersion into varSolids, and solids are
        ' parsed only when it is 1 or more. A version below 1 makes ParseCPFluidString skip any
        ' solid block that follows.
        ReturnString = ReturnString & "," & Common.CDecimalWrite(GlobalMod.ToSTR(CPDataVersion))
        If ExcludeSolidData = False Then
            ReturnString = ReturnString & BuildSolidInfoString()
        End If
        BuildCPFluidString = ReturnString
        Exit Function
' In EXE_Mode an error returns Nothing, not the partial string.
ChsErr:
        'Aqui se maneja el error
        Exit Function
    End Function
    ''' <summary>
    ''' IPos is reset to 1 on entry whatever the caller passed. On exit it holds the position after
    ''' the last field read.
    ''' </summary>
    Private Sub ParseCPFluidString(ByRef DataString As String, ByRef IPos As Integer, Optional ByRef ExcludeSolidData As Boolean = False)

        ' DataString - Data to parse into those variables, it is a string that is passed by
        '              reference so when it is increased by one character is is returned in then
        '              double string format (length = 2 characters), we are going to need to keep
        '              two variables -dataString an X- one to handle the call to the function and
        '              the other to handle the position into the array.
        ' Ipos - The initial value is 1 which is an integer passed by reference and hence
        '        when the subroutine stops running it will return the position value.
        'Function Locals
        Dim MasterLoop As Integer
        Dim SepType As GlobalMod.sepTypeEnum
        Dim iLengthString As Integer
        Dim varSolids As Integer
        Dim dum As Integer
        Dim DumString As String
        'init the Needed variables
        SepType = GlobalMod.sepTypeEnum.SepTypeComma
        iLengthString = SepType
        IPos = 1
        'Handle this error in the calling object
        If EXE_Mode Then On Error GoTo ChsErr
        'Read in the string data without the enclosing double quotes
        'Read in the CPFluidName embedded comma's are still there
        Call GetStringData(DataString, IPos, SepType, FluidName, iLengthString, True)
        FluidName = Common.AddFluidComma(FluidName, True)
        Call GetIntegerData(DataString, IPos, SepType, FluidType, iLengthString)
        Call GetSingleData(DataString, IPos, SepType, MaxTemp, iLengthString)
        Call GetSingleData(DataString, IPos, SepType, MinTemp, iLengthString)
        Call GetStringData(DataString, IPos, sepTypeEnum.SepTypeComma, TemperatureUnits, iLengthString, True)
        Call GetIntegerData(DataString, IPos, SepType, CPMixtureNumber, iLengthString)
        Call GetIntegerData(DataString, IPos, SepType, mvarCPNumFluidsInMixture, iLengthString)
        ' Mixture number 0 with one member is the single-fluid form written by BuildCPFluidString.
        If mvarCPNumFluidsInMixture = 1 And CPMixtureNumber = 0 Then
            'fluid mixture is used to define a very particular fluid and has not been modified by the user
            mvarCPNumFluidsInMixture = 0
            ' The repeated fluid name is read into DumString and discarded, and so is the trailing
            ' fraction of 1.
            Call GetStringData(DataString, IPos, SepType, DumString, iLengthString, True)
            Call GetStringData(DataString, IPos, SepType, FluidNameAlias, iLengthString, True)
            FluidNameAlias = Common.AddFluidComma(FluidNameAlias, True)
            Call GetIntegerData(DataString, IPos, SepType, CPFluid_IR, iLengthString)
            Call GetIntegerData(DataString, IPos, SepType, dum, iLengthString)

        Else
            'fluid mixture is used to define a mixture of fluids
            ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture)
            For MasterLoop = 1 To CPNumFluidsInMixture
                ReDim Preserve mvarCPMixture(MasterLoop)
                mvarCPMixture(MasterLoop) = New CCPMixture
                With mvarCPMixture(MasterLoop)
                    Call GetStringData(DataString, IPos, SepType, .Fluidname, iLengthString, True)
                    .Fluidname = Common.AddFluidComma(.Fluidname, True)
                    Call GetStringData(DataString, IPos, SepType, .FluidNameAlias, iLengthString, True)
                    .FluidNameAlias = Common.AddFluidComma(.FluidNameAlias, True)
                    Call GetIntegerData(DataString, IPos, SepType, .FluidIR, iLengthString)
                    Call GetSingleData(DataString, IPos, SepType, .MixtureFraction, iLengthString)
                End With
            Next MasterLoop
        End If
        'Read the CP version data AND that's IT
        'AND the updating system has been reset. If the future we need to attach anywore
        'data at the end then we need to reset the datas = 100 if I remember correctly.
        dum = 0
        Call GetIntegerData(DataString, IPos, SepType, dum, iLengthString)
        varSolids = dum
        ' With ExcludeSolidData, the solid block in DataString is still parsed so that IPos moves
        ' past it. The snapshot taken beforehand is then parsed again over it, so the object keeps
        ' its own solids.
        If varSolids >= 1 Then
            If ExcludeSolidData Then
                Dim Solid_String As String
                ' The snapshot must be built before the first ParseSolidInfoString call, because
                ' that call overwrites the solid data being saved.
                Solid_String = BuildSolidInfoString()
                ParseSolidInfoString(varSolids, DataString, IPos)
                ' BuildSolidInfoString output is appended straight after the version field with no
                ' comma added, so it carries its own leading separator. Starting at 2 skips that
                ' separator.
                dum = 2
                ParseSolidInfoString(varSolids, Solid_String, dum)
            Else
                ParseSolidInfoString(varSolids, DataString, IPos)
            End If
        End If
        Exit Sub
ChsErr:
        'Aqui se maneja el error
        Exit Sub
    End Sub
    ''' <summary>
    ''' Uses the same layout as BuildCPFluidString, with RPDataVersion in the version position.
    ''' </summary>
    Private Function BuildRPFluidString(ByRef ExcludeSolidData As Boolean) As String
        'this function takes the information stored in the Fluid object and builds a string out of it
        'assign the key variables to determine how to make these building blocks
        Dim ReturnString As String
        Dim FP1 As Integer
        Dim SetupString As String
        Dim SepType As GlobalMod.sepTypeEnum
        'assign the key variables to determine how to make these building blocks
        SepType = GlobalMod.sepTypeEnum.SepTypeComma 'ALWAYS COMMA WHEN BUILDING THIS INFO ALWAYS
        SetupString = Common.GetSepTypeCharacter(SepType)

        'Handle this error in the calling object
        If EXE_Mode Then On Error GoTo ChsErr

        'Read the header information
        ReturnString = Common.RemoveFluidComma(FluidName, "", True) & "," & Common.CDecimalWrite(GlobalMod.ToSTR(FluidType)) & "," & Common.CDecimalWrite(GlobalMod.ToSTR(MaxTemp)) & "," & Common.CDecimalWrite(GlobalMod.ToSTR(MinTemp)) & _
                       "," & TemperatureUnits & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(CPMixtureNumber))
        If CPNumFluidsInMixture = 0 Then
            ReturnString = ReturnString & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(1))
            ReturnString = ReturnString & SetupString & Common.RemoveFluidComma(FluidName, "", True) & SetupString & Common.RemoveFluidComma(FluidNameAlias, "", True) & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(CPFluid_IR)) & _
                           SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(1))
        Else
            ReturnString = ReturnString & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(CPNumFluidsInMixture))
            For FP1 = 1 To CPNumFluidsInMixture
                With mvarCPMixture(FP1)
                    ReturnString = ReturnString & SetupString & Common.RemoveFluidComma(.Fluidname, "", True) & SetupString & Common.RemoveFluidComma(.FluidNameAlias, "", True) & SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(.FluidIR)) & _
                                   SetupString & Common.CDecimalWrite(GlobalMod.ToSTR(.MixtureFraction))
                End With
            Next
        End If
        ' As in the CP record, ParseRPFluidString reads RPDataVersion as varSolids. A value below
        ' 1 stops the solid block from being read back.
        ReturnString = ReturnString & "," & Common.CDecimalWrite(GlobalMod.ToSTR(RPDataVersion))
        If ExcludeSolidData = False Then
            ReturnString = ReturnString & BuildSolidInfoString()
        End If
        BuildRPFluidString = ReturnString
        Exit Function
ChsErr:
        'Aqui se maneja el error
        Exit Function
    End Function
    Private Sub ParseRPFluidString(ByRef DataString As String, ByRef IPos As Integer, Optional ByRef ExcludeSolidData As Boolean = False)
        ' DataString - Data to parse into those variables, it is a string that is passed by
        '              reference so when it is increased by one character is is returned in then
        '              double string format (length = 2 characters), we are going to need to keep
        '              two variables -dataString an X- one to handle the call to the function and
        '              the other to handle the position into the array.
        ' Ipos - The initial value is 1 which is an integer passed by reference and hence
        '        when the subroutine stops running it will return the position value.
        'Function Locals
        Dim MasterLoop As Integer
        Dim SepType As GlobalMod.sepTypeEnum
        Dim iLengthString As Integer
        Dim varSolids As Integer
        Dim dum As Integer
        Dim DumString As String
        'init the Needed variables
        SepType = GlobalMod.sepTypeEnum.SepTypeComma 'ALWAYS COMMA WHEN READING THIS INFO ALWAYS

        'Handle this error in the calling object
        If EXE_Mode Then On Error GoTo ChsErr

        iLengthString = SepType
        IPos = 1
        'Read in the CPFluidName embedded comma's are still there
        Call GetStringData(DataString, IPos, SepType, FluidName, iLengthString, True)
        FluidName = Common.AddFluidComma(FluidName, True)
        Call GetIntegerData(DataString, IPos, SepType, FluidType, iLengthString)
        Call GetSingleData(DataString, IPos, SepType, MaxTemp, iLengthString)
        Call GetSingleData(DataString, IPos, SepType, MinTemp, iLengthString)
        Call GetStringData(DataString, IPos, sepTypeEnum.SepTypeComma, TemperatureUnits, iLengthString, True)
        Call GetIntegerData(DataString, IPos, SepType, CPMixtureNumber, iLengthString)
        Call GetIntegerData(DataString, IPos, SepType, mvarCPNumFluidsInMixture, iLengthString)
        ' Same single-fluid layout as the CP record, except that IR values are read with
        ' GetLongData.
        If mvarCPNumFluidsInMixture = 1 And CPMixtureNumber = 0 Then
            mvarCPNumFluidsInMixture = 0
            Call GetStringData(DataString, IPos, SepType, DumString, iLengthString, True)
            Call GetStringData(DataString, IPos, SepType, FluidNameAlias, iLengthString, True)
            FluidNameAlias = Common.AddFluidComma(FluidNameAlias, True)
            Call GetLongData(DataString, IPos, SepType, CPFluid_IR, iLengthString)
            Call GetIntegerData(DataString, IPos, SepType, dum, iLengthString)
        Else
            ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture)
            For MasterLoop = 1 To CPNumFluidsInMixture
                ReDim Preserve mvarCPMixture(MasterLoop)
                mvarCPMixture(MasterLoop) = New CCPMixture
                With mvarCPMixture(MasterLoop)
                    Call GetStringData(DataString, IPos, SepType, .Fluidname, iLengthString, True)
                    .Fluidname = Common.AddFluidComma(.Fluidname, True)
                    Call GetStringData(DataString, IPos, SepType, .FluidNameAlias, iLengthString, True)
                    .FluidNameAlias = Common.AddFluidComma(.FluidNameAlias, True)
                    Call GetLongData(DataString, IPos, SepType, .FluidIR, iLengthString)
                    Call GetSingleData(DataString, IPos, SepType, .MixtureFraction, iLengthString)
                End With
            Next MasterLoop
        End If
        'Read the RP version data AND that's IT
        'AND the updating system has been reset. If the future we need to attach anywore
        dum = 0
        Call GetIntegerData(DataString, IPos, SepType, dum, iLengthString)
        varSolids = dum
        If varSolids >= 1 Then
            If ExcludeSolidData Then
                Dim Solid_String As String
                Solid_String = BuildSolidInfoString()
                ParseSolidInfoString(varSolids, DataString, IPos)
                dum = 2
                ParseSolidInfoString(varSolids, Solid_String, dum)
            Else
                ParseSolidInfoString(varSolids, DataString, IPos)
            End If
        End If
        Exit Sub
ChsErr:
        'Aqui se maneja el error
        Exit Sub
    End Sub
    Friend Function BuildData(Optional ByRef ExcludeSolidData As Boolean = False,
                     Optional ByVal ExcludeNSLData As Boolean = False) As String
        'this function takes the information stored in the Fluid object and builds a string out of it
        'ExcludeSolidData = True indicates that the solid information should NOT be included. (Only fluid data is present in the string)
        'ExcludeSolidData = False (default case) indicates that fluid and solid data is present in the string
        'the subs that call this function (IE DataBaseFluidSave) would have called the ChsFluidInfo_Build function
        'prior to calling this function.
        'NOTE: We have implemented a new field in the FluidData property
        'stored in the fluid workbook. Now not the string variables are limited to
        '255 characters. The extra field is very much like index structure.
        'The first number is to indicate how many more string reads there are. And
        'the following number are those that indicate wich are those cell positions.
        'We have reduced the fields in this new version to save on space. Now everthing
        'is being save on one line. This also has important implications as to how the code
        'reads the string data.
        '         12 Sep 2007
        'Function Locals
        Dim ReturnString As String
        'Handle this error in the calling object
        If EXE_Mode Then On Error GoTo ChsErr

        ReturnString = ""
        ' A FluidType outside 0 to 7 leaves the body empty. The NSL section is still appended,
        ' starting with a comma.
        Select Case FluidType
            Case 0 'New Fluid Type - no object to poluate it, it is used to create custom solids
                ' Types 0 and 4 write name and alias without RemoveFluidComma.
                ReturnString = FluidName
                ReturnString = ReturnString & "," & Common.CDecimalWrite(GlobalMod.ToSTR(FluidType))
                ReturnString = ReturnString & "," & FluidNameAlias
            Case 1
                ReturnString = BuildStandardFluidString(ExcludeSolidData)
            Case 2, 3
                ReturnString = BuildCPFluidString(ExcludeSolidData) 'function in this file
            Case 4  ' steam calc 2
                ReturnString = FluidName
                ReturnString = ReturnString & "," & Common.CDecimalWrite(GlobalMod.ToSTR(FluidType))
                ReturnString = ReturnString & "," & FluidNameAlias
                ReturnString = ReturnString & "," & Common.CDecimalWrite(GlobalMod.ToSTR(StmCalcDataVersion))
                If ExcludeSolidData = False Then ReturnString = ReturnString & BuildSolidInfoString()
            Case 5
                ' Type 5 ignores ExcludeSolidData.
                ReturnString = BuildBayerFluidString()
            Case 6, 7
                ReturnString = BuildRPFluidString(ExcludeSolidData) 'function in this file.
        End Select
        'Handle the NSL data
        'The first just indicates whether fluid has NSL data or not. If yes then we read the information
        If ExcludeNSLData = False Then
            ReturnString = ReturnString & "," & Common.CDecimalWrite(GlobalMod.ToSTR(NSLScaleDataUsed))
            ' Any nonzero NSLScaleDataUsed counts as used. NSLScaleData must then exist.
            If NSLScaleDataUsed Then
                ReturnString = ReturnString & "," & NSLScaleMaterial
                ReturnString = ReturnString & "," & NSLScaleSize
                ReturnString = ReturnString & "," & NSLScaleMaterialType
                ReturnString = ReturnString & "," & Common.CDecimalWrite(mvarNSLScaleID)
                ReturnString = ReturnString & "," & mvarNSLScaleIDUnits
                ReturnString = ReturnString & "," & NSLScaleData.BuildDataSetData(True)
            End If
        End If
        BuildData = ReturnString
        Exit Function
ChsErr:
        'Aqui se maneja el error
        Exit Function
    End Function
    Friend Sub CopyMeFrom(ByRef OtherFluidObj As CFluid)
        ' This sub will copy the values of fluid object into the current object

        'This code is to NOT error on open functions that fail
        'The large majority of the errors in the code are because of the
        'listview control and their counters not matching the values on the array containers.
        If EXE_Mode Then On Error GoTo ChsErr
        ' Only identity and NSL fields are copied. Temperatures, densities, mixture members, raw
        ' data and solids keep their current values.
        With OtherFluidObj
            FluidName = .FluidName
            FluidType = .FluidType
            FluidVersion = .FluidVersion
            DBSourceNum = .DBSourceNum
            FluidReadOnly = .FluidReadOnly
            NSLScaleDataUsed = .NSLScaleDataUsed
            ' When the source has no NSL data, this object's previous NSL fields are left
            ' unchanged. NSLScaleData must exist before its CopyMeFrom is called.
            If NSLScaleDataUsed Then
                NSLScaleID = .NSLScaleID
                NSLScaleIDUnits = .NSLScaleIDUnits
                NSLScaleMaterial = .NSLScaleMaterial
                NSLScaleSize = .NSLScaleSize
                NSLScaleMaterialType = .NSLScaleMaterialType
                NSLScaleData.CopyMeFrom(.NSLScaleData)
            End If
        End With
        Exit Sub
ChsErr:
        'Aqui se maneja el error 
        Exit Sub
    End Sub
    Friend Sub ReDimEnthalpyArrays(ByRef NumCurves As Integer, ByRef NumConsts As Integer)
        'This function ReDims the Enthalpy Array porters in ther Fluids object
        'it basically only resets the value that is found on the 5.1 field='1'
        ' NumCurves is field 5.1 ='1'
        'NumCurves - Number of Curves
        'NumConsts - Number of Constants

        'This code is to NOT error on open functions that fail
        'The large majority of the errors in the code are because of the
        'listview control and their counters not matching the values on the array containers.
        If EXE_Mode Then On Error GoTo ChsErr
        'ReDim the arrays
        ReDim mvarEnthalpyConstant(NumCurves, NumConsts)
        'mvarEnthalpyTemperature doesn't need to be ReDimed it is a one-dimension object.
        mvarNumEnthalpyCurveFitConstants = NumConsts
        ' The ReDim above has no Preserve and clears every stored constant. Bounds run from 0 to
        ' NumCurves and from 0 to NumConsts.
        mvarNumPressure_EnthalpyCurves = NumCurves
        Exit Sub
ChsErr:
        'Aqui se maneja el error
        Exit Sub

    End Sub
    Friend Sub ReDimDensityArrays(ByRef NumCurves As Integer, ByRef NumConsts As Integer)
        'This function ReDims the Density Array porters in ther Fluids object
        'it basically only resets the value that is found on the 5.1 field='1'
        ' NumCurves is field 5.1 ='1'
        'NumCurves - Number of Curves
        'NumConsts - Number of Constants

        'This code is to NOT error on open functions that fail
        'The large majority of the errors in the code are because of the
        'listview control and their counters not matching the values on the array containers.
        If EXE_Mode Then On Error GoTo ChsErr
        'ReDim the arrays
        ReDim mvarDensityTableConstant(NumCurves, NumConsts)
        'mvarDensityTemperature doesn't need to be ReDimed it is a one-dimension object.
        mvarNumDensityTableCurveFitConstants = NumConsts
        ' As with the enthalpy arrays, the ReDim drops all existing density constants, and the
        ' counts are set after it to match the new bounds.
        mvarNumPressure_DensityCurves = NumCurves
        Exit Sub

ChsErr:
        'Aqui se maneja el error
        Exit Sub
    End Sub
End Class
