''' <summary>
''' A solid of a settling slurry (SolidsObj, and a fluid's FluidSolid): density and bulk modulus
''' as curve fits over temperature (fit type -3: polynomial constants in CurveFitTemperatureUnits)
''' or as the override values set for the fluid, particle sizes d50 and d85, the solids volume
''' fraction VoVs, the M exponent or its raw data table, each value with its units.
''' </summary>
Friend Class CSolids

    Public SolidName As String = ""
    Public CurveFitTemperatureUnits As String = "deg. F"
    Public DensityUnits As String = "lbm/ft3"
    Public DensityCurveFitType As Integer = GlobalMod.CodeBaseFluidPropertyOption
    Public NumDensityCurveFitConstants As Integer
    Public DensityConstant(5) As Single
    Public BulkModulusUnits As String = "psia"
    Public BulkModulusCurveFitType As Integer = GlobalMod.CodeBaseFluidPropertyOption
    Public NumBulkModulusCurveFitConstants As Integer
    Public BulkModulusConstant(5) As Single
    Public SpecificHeatUnits As String = "Btu/lbm-R"
    Public SpecificHeat As Single
    Public ThermalConductivityUnits As String = "Btu/hr-ft-R"
    Public ThermalConductivity As Single
    Public d50 As Single
    Public d85 As Single
    Public d50d85Units As String = "mm"
    Public VoVs As Single
    Public MExponent As Single
    Public MRawData As New CRawDataSet
    Public MRawDataUsed As Integer

    Public OverrideDensityFlag As Boolean
    Public OverrideDensityValue As Single
    Public OverrideDensityUnits As String = "None"
    Public OverrideBulkModulusFlag As Boolean
    Public OverrideBulkModulusValue As Single
    Public OverrideBulkModulusUnits As String = "None"
    Public OverrideD50 As Boolean
    Public OverrideD50Units As String = "None"
    Public OverrideD85 As Boolean
    Public OverrideD85Units As String = "None"
    Public OverrideVoVs As Boolean
    Public OverrideMExponent As Boolean

    Public ReadOnly Property d50Meters() As Single
        Get
            Return CSng(d50 * Convert_To_Feet(If(OverrideD50, OverrideD50Units, d50d85Units)) * 0.3048)
        End Get
    End Property

    Public ReadOnly Property d85Meters() As Single
        Get
            Return CSng(d85 * Convert_To_Feet(If(OverrideD85, OverrideD85Units, d50d85Units)) * 0.3048)
        End Get
    End Property

    ''' <summary>Density in DensityUnits at Temperature (in CurveFitTemperatureUnits), or the override value converted to DensityUnits.</summary>
    Public Function GetDensityValue(ByVal Temperature As Single) As Single
        If OverrideDensityFlag Then Return CSng(OverrideDensityValue * Convert_To_lbm_ft3(OverrideDensityUnits) / Convert_To_lbm_ft3(DensityUnits))
        Return Polynomial(DensityCurveFitType, DensityConstant, NumDensityCurveFitConstants, Temperature)
    End Function

    ''' <summary>Bulk modulus in BulkModulusUnits at Temperature, or the override value converted to BulkModulusUnits.</summary>
    Public Function GetBulkModulusValue(ByVal Temperature As Single) As Single
        If OverrideBulkModulusFlag Then Return CSng(ConvertPressure(OverrideBulkModulusValue, OverrideBulkModulusUnits, BulkModulusUnits))
        Return Polynomial(BulkModulusCurveFitType, BulkModulusConstant, NumBulkModulusCurveFitConstants, Temperature)
    End Function

    Public Function GetSpecificHeatValue(ByVal Temperature As Single) As Single
        Return SpecificHeat
    End Function

    Public Function GetThermalConductivityValue(ByVal Temperature As Single) As Single
        Return ThermalConductivity
    End Function

    Private Shared Function Polynomial(ByVal FitType As Integer, ByVal Constants() As Single, ByVal NumConstants As Integer, ByVal T As Single) As Single
        ' 1 is the older code of a polynomial (FluidEditListForm), which a user solid still gets.
        If FitType <> GlobalMod.CodeBaseFluidPropertyOption AndAlso FitType <> 1 Then Return 0
        For i As Integer = 0 To NumConstants - 1
            Polynomial += CSng(Constants(i) * T ^ i)
        Next
    End Function

    Public Sub ClearMRawData()
        MRawData = New CRawDataSet
        MRawDataUsed = 0
    End Sub

    ''' <summary>
    ''' The solid as one comma separated group, read back by ParseSolidsString: name, units, the
    ''' fit types and constants, sizes, VoVs, M exponent, the M raw data set and the overrides.
    ''' </summary>
    Public Function BuildSolidsString() As String
        Dim s As New List(Of String) From {RemoveFluidComma(SolidName), CurveFitTemperatureUnits, DensityUnits, CStr(DensityCurveFitType), CStr(NumDensityCurveFitConstants)}
        For i As Integer = 0 To NumDensityCurveFitConstants - 1
            s.Add(CDecimalWrite(DensityConstant(i)))
        Next
        s.AddRange({BulkModulusUnits, CStr(BulkModulusCurveFitType), CStr(NumBulkModulusCurveFitConstants)})
        For i As Integer = 0 To NumBulkModulusCurveFitConstants - 1
            s.Add(CDecimalWrite(BulkModulusConstant(i)))
        Next
        s.AddRange({SpecificHeatUnits, CDecimalWrite(SpecificHeat), ThermalConductivityUnits, CDecimalWrite(ThermalConductivity)})
        s.AddRange({CDecimalWrite(d50), CDecimalWrite(d85), d50d85Units, CDecimalWrite(VoVs), CDecimalWrite(MExponent), CStr(MRawDataUsed), MRawData.BuildDataSetData(False)})
        s.AddRange({CStr(CInt(OverrideDensityFlag)), CDecimalWrite(OverrideDensityValue), OverrideDensityUnits})
        s.AddRange({CStr(CInt(OverrideBulkModulusFlag)), CDecimalWrite(OverrideBulkModulusValue), OverrideBulkModulusUnits})
        s.AddRange({CStr(CInt(OverrideD50)), OverrideD50Units, CStr(CInt(OverrideD85)), OverrideD85Units, CStr(CInt(OverrideVoVs)), CStr(CInt(OverrideMExponent))})
        Return String.Join(",", s)
    End Function

    Public Sub ParseSolidsString(ByVal DataString As String, ByVal IPos As Integer)
        Dim Err, Flag As Integer
        Dim Value As Double
        Dim Text As String = ""
        Const Sep As Integer = sepTypeEnum.sepTypeComma
        GetStringData(DataString, IPos, Sep, Text, Err) : SolidName = AddFluidComma(Text)
        GetStringData(DataString, IPos, Sep, CurveFitTemperatureUnits, Err)
        GetStringData(DataString, IPos, Sep, DensityUnits, Err)
        GetIntegerData(DataString, IPos, Sep, DensityCurveFitType, Err)
        GetIntegerData(DataString, IPos, Sep, NumDensityCurveFitConstants, Err)
        ReDim DensityConstant(Math.Max(NumDensityCurveFitConstants, 6) - 1)
        For i As Integer = 0 To NumDensityCurveFitConstants - 1
            GetSingleData(DataString, IPos, Sep, Value, Err) : DensityConstant(i) = CSng(Value)
        Next
        GetStringData(DataString, IPos, Sep, BulkModulusUnits, Err)
        GetIntegerData(DataString, IPos, Sep, BulkModulusCurveFitType, Err)
        GetIntegerData(DataString, IPos, Sep, NumBulkModulusCurveFitConstants, Err)
        ReDim BulkModulusConstant(Math.Max(NumBulkModulusCurveFitConstants, 6) - 1)
        For i As Integer = 0 To NumBulkModulusCurveFitConstants - 1
            GetSingleData(DataString, IPos, Sep, Value, Err) : BulkModulusConstant(i) = CSng(Value)
        Next
        GetStringData(DataString, IPos, Sep, SpecificHeatUnits, Err)
        GetSingleData(DataString, IPos, Sep, Value, Err) : SpecificHeat = CSng(Value)
        GetStringData(DataString, IPos, Sep, ThermalConductivityUnits, Err)
        GetSingleData(DataString, IPos, Sep, Value, Err) : ThermalConductivity = CSng(Value)
        GetSingleData(DataString, IPos, Sep, Value, Err) : d50 = CSng(Value)
        GetSingleData(DataString, IPos, Sep, Value, Err) : d85 = CSng(Value)
        GetStringData(DataString, IPos, Sep, d50d85Units, Err)
        GetSingleData(DataString, IPos, Sep, Value, Err) : VoVs = CSng(Value)
        GetSingleData(DataString, IPos, Sep, Value, Err) : MExponent = CSng(Value)
        GetIntegerData(DataString, IPos, Sep, MRawDataUsed, Err)
        MRawData.ParseDataSetData(DataString, IPos, False)
        GetIntegerData(DataString, IPos, Sep, Flag, Err) : OverrideDensityFlag = (Flag <> 0)
        GetSingleData(DataString, IPos, Sep, Value, Err) : OverrideDensityValue = CSng(Value)
        GetStringData(DataString, IPos, Sep, OverrideDensityUnits, Err)
        GetIntegerData(DataString, IPos, Sep, Flag, Err) : OverrideBulkModulusFlag = (Flag <> 0)
        GetSingleData(DataString, IPos, Sep, Value, Err) : OverrideBulkModulusValue = CSng(Value)
        GetStringData(DataString, IPos, Sep, OverrideBulkModulusUnits, Err)
        GetIntegerData(DataString, IPos, Sep, Flag, Err) : OverrideD50 = (Flag <> 0)
        GetStringData(DataString, IPos, Sep, OverrideD50Units, Err)
        GetIntegerData(DataString, IPos, Sep, Flag, Err) : OverrideD85 = (Flag <> 0)
        GetStringData(DataString, IPos, Sep, OverrideD85Units, Err)
        GetIntegerData(DataString, IPos, Sep, Flag, Err) : OverrideVoVs = (Flag <> 0)
        GetIntegerData(DataString, IPos, Sep, Flag, Err) : OverrideMExponent = (Flag <> 0)
    End Sub

End Class
