' Loads a centrifugal pump datasheet from the already opened XML document into the form's fields
' and labels. The click handler works in a fixed order. It reads the tag, project and fluid name,
' then picks a unit set to choose default unit symbols, then finds the "RATED" fluid case and
' reads specific gravity, vapour pressure and viscosity at its temperature. After that it finds
' the rated operating condition for capacity and parses three space-separated coefficient lists at
' that condition's index. Each shown value is painted blue when found and red when missing.
' Symbols pass through ConvertAEXUnitstoAFTUnits, which depends on the defaults that
' SetDefaultAEXUnits writes, so SetDefaultAEXUnits runs before each group of symbol lookups.
Option Strict Off
Option Explicit On
Imports System.Xml
Partial Friend Class AEXDataTransferForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Holds either the parsed Double or the string "Unspecified", which is why it is an Object;
	''' VaporPressure, Viscosity and RatedCapacity follow the same two-way typing.
	''' </summary>
	Private SpecificGravity As Object
	''' <summary>
	''' Set to "S.G. water" when specific gravity is found and to an empty string when it is not; it
	''' is appended to the label after the formatted value.
	''' </summary>
	Private DensityUnits As Object
	Private VaporPressure As Object
	''' <summary>
	''' First holds the document's symbol attribute or the unit-set default, then is overwritten
	''' with the converted display name, e.g. "psi" with a non-absolute basis becomes "psig".
	''' </summary>
	Private VaporPressureUnits As Object
	Private Viscosity As Object
	Private ViscosityUnits As Object
	Private RatedCapacity As Object
	Private RatedCapacityUnits As Object
	
	''' <summary>
	''' The head and flow curve unit fields are fixed strings set by the importer whatever the
	''' document's unit set; no unit attribute of the coefficient lists is read.
	''' </summary>
	Private RatedHeadCurveFlowUnits As Object
	Private RatedHeadCurveHeadUnits As Object
	
	Private RatedNPSHCurveFlowUnits As Object
	Private RatedNPSHCurveNPSHUnits As Object
	
	''' <summary>
	''' Always set to "Percent", in both the found and the missing branch.
	''' </summary>
	Private RatedEffCurveEffUnits As Object
	
	''' <summary>
	''' Does nothing unless OpenDatasheetFile reports success. Every lookup reads the shared xmlDoc
	''' and the shared xmlNode/xmlElement variables, and later sections reuse UnitSet, DataAvail,
	''' LastValue and RatedConditionIndex left by earlier ones, so the sections must keep this
	''' order.
	''' </summary>
	Private Sub BTN_ImportPumpData_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ImportPumpData.Click
		Dim PumpDatasheetIsOpen As Boolean
		PumpDatasheetIsOpen = OpenDatasheetFile()
		
		If PumpDatasheetIsOpen = True Then
			
			Dim b As String
			Dim text_len As String
			Dim i As Integer
			Dim DataComponentIndex(5) As Integer
			Dim Comma1 As Integer
			Dim Comma2 As Integer
			Dim RatedPropertyIndex As Integer
			Dim RatedConditionIndex As Integer
			Dim DataAvail As Boolean
			Dim TempVal As Double
			Dim temp As Object
			Dim RatedTempVal As Double
			Dim VaporBasis As Integer
            ' UnitSet values 0, 1 and 2 select the default symbol sets written by
            ' SetDefaultAEXUnits.
            Dim UnitSet As Integer
			Dim RatedCurveDataString As String
            Dim DataColor As System.Drawing.Color

			UnitSet = 0

			' Item returns Nothing when the index is past the end of the node list, so a Nothing
			' here means no matching element; the field then reads "Unspecified" and its label
			' turns red.
			xmlNode = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eq:id/eq:tag").Item(0)
			If xmlNode Is Nothing Then
				ItemTagNo = "Unspecified"
				DataColor = System.Drawing.Color.Red
			Else
				ItemTagNo = xmlNode.InnerText
				DataColor = System.Drawing.Color.Blue
			End If
            LBL_ItemTagNumberData.Text = ItemTagNo
            LBL_ItemTagNumberData.ForeColor = DataColor

            xmlNode = xmlDoc.GetElementsByTagName("dx:dataSheetHeader/proj:project/proj:id").Item(0)
            If xmlNode Is Nothing Then
                ProjectNo = "Unspecified"
                DataColor = System.Drawing.Color.Red
            Else
                ProjectNo = xmlNode.InnerText
                DataColor = System.Drawing.Color.Blue
            End If
            LBL_ProjectNumberData.Text = ProjectNo
            LBL_ProjectNumberData.ForeColor = DataColor

            ' Same first-match pattern as the tag and project; only the first element in document
            ' order is used.
            xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/objb:name").Item(0)
            If xmlElement Is Nothing Then
                FluidName = "Unspecified"
                DataColor = System.Drawing.Color.Red
            Else
                FluidName = xmlElement.InnerText
                DataColor = System.Drawing.Color.Blue
            End If
            LBL_FluidNameData.Text = FluidName
            LBL_FluidNameData.ForeColor = DataColor

            xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/mtrl:materialProperty").Item(0)
            If xmlElement Is Nothing Then
                temp = DBNull.Value
            Else
                ' GetAttribute returns an empty string for an absent attribute, so an empty value
                ' falls back to the unitSet on the material stream element; IsDBNull is only true
                ' for the placeholder set when an element is missing.
                temp = xmlElement.GetAttribute("unitSet")
                If IsDBNull(temp) OrElse temp = "" Then
                    xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream").Item(0)
                    If xmlElement Is Nothing Then
                        temp = DBNull.Value
                    Else
                        temp = xmlElement.GetAttribute("unitSet")
                    End If
                End If
            End If

            ' Example: "Metric" gives 1 and "USEngineering" gives 2; a missing element, an empty
            ' attribute or any other text gives 0.
            If IsDBNull(temp) Then
                UnitSet = 0
            ElseIf temp = "USEngineering" Then
                UnitSet = 2
            ElseIf temp = "Metric" Then
                UnitSet = 1
            Else
                UnitSet = 0
            End If
            'DefaultAEXUnits  -  Determine the default units for the UnitSet being used in the current AEX datasheet file
            SetDefaultAEXUnits(UnitSet)
            '****************************
            'Find the index of the current
            'case
            DataAvail = False
            ' Scans property types in document order and stops at the first whose upper-cased text
            ' is "RATED"; the mtrl:t entry at the same index becomes RatedTempVal, the key for the
            ' next loop. If no entry is RATED, RatedTempVal keeps its initial 0.
            RatedConditionIndex = 0
            Dim LastValue As Boolean
            LastValue = False
            Do While LastValue = False And DataAvail = False
                xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/mtrl:materialProperty/mtrl:property/mtrl:context/etl:propertyType").Item(RatedConditionIndex)
                If xmlElement Is Nothing Then
                    temp = DBNull.Value
                    LastValue = True
                Else
                    temp = GlobalMod.ToUpperAFT(xmlElement.InnerText)
                End If
                ' The LastValue guard keeps the DBNull placeholder out of the string comparison.
                If Not LastValue AndAlso temp = "RATED" Then
                    xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/mtrl:materialProperty/mtrl:property/mtrl:t").Item(RatedConditionIndex)
                    If xmlElement Is Nothing Then
                    Else
                        ' The text is converted to Double implicitly under Option Strict Off; if
                        ' the temperature element is absent, RatedTempVal keeps its previous
                        ' value.
                        RatedTempVal = xmlElement.InnerText
                    End If
                    DataAvail = True
                Else
                    RatedConditionIndex = RatedConditionIndex + 1
                End If
            Loop
            '****************************
            '****************************
            'Read the fluid data given
            'the index of the current case
            LastValue = False
            DataAvail = False
            ' Stops at the first fixed-property temperature equal to RatedTempVal; that index then
            ' selects from the specific gravity, vapour pressure and viscosity lists, so the nth
            ' entry of each list is taken as the nth property. Example: temperatures 293 and 313
            ' with RatedTempVal 313 give index 1.
            RatedPropertyIndex = 0
            Do While LastValue = False And DataAvail = False
                xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/mtrl:materialProperty/mtrl:property/mtrl:context/mtrl:fixedProperty/mtrl:t").Item(RatedPropertyIndex)
                ' Running past the last temperature paints the three fluid labels red but leaves
                ' their text as it was.
                If xmlElement Is Nothing Then
                    temp = DBNull.Value
                    LastValue = True
                    DataColor = System.Drawing.Color.Red
                    LBL_SpecificGravityData.ForeColor = DataColor
                    LBL_VaporPressureData.ForeColor = DataColor
                    LBL_ViscosityData.ForeColor = DataColor
                Else
                    TempVal = xmlElement.InnerText
                End If
                ' This is an exact Double comparison, so the two temperatures must parse to the
                ' identical value.
                If TempVal = RatedTempVal Then
                    xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/mtrl:materialProperty/mtrl:property/mtrl:specificGravity").Item(RatedPropertyIndex)
                    If xmlElement Is Nothing Then
                        SpecificGravity = "Unspecified"
                        DensityUnits = ""
                        DataColor = System.Drawing.Color.Red
                    Else
                        SpecificGravity = CDbl(xmlElement.InnerText)
                        DensityUnits = "S.G. water"
                        DataColor = System.Drawing.Color.Blue
                    End If
                    ' The "#0.0000" pattern gives four decimals with at least one integer digit,
                    ' e.g. 1.5 shows as "1.5000".
                    LBL_SpecificGravityData.Text = Format(SpecificGravity, "#0.0000") & " " & DensityUnits
                    LBL_SpecificGravityData.ForeColor = DataColor

                    xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/mtrl:materialProperty/mtrl:property/mtrl:vaporP").Item(RatedPropertyIndex)
                    If xmlElement Is Nothing Then
                        VaporPressure = "Unspecified"
                        DataColor = System.Drawing.Color.Red
                    Else
                        VaporPressure = CDbl(xmlElement.InnerText)
                        VaporPressureUnits = xmlElement.GetAttribute("symbol")
                        ' A missing symbol falls back to the pressure default that
                        ' SetDefaultAEXUnits chose for the active unit set, e.g. "bar" for unit
                        ' set 1.
                        If IsDBNull(VaporPressureUnits) OrElse VaporPressureUnits = "" Then
                            VaporPressureUnits = DefaultPressureUnits
                        End If
                        ' An absent, empty or "absolute" basis gives 0; any other text gives 1,
                        ' which selects the gauge names in ConvertAEXUnitstoAFTUnits.
                        temp = xmlElement.GetAttribute("basis")
                        If IsDBNull(temp) OrElse temp = "" Then
                            VaporBasis = 0
                        ElseIf temp = "absolute" Then
                            VaporBasis = 0
                        Else
                            VaporBasis = 1
                        End If
                        DataColor = System.Drawing.Color.Blue
                    End If
                    '**************************************************************************
                    VaporPressureUnits = ConvertAEXUnitstoAFTUnits(AEXUnitTypesEnum.AEX_PRESSURE_UNITS, VaporPressureUnits, VaporBasis)
                    ' After conversion the label reads, for example, "101325.0000 Pascals" for a
                    ' value of 101325 with symbol "Pa" and absolute basis; a symbol outside the
                    ' table shows "Unknown".
                    LBL_VaporPressureData.Text = Format(VaporPressure, "#0.0000") & " " & VaporPressureUnits
                    LBL_VaporPressureData.ForeColor = DataColor

                    xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream/mtrl:materialProperty/mtrl:property/mtrl:viscosity").Item(RatedPropertyIndex)
                    If xmlElement Is Nothing Then
                        Viscosity = "Unspecified"
                        DataColor = System.Drawing.Color.Red
                    Else
                        Viscosity = CDbl(xmlElement.InnerText)
                        ViscosityUnits = xmlElement.GetAttribute("symbol")
                        If IsDBNull(ViscosityUnits) OrElse ViscosityUnits = "" Then
                            ViscosityUnits = DefaultViscosityUnits
                        End If
                        DataColor = System.Drawing.Color.Blue
                    End If
                    ' Viscosity conversion takes no basis: "cP" becomes "centipoise" and "Pa.s"
                    ' becomes "Pa-s".
                    ViscosityUnits = ConvertAEXUnitstoAFTUnits(AEXUnitTypesEnum.AEX_VISCOSITY_UNITS, ViscosityUnits)
                    LBL_ViscosityData.Text = Format(Viscosity, "#0.0000") & " " & ViscosityUnits
                    LBL_ViscosityData.ForeColor = DataColor
                    ' Marking the data found ends the loop, so only the first matching temperature
                    ' is used.
                    DataAvail = True
                Else
                    RatedPropertyIndex = RatedPropertyIndex + 1
                End If
            Loop
            '*****************************
            '****************************
            xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump").Item(0)
            If xmlElement Is Nothing Then
                temp = DBNull.Value
            Else
                temp = xmlElement.GetAttribute("unitSet")
                If IsDBNull(temp) OrElse temp = "" Then
                    xmlElement = xmlDoc.GetElementsByTagName("uo:materialStream").Item(0)
                    If xmlElement Is Nothing Then
                        temp = DBNull.Value
                    Else
                        temp = xmlElement.GetAttribute("unitSet")
                    End If
                End If
            End If

            ' The "Custom" branch assigns nothing, so UnitSet keeps the value derived in the fluid
            ' section and the defaults are reapplied for it.
            If IsDBNull(temp) Then
                UnitSet = 0
            ElseIf temp = "USEngineering" Then
                UnitSet = 2
            ElseIf temp = "Metric" Then
                UnitSet = 1
            ElseIf temp = "Custom" Then
            Else
                UnitSet = 0
            End If
            'DefaultAEXUnits  -  Determine the default units for the UnitSet being used in the current AEX datasheet file
            Call SetDefaultAEXUnits(UnitSet)
            '****************************
            'Find the index of the current
            'case

            DataAvail = False
            ' RatedConditionIndex is reused below to pick the head, efficiency and NPSH
            ' coefficient lists. The nth list is therefore paired with the nth operating
            ' condition. If no condition is "RATED", the index ends one past the last condition,
            ' Item returns Nothing, and all three curves show as Unavailable.
            RatedConditionIndex = 0

            LastValue = False
            ' Looks for the first operating condition typed "RATED"; exhausting the conditions
            ' writes "Unspecified" straight to the capacity label in red.
            Do While LastValue = False And DataAvail = False
                xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:operatingCondition/eqRot:condition/etl:propertyType").Item(RatedConditionIndex)
                If xmlElement Is Nothing Then
                    temp = 0
                    LastValue = True
                    ' End of all the cases
                    DataColor = System.Drawing.Color.Red
                    RatedCapacity = "Unspecified"
                    LBL_RatedCapacityData.Text = "Unspecified"
                    LBL_RatedCapacityData.ForeColor = DataColor
                Else
                    temp = GlobalMod.ToUpperAFT(xmlElement.InnerText)

                End If
                If Not LastValue AndAlso temp = "RATED" Then
                    xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:operatingCondition/eqRot:condition/eqRot:volumetricFlow").Item(RatedConditionIndex)
                    ' A RATED condition without a flow element sets LastValue as well as
                    ' DataAvail, and either flag ends the loop.
                    If xmlElement Is Nothing Then
                        RatedCapacity = "Unspecified"
                        LastValue = True
                        DataColor = System.Drawing.Color.Red
                    Else
                        RatedCapacity = CDbl(xmlElement.InnerText)
                        RatedCapacityUnits = xmlElement.GetAttribute("symbol")
                        If IsDBNull(RatedCapacityUnits) OrElse RatedCapacityUnits = "" Then
                            RatedCapacityUnits = DefaultVolumetricFlowUnits
                        End If
                        DataColor = System.Drawing.Color.Blue
                    End If
                    RatedCapacityUnits = ConvertAEXUnitstoAFTUnits(AEXUnitTypesEnum.AEX_VOLUMETRICFLOW_UNITS, RatedCapacityUnits)
                    ' The flow conversion maps "US_gal/min" to "gal/min" and "ft3/h" to "ft3/hr";
                    ' symbols outside its table read "Unknown".
                    LBL_RatedCapacityData.Text = Format(RatedCapacity, "#0.0000") & " " & RatedCapacityUnits
                    LBL_RatedCapacityData.ForeColor = DataColor
                    DataAvail = True
                Else
                    RatedConditionIndex = RatedConditionIndex + 1
                End If
            Loop
            '*****************************
			
            '*****************************
            ' Read the rated head, rated NPSHr, ratedEffcrotueCoefficients and units at the rated condition (current case)
            'This should be the last element in the center pump performance Curves performanceCurve
            xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance/eqRot:performanceCurve/eqRot:ratedHeadCoefList").Item(RatedConditionIndex)
            ' When there is no head list at the rated index, indices 1 to 5 are zeroed, the curve
            ' is flagged unavailable, the label turns red and the units default to "m3/hr" and
            ' "meters".
            If xmlElement Is Nothing Then
                ReDim RatedHeadCurveCoeff(5)
                For i = 1 To 5
                    RatedHeadCurveCoeff(i) = 0.0#
                Next
                RatedHeadCurveAvailable = False

                DataColor = System.Drawing.Color.Red
                LBL_RatedHeadCurveDataAvailable.Text = "Unavailable"
                LBL_RatedHeadCurveDataAvailable.ForeColor = DataColor

                RatedHeadCurveFlowUnits = "m3/hr"
                RatedHeadCurveHeadUnits = "meters"
            Else
                ' Splits the text on the space character only into a 1-based array that grows by
                ' ReDim Preserve; the parser never writes index 0, and tabs or line breaks do not
                ' separate tokens.
                RatedCurveDataString = xmlElement.InnerText
                'Now parse the string for head curve coefficients
                NumberofHeadCurveCoefficients = 0
                ' Comma1 marks a token's first character and Comma2 the position one past its
                ' last, so Comma2 - Comma1 is the token length passed to Mid.
                Comma1 = -1
                Comma2 = -1
                i = 1
                ' text_len holds a String, and Option Strict Off converts it back to a number in
                ' each comparison with i.
                text_len = GlobalMod.ToSTR(RatedCurveDataString.Length)
                ' Trace with "10 -0.5 0.002" (13 characters): spaces at 3 and 8 close "10" and
                ' "-0.5", the last token reaches i = 13 and is bumped to 14 so Mid(s, 9, 5) gives
                ' "0.002", and the count ends at 3.
                While (i <= text_len)
                    b = Mid(RatedCurveDataString, i, 1)
                    If b <> " " Then
                        Comma1 = i
                        NumberofHeadCurveCoefficients = NumberofHeadCurveCoefficients + 1
                        Comma2 = Comma1 + 1
                        i = i + 1
                        DataAvail = True
                        Do While DataAvail = True
                            b = Mid(RatedCurveDataString, i, 1)
                            ' At i equal to text_len the last character still belongs to the
                            ' token, so i is advanced to include it. With a one-character final
                            ' token, i is already past the end, Mid returned "", and Comma2 lies
                            ' one past the token with no bump.
                            If b = " " Or i >= text_len Then
                                If i = text_len Then
                                    i = i + 1
                                End If
                                Comma2 = i
                                ReDim Preserve RatedHeadCurveCoeff(NumberofHeadCurveCoefficients)
                                ' CDbl throws on a token that is not a number, and nothing in this
                                ' handler catches it.
                                RatedHeadCurveCoeff(NumberofHeadCurveCoefficients) = CDbl(Mid(RatedCurveDataString, Comma1, Comma2 - Comma1))
                                DataAvail = False
                                i = i + 1
                            Else
                                i = i + 1
                            End If
                        Loop

                    Else
                        i = i + 1
                    End If
                End While

                RatedHeadCurveFlowUnits = "m3/hr"
                RatedHeadCurveHeadUnits = "meters"
                ' Text that is empty or only spaces leaves the count at 0 and the array as it was,
                ' yet still reaches this Available branch.
                RatedHeadCurveAvailable = True

                DataColor = System.Drawing.Color.Blue
                LBL_RatedHeadCurveDataAvailable.Text = "Available"
                LBL_RatedHeadCurveDataAvailable.ForeColor = DataColor
            End If
            '*****************************
			
            '*****************************
            ' Read the rated head, rated NPSHr, ratedEffcrotueCoefficients and units at the rated condition (current case)
            'This should be the last element in the center pump performance Curves performanceCurve
            xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance/eqRot:performanceCurve/eqRot:ratedEfficiencyCoefList").Item(RatedConditionIndex)
            ' Same missing-list handling as the head curve: five zeroed coefficients, the flag
            ' false and a red label.
            If xmlElement Is Nothing Then
                ReDim RatedEffCurveCoeff(5)
                For i = 1 To 5
                    RatedEffCurveCoeff(i) = 0.0#
                Next
                RatedEffCurveAvailable = False

                DataColor = System.Drawing.Color.Red
                LBL_RatedEffCurveDataAvailable.Text = "Unavailable"
                LBL_RatedEffCurveDataAvailable.ForeColor = DataColor

                RatedEffCurveEffUnits = "Percent"
            Else
                ' Same space tokenizer as the head curve, filling RatedEffCurveCoeff and
                ' NumberofEffCurveCoefficients.
                RatedCurveDataString = xmlElement.InnerText
                'Now parse the string for Eff curve coefficients
                NumberofEffCurveCoefficients = 0
                Comma1 = -1
                Comma2 = -1
                i = 1
                text_len = GlobalMod.ToSTR(RatedCurveDataString.Length)
                While (i <= text_len)
                    b = Mid(RatedCurveDataString, i, 1)
                    If b <> " " Then
                        Comma1 = i
                        NumberofEffCurveCoefficients = NumberofEffCurveCoefficients + 1
                        Comma2 = Comma1 + 1
                        i = i + 1
                        DataAvail = True
                        Do While DataAvail = True
                            b = Mid(RatedCurveDataString, i, 1)
                            If b = " " Or i >= text_len Then
                                If i = text_len Then
                                    i = i + 1
                                End If
                                Comma2 = i
                                ReDim Preserve RatedEffCurveCoeff(NumberofEffCurveCoefficients)
                                RatedEffCurveCoeff(NumberofEffCurveCoefficients) = CDbl(Mid(RatedCurveDataString, Comma1, Comma2 - Comma1))
                                DataAvail = False
                                i = i + 1
                            Else
                                i = i + 1
                            End If
                        Loop
                    Else
                        i = i + 1
                    End If
                End While
                RatedEffCurveEffUnits = "Percent"
                RatedEffCurveAvailable = True

                DataColor = System.Drawing.Color.Blue
                LBL_RatedEffCurveDataAvailable.Text = "Available"
                LBL_RatedEffCurveDataAvailable.ForeColor = DataColor
            End If
            '*****************************
			
            '*****************************
            ' Read the rated head, rated NPSHr, ratedEffcrotueCoefficients and units at the rated condition (current case)
            'This should be the last element in the center pump performance Curves performanceCurve
            xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance/eqRot:performanceCurve/eqRot:ratedNPSHCoefList").Item(RatedConditionIndex)
            ' Same missing-list handling for NPSH, with the units defaulting to "m3/hr" and
            ' "meters".
            If xmlElement Is Nothing Then
                ReDim RatedNPSHCurveCoeff(5)
                For i = 1 To 5
                    RatedNPSHCurveCoeff(i) = 0.0#
                Next
                RatedNPSHCurveAvailable = False

                DataColor = System.Drawing.Color.Red
                LBL_RatedNPSHCurveDataAvailable.Text = "Unavailable"
                LBL_RatedNPSHCurveDataAvailable.ForeColor = DataColor

                RatedNPSHCurveFlowUnits = "m3/hr"
                RatedNPSHCurveNPSHUnits = "meters"
            Else
                ' Same space tokenizer, filling RatedNPSHCurveCoeff and
                ' NumberofNPSHCurveCoefficients; the trace given for the head curve applies here
                ' too.
                RatedCurveDataString = xmlElement.InnerText
                'Now parse the string for NPSH curve coefficients
                NumberofNPSHCurveCoefficients = 0
                Comma1 = -1
                Comma2 = -1
                i = 1
                text_len = GlobalMod.ToSTR(RatedCurveDataString.Length)
                While (i <= text_len)
                    b = Mid(RatedCurveDataString, i, 1)
                    If b <> " " Then
                        Comma1 = i
                        NumberofNPSHCurveCoefficients = NumberofNPSHCurveCoefficients + 1
                        Comma2 = Comma1 + 1
                        i = i + 1
                        DataAvail = True
                        Do While DataAvail = True
                            b = Mid(RatedCurveDataString, i, 1)
                            If b = " " Or i >= text_len Then
                                If i = text_len Then
                                    i = i + 1
                                End If
                                Comma2 = i
                                ReDim Preserve RatedNPSHCurveCoeff(NumberofNPSHCurveCoefficients)
                                RatedNPSHCurveCoeff(NumberofNPSHCurveCoefficients) = CDbl(Mid(RatedCurveDataString, Comma1, Comma2 - Comma1))
                                DataAvail = False
                                i = i + 1
                            Else
                                i = i + 1
                            End If
                        Loop
                    Else
                        i = i + 1
                    End If
                End While


                RatedNPSHCurveFlowUnits = "m3/hr"
                RatedNPSHCurveNPSHUnits = "meters"

                RatedNPSHCurveAvailable = True

                DataColor = System.Drawing.Color.Blue
                LBL_RatedNPSHCurveDataAvailable.Text = "Available"
                LBL_RatedNPSHCurveDataAvailable.ForeColor = DataColor
            End If
			
			' The loaded flag is set before SetControls runs, so SetControls sees it together with
			' every label, coefficient array and availability flag set above.
			PumpDatasheetIsLoaded = True
			Dim datasheetcontrolsAreset As Boolean
			datasheetcontrolsAreset = SetControls()
			
		End If
		
	End Sub
	
    ''' <summary>
    ''' Maps document unit symbols to display names by unit type (0 to 6, as the case comments label
    ''' them) and, for pressure, by basis. A symbol not in a handled table returns "Unknown". Types
    ''' 0 and 5, pressure bases other than 0 or 1, and types outside 0 to 6 assign nothing, so the
    ''' function returns Nothing.
    ''' </summary>
    Private Function ConvertAEXUnitstoAFTUnits(ByRef AEXUnitType As Integer, ByRef AEXUnit As Object, Optional ByRef UnitBasis As Integer = 0) As String

        Select Case AEXUnitType
            Case 0 'Density units
            Case 1 'volumetric Flow units
                Select Case AEXUnit
                    Case "m3/s"
                        ConvertAEXUnitstoAFTUnits = "m3/sec"
                    Case "m3/s"
                        ConvertAEXUnitstoAFTUnits = "m3/sec"
                    Case "ft3/h"
                        ConvertAEXUnitstoAFTUnits = "ft3/hr"
                    Case "US_gal/min"
                        ConvertAEXUnitstoAFTUnits = "gal/min"
                    Case Else
                        ConvertAEXUnitstoAFTUnits = "Unknown"
                End Select
            Case 2 'Length or Head units
                Select Case AEXUnit
                    Case "m"
                        ConvertAEXUnitstoAFTUnits = "meters"
                    Case "m"
                        ConvertAEXUnitstoAFTUnits = "meters"
                    Case "ft"
                        ConvertAEXUnitstoAFTUnits = "feet"
                    Case Else
                        ConvertAEXUnitstoAFTUnits = "Unknown"
                End Select
            Case 3 'Pressure Units
                ' Example: ("bar", basis 1) returns "barG" and ("bar", basis 0) returns "bar"; psi
                ' becomes "psia" or "psig".
                Select Case UnitBasis
                    Case 0 'UnitBasis of 0 means absolute UnitBasis of 1 means gage 
                        Select Case AEXUnit
                            Case "Pa"
                                ConvertAEXUnitstoAFTUnits = "Pascals"
                            Case "bar"
                                ConvertAEXUnitstoAFTUnits = "bar"
                            Case "psi"
                                ConvertAEXUnitstoAFTUnits = "psia"
                            Case Else
                                ConvertAEXUnitstoAFTUnits = "Unknown"
                        End Select
                    Case 1
                        Select Case AEXUnit
                            Case "Pa"
                                ConvertAEXUnitstoAFTUnits = "Pascals (g)"
                            Case "bar"
                                ConvertAEXUnitstoAFTUnits = "barG"
                            Case "psi"
                                ConvertAEXUnitstoAFTUnits = "psig"
                            Case Else
                                ConvertAEXUnitstoAFTUnits = "Unknown"
                        End Select
                End Select
            Case 4 'Power units
                Select Case AEXUnit
                    Case "W"
                        ConvertAEXUnitstoAFTUnits = "W"
                    Case "kW"
                        ConvertAEXUnitstoAFTUnits = "kW"
                    Case "hp"
                        ConvertAEXUnitstoAFTUnits = "hp"
                    Case Else
                        ConvertAEXUnitstoAFTUnits = "Unknown"
                End Select
            Case 5
                'Temperature
            Case 6
                ' Type 6 covers the viscosity symbols that the fluid import passes with
                ' AEX_VISCOSITY_UNITS.
                Select Case AEXUnit
                    Case "Pa.s"
                        ConvertAEXUnitstoAFTUnits = "Pa-s"
                    Case "cP"
                        ConvertAEXUnitstoAFTUnits = "centipoise"
                    Case "cP"
                        ConvertAEXUnitstoAFTUnits = "centipoise"
                    Case Else
                        ConvertAEXUnitstoAFTUnits = "Unknown"
                End Select
        End Select
		
	End Function
	
    ''' <summary>
    ''' Reverses the mapping into the ByRef Unit and, for pressure, UnitBasis (0 absolute, 1 gauge);
    ''' e.g. "psig" sets Unit "psi" and UnitBasis 1. Unmatched names, and unit types 0, 1, 5 and 6,
    ''' leave both arguments unchanged, so the caller's prior values survive.
    ''' </summary>
    Private Sub ConvertAFTUnitstoAEXUnits(ByRef UnitType As Integer, ByRef AFTUnit As Object, ByRef Unit As Object, Optional ByRef UnitBasis As Integer = 0)

        Select Case UnitType
            Case 0 'Density units
            Case 1 'volumetric Flow units
            Case 2 'Length or Head units
                Select Case AFTUnit
                    Case "meters"
                        Unit = "m"
                    Case "feet"
                        Unit = "ft"
                End Select
            Case 3 'Pressure Units
                Select Case AFTUnit
                    Case "Pascals"
                        Unit = "Pa"
                        UnitBasis = 0
                    Case "Pascals (g)"
                        Unit = "Pa"
                        UnitBasis = 1
                    Case "bar"
                        Unit = "bar"
                        UnitBasis = 0
                    Case "barG"
                        Unit = "bar"
                        UnitBasis = 1
                    Case "psia"
                        Unit = "psi"
                        UnitBasis = 0
                    Case "psig"
                        Unit = "psi"
                        UnitBasis = 1
                End Select
            Case 4 'Power units
                Select Case AFTUnit
                    Case "W"
                        Unit = "W"
                    Case "kW"
                        Unit = "kW"
                    Case "hp"
                        Unit = "hp"
                End Select
            Case 5 'Temperature
            Case 6
        End Select
		
	End Sub
	
	
    ''' <summary>
    ''' Writes the shared default symbols used when a document value has no symbol attribute: set 0
    ''' uses base SI units, 1 metric practical units and 2 US units. Other values leave the defaults
    ''' from the previous call. Every flow, pressure and viscosity default here is a key in
    ''' ConvertAEXUnitstoAFTUnits, so a missing symbol still converts to a named unit rather than
    ''' "Unknown".
    ''' </summary>
    Private Sub SetDefaultAEXUnits(ByRef UnitSet As Integer)

        Select Case UnitSet
            Case 0
                DefaultDensityUnits = "kg/m3"
                DefaultVolumetricFlowUnits = "m3/s"
                DefaultLengthUnits = "m"
                DefaultPressureUnits = "Pa"
                DefaultPowerUnits = "W"
                DefaultTemperatureUnits = "K"
                DefaultViscosityUnits = "Pa.s"
            Case 1
                DefaultDensityUnits = "kg/m3"
                DefaultVolumetricFlowUnits = "m3/s"
                DefaultLengthUnits = "m"
                DefaultPressureUnits = "bar"
                DefaultPowerUnits = "kW"
                DefaultTemperatureUnits = "degC"
                DefaultViscosityUnits = "cP"
            Case 2
                DefaultDensityUnits = "lb/ft3"
                DefaultVolumetricFlowUnits = "US_gal/min"
                DefaultLengthUnits = "ft"
                DefaultPressureUnits = "psi"
                DefaultPowerUnits = "hp"
                DefaultTemperatureUnits = "degF"
                DefaultViscosityUnits = "cP"
        End Select
		
	End Sub
End Class
