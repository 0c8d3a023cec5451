''' <summary>
''' Stand-in for the host program's own API library (AFTAPI), the thermal link's side of this
''' model. It answers from the model in CodeBase: its junctions with their numbers, names and types,
''' and the pipes that join a junction. The host's solver and its heat-exchanger junction data are
''' absent, so a run fails (-2) and heat-exchanger and pipe result values answer ERR. The second
''' program is reached through the API client (ArrowAPI.AFTAPIClient) and its endpoint setting.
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

    Friend Class AFTAPIService

        Private Shared Locked As Boolean
        Private Shared Paused As Boolean
        ''' <summary>The information messages the link created, in order.</summary>
        Friend Shared ReadOnly Messages As New List(Of String)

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

        Friend Function AFTAPIGetHeatExchangerInputValue(ByVal JunctionTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamJunctionHeatExchangerInput, ByVal Units As String) As String
            Return Reply("Get", Parameter.ToString(), Nothing, Units)
        End Function

        Friend Function AFTAPISetHeatExchangerValue(ByVal JunctionTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamJunctionHeatExchangerInput, ByVal UserValueString As String, ByVal Units As String) As String
            Return Reply("Set", Parameter.ToString(), Nothing, Units)
        End Function

        Friend Function AFTAPIGetHeatExchangerOutputValue(ByVal JunctionTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamJunctionHeatExchangerOutput, ByVal Units As String) As String
            Return Reply("Get", Parameter.ToString(), Nothing, Units)
        End Function

        Friend Function AFTAPIGetPipeOutputValue(ByVal PipeTag As Integer, ByVal Parameter As AFTAPIParameters.APIParamPipeOutput, ByVal Units As String) As String
            Return Reply("Get", Parameter.ToString(), Nothing, Units)
        End Function

        Friend Function AFTAPILockModel() As String
            Locked = True
            Return Reply("Lock", "Locked", CStr(Locked), "")
        End Function

        Friend Function AFTAPIUnlockModel() As String
            Locked = False
            Return Reply("Lock", "Locked", CStr(Locked), "")
        End Function

        ''' <summary>The host's solver is absent: every run fails.</summary>
        Friend Function AFTAPIStartRun(ByVal SilentRun As Boolean) As ArrowAPI.AFTAPIActionErrorEnum
            Return ArrowAPI.AFTAPIActionErrorEnum.Failed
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
