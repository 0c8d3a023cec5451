''' <summary>
''' Stand-in for the host program's own API library (AFTAPI), the thermal link's side of this
''' model. It answers from the model in CodeBase: its junctions with their numbers, names and types,
''' and the pipes that join a junction. The host's heat-exchanger junction data and its solver are
''' absent: the data the link reads and sets is kept here for each heat exchanger the host gives
''' (HeatExchangers), and a run balances each one's heat on its stream (specified heat rate in: the
''' stream leaving is warmed by the heat rate over mass flow times specific heat). With none kept a
''' run fails (-2); values that can't be answered are ERR. The second program is reached through
''' the API client (ArrowAPI.AFTAPIClient) and its endpoint setting.
''' </summary>
Friend Module AFTAPI

    ''' <summary>The parameter lists of the API calls: the same codes as the client's data contracts.</summary>
    Friend Class AFTAPIParameters
        Friend Enum APIParamJunctionHeatExchangerInput As Integer
            HeatRate = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.HeatRate
            SecFlow = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecFlow
            SecTemp = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecTemp
            SecSpecHeat = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecSpecHeat
            ThermalModel = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ThermalModel
            SecConvectCoef = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecConvectCoef
            OverallUCalculationMode = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.OverallUCalculationMode
            ReferenceConvectionCoefficient = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReferenceConvectionCoefficient
            ReferenceMassFlow = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReferenceMassFlow
            ReferenceDynamicViscosity = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReferenceDynamicViscosity
            ReynoldRatioExponent = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReynoldRatioExponent
        End Enum

        Friend Enum APIParamJunctionHeatExchangerOutput As Integer
            HeatRateIn = ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerOutput.HeatRateIn
        End Enum

        Friend Enum APIParamPipeOutput As Integer
            MassFlowRate = ArrowAPI.AFTAPIParametersAPIParamPipeOutput.MassFlowRate
            TemperatureStagnationOutlet = ArrowAPI.AFTAPIParametersAPIParamPipeOutput.TemperatureStagnationOutlet
            SpecificHeatAverage = ArrowAPI.AFTAPIParametersAPIParamPipeOutput.SpecificHeatAverage
            ReynoldsNumberAverage = ArrowAPI.AFTAPIParametersAPIParamPipeOutput.ReynoldsNumberAverage
            DiameterHydraulic = ArrowAPI.AFTAPIParametersAPIParamPipeOutput.DiameterHydraulic
        End Enum
    End Class

    ''' <summary>
    ''' Whether the program AppNumber is open: for the second program (appNumberArrow), whether its API
    ''' service answers at the client's endpoint within TimeoutSeconds.
    ''' </summary>
    Friend Function CheckIfHostOpen(ByVal AppNumber As appNumbers, ByVal TimeoutSeconds As Integer) As Boolean
        If AppNumber <> appNumbers.appNumberArrow Then Return False
        Dim Client As New ArrowAPI.AFTAPIClient()
        Try
            Client.InnerChannel.OperationTimeout = TimeSpan.FromSeconds(TimeoutSeconds)
            Client.AFTAPIModelIsDefined()
            Client.Close()
            Return True
        Catch ex As Exception
            Client.Abort()
            Return False
        End Try
    End Function

    ''' <summary>A heat exchanger's data as the host keeps it: its thermal model (specified heat rate in constant), the heat rate into its stream (Btu/s), the stream's mass flow (lbm/sec) and specific heat (Btu/lbm-R); Solved after a run.</summary>
    Friend Class HeatExchangerData
        Friend ThermalModel As Integer = HexEnum.HexHeatInConstant
        Friend HeatRate As Double
        Friend MassFlow As Double
        Friend SpecificHeat As Double = 1
        Friend Solved As Boolean
    End Class

    Friend Class AFTAPIService

        Private Shared Locked As Boolean
        Private Shared Paused As Boolean
        ''' <summary>The information messages the link created, in order.</summary>
        Friend Shared ReadOnly Messages As New List(Of String)
        ''' <summary>The host's heat-exchanger data by junction number.</summary>
        Friend Shared ReadOnly HeatExchangers As New Dictionary(Of Integer, HeatExchangerData)

        ''' <summary>The model's junctions: number, name and type (HEAT_EXCH for a heat exchanger).</summary>
        Friend Function AFTAPIGetAllObjects() As String
            Dim Objects As New System.Xml.Linq.XElement("objects")
            For JctIndex As Integer = 1 To MaxJctIndex
                With JctObj(JctIndex)
                    Objects.Add(New System.Xml.Linq.XElement("junction", New System.Xml.Linq.XElement("number", .Number),
                        New System.Xml.Linq.XElement("name", .Name), New System.Xml.Linq.XElement("type", [Enum].GetName(GetType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum), .JctType))))
                End With
            Next
            Return Objects.ToString()
        End Function

        ''' <summary>The pipe number that leaves (Direction 1) or enters (-1) junction number JunctionTag.</summary>
        Friend Function AFTAPIGetPipeTagsForJunction(ByVal JunctionTag As Integer, ByVal Direction As Integer) As String
            Dim JctIndex As Integer
            For JctIndex = 1 To MaxJctIndex
                If JctObj(JctIndex).Number = JunctionTag Then Exit For
            Next
            For PipeIndex As Integer = 1 To MaxPipeIndex
                With PipeObj(PipeIndex)
                    If (Direction = 1 AndAlso .UpstreamJctIndex = JctIndex) OrElse (Direction = -1 AndAlso .DownstreamJctIndex = JctIndex) Then
                        Return Reply("Get", "PipeTag", CStr(.Number), "")
                    End If
                End With
            Next
            Return Reply("Get", "PipeTag", Nothing, "")
        End Function

        ''' <summary>A heat exchanger's thermal model, or its heat rate in Btu/s.</summary>
        Friend Function AFTAPIGetHeatExchangerInputValue(ByVal JunctionTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamJunctionHeatExchangerInput, ByVal Units As String) As String
            Dim Exchanger As HeatExchangerData = Nothing
            If HeatExchangers.TryGetValue(JunctionTag, Exchanger) Then
                If Parameter = AFTAPIParameters.APIParamJunctionHeatExchangerInput.ThermalModel Then Return Reply("Get", Parameter.ToString(), CStr(Exchanger.ThermalModel), "")
                If Parameter = AFTAPIParameters.APIParamJunctionHeatExchangerInput.HeatRate AndAlso (Units = "" OrElse Units = "Btu/s") Then Return Reply("Get", Parameter.ToString(), CStr(Exchanger.HeatRate), "Btu/s")
            End If
            Return Reply("Get", Parameter.ToString(), Nothing, Units)
        End Function

        ''' <summary>Sets a heat exchanger's heat rate (Btu/s); its results wait for the next run.</summary>
        Friend Function AFTAPISetHeatExchangerValue(ByVal JunctionTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamJunctionHeatExchangerInput, ByVal UserValueString As String, ByVal Units As String) As String
            Dim Exchanger As HeatExchangerData = Nothing
            Dim Value As Double
            If HeatExchangers.TryGetValue(JunctionTag, Exchanger) AndAlso Parameter = AFTAPIParameters.APIParamJunctionHeatExchangerInput.HeatRate AndAlso
                    (Units = "" OrElse Units = "Btu/s") AndAlso Double.TryParse(UserValueString, Value) Then
                Exchanger.HeatRate = Value
                Exchanger.Solved = False
                Return Reply("Set", Parameter.ToString(), UserValueString, "Btu/s")
            End If
            Return Reply("Set", Parameter.ToString(), Nothing, Units)
        End Function

        Friend Function AFTAPIGetHeatExchangerOutputValue(ByVal JunctionTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamJunctionHeatExchangerOutput, ByVal Units As String) As String
            Dim Exchanger As HeatExchangerData = Nothing
            If HeatExchangers.TryGetValue(JunctionTag, Exchanger) AndAlso Exchanger.Solved AndAlso (Units = "" OrElse Units = "Btu/s") Then
                Return Reply("Get", Parameter.ToString(), CStr(Exchanger.HeatRate), "Btu/s")
            End If
            Return Reply("Get", Parameter.ToString(), Nothing, Units)
        End Function

        ''' <summary>
        ''' The results of a pipe into or out of a solved heat exchanger: its mass flow (lbm/sec),
        ''' specific heat (Btu/lbm-R) and outlet temperature (deg. R): the fluid temperature of the
        ''' pipe into the exchanger, warmed by the heat rate for the pipe out of it.
        ''' </summary>
        Friend Function AFTAPIGetPipeOutputValue(ByVal PipeTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamPipeOutput, ByVal Units As String) As String
            Dim Value As String = Nothing, Own As String = ""
            For PipeIndex As Integer = 1 To MaxPipeIndex
                If PipeObj(PipeIndex).Number <> PipeTag Then Continue For
                For Each Exchanger As KeyValuePair(Of Integer, HeatExchangerData) In HeatExchangers
                    Dim Leaving As Boolean = JctObj(PipeObj(PipeIndex).UpstreamJctIndex).Number = Exchanger.Key
                    Dim Entering As CPipe = Nothing
                    For Other As Integer = 1 To MaxPipeIndex
                        If JctObj(PipeObj(Other).DownstreamJctIndex).Number = Exchanger.Key Then Entering = PipeObj(Other)
                    Next
                    If Entering Is Nothing OrElse Not Exchanger.Value.Solved OrElse Not (Leaving OrElse PipeObj(PipeIndex) Is Entering) Then Continue For
                    With Exchanger.Value
                        Select Case Parameter
                            Case AFTAPIParameters.APIParamPipeOutput.MassFlowRate
                                Value = CStr(.MassFlow) : Own = "lbm/sec"
                            Case AFTAPIParameters.APIParamPipeOutput.SpecificHeatAverage
                                Value = CStr(.SpecificHeat) : Own = "Btu/lbm-R"
                            Case AFTAPIParameters.APIParamPipeOutput.TemperatureStagnationOutlet
                                Value = CStr(ConvertTemperature(Entering.FluidTemperature, Entering.FluidTemperatureUnits, "deg. R") + If(Leaving, .HeatRate / (.MassFlow * .SpecificHeat), 0)) : Own = "deg. R"
                        End Select
                    End With
                Next
            Next
            If Units <> "" AndAlso Units <> Own Then Value = Nothing
            Return Reply("Get", Parameter.ToString(), Value, Own)
        End Function

        Friend Function AFTAPILockModel() As String
            Locked = True
            Return Reply("Lock", "Locked", CStr(Locked), "")
        End Function

        Friend Function AFTAPIUnlockModel() As String
            Locked = False
            Return Reply("Lock", "Locked", CStr(Locked), "")
        End Function

        ''' <summary>Balances each heat exchanger's heat on its stream; fails when paused, with none kept, or with one without flow.</summary>
        Friend Function AFTAPIStartRun(ByVal SilentRun As Boolean) As ArrowAPI.AFTAPIActionErrorEnum
            If Paused OrElse HeatExchangers.Count = 0 OrElse HeatExchangers.Values.Any(Function(Exchanger) Exchanger.MassFlow <= 0 OrElse Exchanger.SpecificHeat <= 0) Then
                Return ArrowAPI.AFTAPIActionErrorEnum.Failed
            End If
            For Each Exchanger As HeatExchangerData In HeatExchangers.Values
                Exchanger.Solved = True
            Next
            Return ArrowAPI.AFTAPIActionErrorEnum.NoError
        End Function

        Friend Function AFTAPIPauseRun() As ArrowAPI.AFTAPIActionErrorEnum
            Paused = True
            Return ArrowAPI.AFTAPIActionErrorEnum.NoError
        End Function

        Friend Function AFTAPIUnpauseRun() As ArrowAPI.AFTAPIActionErrorEnum
            Paused = False
            Return ArrowAPI.AFTAPIActionErrorEnum.NoError
        End Function

        Friend Function AFTAPICancelRun() As ArrowAPI.AFTAPIActionErrorEnum
            Paused = False
            For Each Exchanger As HeatExchangerData In HeatExchangers.Values
                Exchanger.Solved = False
            Next
            Return ArrowAPI.AFTAPIActionErrorEnum.NoError
        End Function

        Friend Function AFTAPICreateInformationMessage(ByVal Message As String) As String
            Messages.Add(Message)
            Return Reply("Message", "Information", Message, "")
        End Function

        ''' <summary>The API's XML reply: Action/Parameter/name, value (ERR when it can't be answered) and units.</summary>
        Private Shared Function Reply(ByVal Action As String, ByVal Name As String, ByVal Value As String, ByVal Units As String) As String
            Return New System.Xml.Linq.XElement("AFTAPI", New System.Xml.Linq.XElement(Action, New System.Xml.Linq.XElement("Parameter",
                New System.Xml.Linq.XElement("name", Name), New System.Xml.Linq.XElement("value", If(Value, "ERR")),
                New System.Xml.Linq.XElement("units", If(Units, ""))))).ToString()
        End Function
    End Class

End Module
