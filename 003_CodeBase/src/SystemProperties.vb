Partial Public Module CompData

    ''' <summary>
    ''' The system properties of the model (SystemData): the project fluids and the fluid state,
    ''' the slurry, viscosity and non-Newtonian settings, ambient pressure and gravity, standard
    ''' conditions and transition Reynolds numbers. Each value has its own units string.
    ''' </summary>
    Friend Structure SystemProperties
        Public ProjectFluid() As CFluid
        Public NumberOfProjectFluids As Integer
        Public DatabaseSource As Integer
        Public VariableProperties As Integer
        Public HeatXferAvailable As Integer
        Public ConstantDensity As Integer
        Public InterpolationAccuracy As Integer
        Public FractionUnitsType As Integer
        Public TorneviaPhase As Integer
        Public Temperature As Single
        Public TemperatureUnits As String
        Public Pressure As Single
        Public PressureUnits As String
        Public Density As Single
        Public DensityUnits As String
        Public Viscosity As Single
        Public ViscosityUnits As String
        Public VaporPressure As Single
        Public VaporPressureUnits As String
        Public BulkModulus As Single
        Public BulkModulusUnits As String
        Public ViscosityData As CViscosityModel
        Public SlurryType As Integer
        Public SlurryCalcMethod As Integer
        Public KCorrectForNonnewtonian As Integer
        Public KCorrectForNonnewtonianMethod As Integer
        Public KCorrectForNonnewtonianJctsUsed As Integer
        Public UseATKFInTurbulent As Boolean
        Public ATKFMethod As Integer
        Public AltLossFactorMethod As Integer
        Public AmbientPressureVariation As Integer
        Public AmbientPressure As Single
        Public AmbientPressureUnits As String
        Public PAmbientPSIA As Single
        Public AmbientPressureTable As CRawDataSet
        Public AmbientPressSubZeroDensity As Single
        Public AmbientPressSubZeroDensityUnits As String
        Public AccelerationSource As Integer
        Public Gravity As Single
        Public VariableGExists As Boolean
        Public VariableGTable As CRawDataSet
        Public STPTemperature As Single
        Public STPTemperatureUnits As String
        Public STPPressure As Single
        Public STPPressureUnits As String
        Public ReTransLam As Single
        Public ReTransTurb As Single

        ''' <summary>
        ''' Copies all of the other system data; the project fluids, viscosity model and tables are
        ''' copied into new objects, so later edits to either side stay apart.
        ''' </summary>
        Public Sub CopyMeFrom(ByVal Other As SystemProperties)
            Dim Fluids() As CFluid = Nothing
            If Other.ProjectFluid IsNot Nothing Then
                ReDim Fluids(Other.ProjectFluid.GetUpperBound(0))
                For i As Integer = 0 To Fluids.GetUpperBound(0)
                    If Other.ProjectFluid(i) IsNot Nothing Then
                        Fluids(i) = New CFluid
                        Fluids(i).CopyMeFrom(Other.ProjectFluid(i))
                    End If
                Next
            End If
            NumberOfProjectFluids = Other.NumberOfProjectFluids
            DatabaseSource = Other.DatabaseSource
            VariableProperties = Other.VariableProperties
            HeatXferAvailable = Other.HeatXferAvailable
            ConstantDensity = Other.ConstantDensity
            InterpolationAccuracy = Other.InterpolationAccuracy
            FractionUnitsType = Other.FractionUnitsType
            TorneviaPhase = Other.TorneviaPhase
            Temperature = Other.Temperature
            TemperatureUnits = Other.TemperatureUnits
            Pressure = Other.Pressure
            PressureUnits = Other.PressureUnits
            Density = Other.Density
            DensityUnits = Other.DensityUnits
            Viscosity = Other.Viscosity
            ViscosityUnits = Other.ViscosityUnits
            VaporPressure = Other.VaporPressure
            VaporPressureUnits = Other.VaporPressureUnits
            BulkModulus = Other.BulkModulus
            BulkModulusUnits = Other.BulkModulusUnits
            SlurryType = Other.SlurryType
            SlurryCalcMethod = Other.SlurryCalcMethod
            KCorrectForNonnewtonian = Other.KCorrectForNonnewtonian
            KCorrectForNonnewtonianMethod = Other.KCorrectForNonnewtonianMethod
            KCorrectForNonnewtonianJctsUsed = Other.KCorrectForNonnewtonianJctsUsed
            UseATKFInTurbulent = Other.UseATKFInTurbulent
            ATKFMethod = Other.ATKFMethod
            AltLossFactorMethod = Other.AltLossFactorMethod
            AmbientPressureVariation = Other.AmbientPressureVariation
            AmbientPressure = Other.AmbientPressure
            AmbientPressureUnits = Other.AmbientPressureUnits
            PAmbientPSIA = Other.PAmbientPSIA
            AmbientPressSubZeroDensity = Other.AmbientPressSubZeroDensity
            AmbientPressSubZeroDensityUnits = Other.AmbientPressSubZeroDensityUnits
            AccelerationSource = Other.AccelerationSource
            Gravity = Other.Gravity
            VariableGExists = Other.VariableGExists
            STPTemperature = Other.STPTemperature
            STPTemperatureUnits = Other.STPTemperatureUnits
            STPPressure = Other.STPPressure
            STPPressureUnits = Other.STPPressureUnits
            ReTransLam = Other.ReTransLam
            ReTransTurb = Other.ReTransTurb
            ProjectFluid = Fluids
            ViscosityData = CopyOf(Other.ViscosityData)
            AmbientPressureTable = CopyOf(Other.AmbientPressureTable)
            VariableGTable = CopyOf(Other.VariableGTable)
        End Sub

        Private Shared Function CopyOf(ByVal Model As CViscosityModel) As CViscosityModel
            If Model Is Nothing Then Return Nothing
            CopyOf = New CViscosityModel
            CopyOf.CopyMeFrom(Model)
        End Function

        Private Shared Function CopyOf(ByVal DataSet As CRawDataSet) As CRawDataSet
            If DataSet Is Nothing Then Return Nothing
            CopyOf = New CRawDataSet
            CopyOf.CopyMeFrom(DataSet)
        End Function
    End Structure

End Module
