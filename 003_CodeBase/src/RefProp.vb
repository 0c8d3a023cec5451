''' <summary>
''' Plain stand-in for the wrapper of the NIST REFPROP property library, which is not part of this
''' code base and is not installed here: there is no REFPROP fluid directory, so its fluid list is
''' empty, every fluid a model names is reported as not found, and property calls give 0. What the
''' program itself does around it (the composition of its project fluids) is done for real.
''' </summary>
Friend Module RefProp

    Friend Enum DynamicPropertyEnum
        Density
        Viscosity
    End Enum

    ''' <summary>A fluid of the REFPROP fluid directory, as the fluid lists show it.</summary>
    Friend Class RefPropFluidData
        Public ShortName As String = ""
        Public FullName As String = ""
        Public Synonym As String = ""
        Public ChemicalFormula As String = ""
        Public FluidStructure As String = ""
    End Class

    ''' <summary>The fluid numbers a model asked for that the REFPROP fluid directory does not hold.</summary>
    Friend ReadOnly FluidIRsNotFound As New List(Of Long)

    ''' <summary>The fluids of the REFPROP fluid directory by number: none here.</summary>
    Friend Function GetFluidDataList() As Dictionary(Of Long, RefPropFluidData)
        Return New Dictionary(Of Long, RefPropFluidData)
    End Function

    ''' <summary>Loads fluid IR from the REFPROP fluid directory; with none here it is noted as not found.</summary>
    Friend Sub Initialize(ByVal IR As Long, ByVal Unused As Boolean)
        If Not GetFluidDataList().ContainsKey(IR) AndAlso Not FluidIRsNotFound.Contains(IR) Then FluidIRsNotFound.Add(IR)
    End Sub

    ''' <summary>
    ''' Sets each project fluid's RefPropComposition, the fraction of each component: its mixture
    ''' fractions, or 1 for a pure fluid.
    ''' </summary>
    Friend Sub ConfigureProjectFluidCompositionArrays()
        For i As Integer = 1 To SystemData.NumberOfProjectFluids
            With SystemData.ProjectFluid(i)
                Array.Clear(.RefPropComposition, 0, .RefPropComposition.Length)
                If .CPNumFluidsInMixture = 0 Then .RefPropComposition(1) = 1
                For c As Integer = 1 To .CPNumFluidsInMixture
                    .RefPropComposition(c) = .CPMixture(c).MixtureFraction
                Next
            End With
        Next
    End Sub

    Friend Function GetProperty_FromPT(ByVal PropertyType As DynamicPropertyEnum, ByVal Pressure As Double, ByVal Temperature As Double, ByVal Composition() As Double, ByVal Phase As Integer) As Double
        Return 0
    End Function

    Friend Function GetVaporPressure_FromT(ByVal Temperature As Double, ByVal Composition() As Double) As Double
        Return 0
    End Function

    Friend Function GetEOSMaxP(ByVal Composition() As Double) As Double
        Return 0
    End Function

    Friend Function GetEOSMinP(ByVal Composition() As Double) As Double
        Return 0
    End Function

    Friend Function GetMaxTemp_FromPandPhase(ByVal Pressure As Double, ByVal Composition() As Double, ByVal Phase As Integer) As Double
        Return 0
    End Function

    Friend Function GetMinTemp_FromPandPhase(ByVal Pressure As Double, ByVal Composition() As Double, ByVal Phase As Integer) As Double
        Return 0
    End Function

End Module
