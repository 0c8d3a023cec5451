''' <summary>
''' The fluid-data (Tornevia) property calls of the pipe-network dialogs, over the fluid engine
''' of the property viewer (CPWCOMP): TorneviaInitialize loads a project fluid into the engine,
''' AFTGetTorneviaPropertyPT returns one property at a pressure (psia) and temperature (deg. R).
''' The data licence is checked where the database is chosen (CheckTorneviaAvailability).
''' </summary>
Friend Module Tornevia

    ' The engine's result indexes (CPWCOMP.AFTGetPropertyResults): deg. R, lbm/ft3, lbm/sec-ft.
    Private Const EngineTemperature As Integer = 2
    Private Const EngineDensity As Integer = 4
    Private Const EngineViscosity As Integer = 13

    ' Library (liquid database) fluids are numbered 600 to 755.
    Private IsLDB As Boolean

    ''' <summary>Loads project fluid FluidObjIndex (its fluid-data number, CPFluid_IR) into the engine.</summary>
    Friend Sub TorneviaInitialize(ByVal FluidObjIndex As Integer, ByVal Unused As Integer)
        Dim IR As Integer = CInt(COMPDATA.SystemData.ProjectFluid(FluidObjIndex).CPFluid_IR)
        IsLDB = IR >= 600 And IR <= 755
        ' The engine reads its data files and sets its constants once, as the viewer's main window does.
        If TorneviaFileData Is Nothing Then CPWCOMP.CP_Setup()
        CPWCOMP.AFTInitialize(IR, IsLDB)
    End Sub

    ''' <summary>
    ''' Mixture fractions of the loaded fluid: row 1 of Fractions, columns 1 to NumComponents, as
    ''' the engine's component percentages, renormalised.
    ''' </summary>
    Friend Sub RENVEVIASetPipeConcentrations(ByVal Fractions(,) As Double, ByVal NumComponents As Integer, ByVal Row As Integer, ByVal Unused1 As Boolean, ByVal Unused2 As Integer)
        If NumComponents < 2 Then Exit Sub
        For i As Integer = 1 To NumComponents
            CPWCOMP.PER(1, i) = CSng(Fractions(Row, i))
            CPWCOMP.PER(2, i) = CSng(Fractions(Row, i))
        Next
        CPWCOMP.MixPerTotalize()
    End Sub

    ''' <summary>
    ''' Property PropertyType of the loaded fluid at Pressure (psia) and Temperature (deg. R):
    ''' 0 vapour pressure at Temperature; 1 a temperature at Pressure, Special 1 the highest, 2 the
    ''' lowest, -1 the saturation temperature; 2 density; 6 viscosity. Phase 0 takes the liquid
    ''' values, 1 the vapour's. ErrorCode is 0, or 1 for a pressure and 2 for a temperature outside
    ''' the fluid's data (2 also above the critical point for a saturation value), 3 for a property
    ''' the engine does not give; the result is then 0.
    ''' </summary>
    Friend Function AFTGetTorneviaPropertyPT(ByVal PropertyType As Integer, ByVal Pressure As Double, ByVal Temperature As Double, ByVal Special As Integer, ByRef ErrorCode As Integer, ByVal Phase As Integer, ByVal Unused1 As Boolean, ByVal Unused2 As Integer) As Double
        ErrorCode = 0
        Select Case PropertyType
            Case 0
                If Temperature / 1.8 >= CPWCOMP.TC Or IsLDB Then ErrorCode = 2 : Return 0
                CPWCOMP.Var1Calc(0, CSng(Temperature), -1)
                Return CPWCOMP.P * 0.0001450377
            Case 1
                Select Case Special
                    Case 1 : Return CPWCOMP.TMAX * 1.8
                    Case 2 : Return CPWCOMP.TMIN * 1.8
                End Select
                If Pressure / 0.0001450377 >= CPWCOMP.PC Then ErrorCode = 1 : Return 0
                CPWCOMP.Var1Calc(CSng(Pressure), 0, -1)
                Return CPWCOMP.AFTGetPropertyResults(EngineTemperature, Phase, IsLDB)
            Case 2, 6
                CPWCOMP.Var1Calc(CSng(Pressure), CSng(Temperature))
                Dim Message As String = ""
                If Not CPWCOMP.AFTLimitsOk(IsLDB, False, Message) Then
                    ErrorCode = If(Message.Contains("Temperature"), 2, 1)
                    Return 0
                End If
                Return CPWCOMP.AFTGetPropertyResults(If(PropertyType = 2, EngineDensity, EngineViscosity), Phase, IsLDB)
            Case Else
                ErrorCode = 3
                Return 0
        End Select
    End Function

End Module
