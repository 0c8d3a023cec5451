' Computes fluid property tables for the fluid shown in MainForm's tree, and keeps the
' recent-fluid list and the alias table in step with that fluid. CalculateOutput reads the inputs
' and initialises the property engine. For each point it converts the inputs to internal units,
' sets a state either directly through Var1Calc or Var2Calc or through the bracketing searches,
' and CalcOutputProps reads that state back into ResultsMatrix in the user's units. The searches
' return no value: each leaves its final state in the engine for the AFTGetPropertyResults calls
' that follow. WorkingFluidObj, RecentFluids and MainForm's CPFluidName/CPFluidNameAlias arrays
' are the shared state that the list, tree and alias routines read and write.
Option Strict Off
Option Explicit On

Friend Module CPViewWork

#Region "CheckFluidType"


  ''' <summary>
  ''' True only when the tree holds exactly one top-level node whose IR number lies in 600..755
  ''' inclusive: 600 and 755 give True, 599 and 756 give False, and an empty tree gives False. Each
  ''' call reads the tree afresh, so callers get the current fluid rather than a cached answer.
  ''' </summary>
  Friend Function IsLDBFluid() As Boolean
    With MainForm.TVW_ProjectFluids
      If .Nodes.Count = 1 Then
        If Fluid.SysPropGetIR(.Nodes.Item(0).Name) >= 600 And Fluid.SysPropGetIR(.Nodes.Item(0).Name) <= 755 Then
          Return True
        End If
      End If
    End With
    Return False
  End Function
#End Region

  'problem with setup path to find the Tornevia data

  Friend Function UserBrowseToData() As Boolean
    ' In EXE_Mode, run-time errors are skipped by On Error Resume Next instead of being raised;
    ' the same switch opens most routines in this module. The function loops until the user picks
    ' a folder that holds PathObj(gTorneviaPath).FileName or browsing is abandoned, and returns
    ' blnOK.
    If EXE_Mode = True Then
      On Error Resume Next
    End If
    Dim strPrompt As String
    Dim intMsgVal As MsgBoxResult
    Dim strFullPath As String
    Dim strTempPath As String
    Dim blnOK As Boolean
    With PathObj(gTorneviaPath)    'path type
      ' FileName is read once. Each candidate folder is tested by making it the current directory
      ' and then checking this name, so the test depends on the chosen folder only when FileName
      ' is relative.
      strFullPath = .FileName
      strPrompt = "The Tornevia data files were not found. Would you like to browse to where they are located?"
      intMsgVal = MsgBox(strPrompt, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, AFTAppName)
      If intMsgVal = MsgBoxResult.Yes Then
        strTempPath = ""
        Do
          blnOK = False

          strTempPath = Browser.GetPathString(1, "Folder Containing Tornevia Data", "")  'get new path from Browse routine

          If Left(strTempPath, 3) = "*/*" Then
            blnOK = True
            strTempPath = ""
          Else
            ' The folder is stored relative to the application directory, so the current directory
            ' is first set to that directory and then to the relative path before the file test.
            ' The results of SetCurrentDirectory land in intMsgVal and are not checked.
            strTempPath = Common.MakeRelativePath(strTempPath, My.Application.Info.DirectoryPath)
            intMsgVal = SetCurrentDirectory(My.Application.Info.DirectoryPath)
            intMsgVal = SetCurrentDirectory(strTempPath)

            If Not FileExists(strFullPath) Then
              MsgBox("Tornevia data was not found in that folder.", MsgBoxStyle.Exclamation, AFTAppName)
              ' Clearing strTempPath keeps the Do loop running, so after a folder without the file
              ' the user browses again.
              strTempPath = ""
            End If
          End If
        Loop While blnOK = False And strTempPath = ""

        ' Reached only with a folder that passed the file test, which leaves blnOK False. The
        ' folder is appended to any existing entries with a comma, so "a" plus "b" gives "a, b".
        If blnOK = False And strTempPath <> "" Then
          Dim strMsg As String
          With PathObj(gTorneviaPath)
            If Len(.FullPathString) > 0 Then
              .FullPathString = .FullPathString & ", " & Trim(strTempPath)
            Else
              .FullPathString = Trim(strTempPath)
            End If
            Dim numPaths As Integer = .NumPaths
            numPaths = .FindPathToFile(numPaths, False)
          End With
          strMsg = "It is recommended that you update the control.aft file with this new Tornevia data path information. " & _
                   "Do you want to update the control.aft file now?"
          intMsgVal = MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AFTAppName)
          If intMsgVal = MsgBoxResult.Yes Then
            ' UpdateControlAFT(4) runs only when the user agrees; declining changes only the
            ' in-memory path object.
            Call UpdateControlAFT(4)
          End If
        End If

      Else
        blnOK = True
      End If
    End With   'PathObj

    Return blnOK

  End Function


#Region "UpdateRecentFluids"

  ''' <summary>
  ''' Moves WorkingFluidObj to the front of the most-recently-used list RecentFluids, matching on
  ''' FluidName, then refreshes the drop-down and saves the list. Example with [A, B, C] and working
  ''' fluid B: B is found at 1, slot 1 takes A to give [A, A, C], and slot 0 gets a fresh copy of B
  ''' to give [B, A, C].
  ''' </summary>
  Friend Sub UpdateRecentFluids()
    If EXE_Mode = True Then
      On Error Resume Next
    End If
    Dim blnFound As Boolean
    Dim i As Integer
    Dim intFound As Integer
    blnFound = False
    intFound = -1
    For i = 0 To NumRecentFluids - 1
      If RecentFluids(i).FluidName = WorkingFluidObj.FluidName Then
        intFound = i
        blnFound = True
        Exit For
      End If
    Next i
    If blnFound Then
      ' A match already at index 0 changes nothing here, so that entry is not refreshed from
      ' WorkingFluidObj.
      If intFound > 0 Then
        For i = intFound To 1 Step -1
          RecentFluids(i) = RecentFluids(i - 1)
        Next i
        ' Shifting copies CFluid references, so after the loop slots 0 and 1 point to the same
        ' object. A new CFluid is created for slot 0 because copying into the shared object would
        ' also overwrite slot 1.
        RecentFluids(0) = New CFluid
        RecentFluids(0).CopyMeFromFluidData(WorkingFluidObj)
      End If
    Else
      ' A new fluid grows the list by one until it reaches MaxRecentFluids. At the limit the count
      ' stays the same and the shift below drops the last entry. Example with a limit of 5 and [A,
      ' B, C]: the count becomes 4, the array gains a slot, and the shift gives [new, A, B, C].
      If NumRecentFluids < MaxRecentFluids Then  'add number of recent to list
        NumRecentFluids = NumRecentFluids + 1
        ReDim Preserve RecentFluids(NumRecentFluids - 1)
      Else
        ' A count already above the limit is cut back to it before the shift, which discards the
        ' tail entries.
        If NumRecentFluids > MaxRecentFluids Then
          NumRecentFluids = MaxRecentFluids
          If NumRecentFluids > 0 Then ReDim Preserve RecentFluids(NumRecentFluids - 1)
        End If
      End If
      For i = NumRecentFluids - 1 To 1 Step -1
        RecentFluids(i) = RecentFluids(i - 1)
      Next i
      RecentFluids(0) = New CFluid
      RecentFluids(0).CopyMeFromFluidData(WorkingFluidObj)
    End If
    ' The combo box and the saved list are refreshed on every call, whether or not the order
    ' changed.
    Call UpdateRecentFluidsMenu()
    Call Write_INI_RecentFluids()
  End Sub
#End Region

#Region "UpdateRecentFluidsMenu"
  ''' <summary>
  ''' Rebuilds CMB_RecentFluids from RecentFluids in list order, so item i mirrors RecentFluids(i).
  ''' With no recent fluids it returns before clearing anything, which leaves the combo box and the
  ''' clear command as they were.
  ''' </summary>
  Friend Sub UpdateRecentFluidsMenu()
    If EXE_Mode = True Then
      On Error Resume Next
    End If
    Dim i As Integer
    Dim strMsg As String
    Dim maxWidth As Integer = 0
    If NumRecentFluids = 0 Then Return
    With MainForm
      .CMB_RecentFluids.Items.Clear()
      For i = 0 To NumRecentFluids - 1
        ' CPMixtureNumber 0 marks a pure fluid. A pure fluid whose alias differs from its name
        ' shows as "alias (name)". A mixture shows its name followed by MixString(False), which
        ' leaves out the mass or mole basis.
        If RecentFluids(i).CPMixtureNumber = 0 Then
          If RecentFluids(i).FluidNameAlias <> RecentFluids(i).FluidName Then
            strMsg = RecentFluids(i).FluidNameAlias & " (" & RecentFluids(i).FluidName & ")"
            .CMB_RecentFluids.Items.Add(strMsg)
          Else
            .CMB_RecentFluids.Items.Add(RecentFluids(i).FluidName)
          End If
        Else
          strMsg = RecentFluids(i).FluidName & " " & MixString(False)
          .CMB_RecentFluids.Items.Add(strMsg)
        End If
        ' Each item's text is placed in LBL_WidthTester and the label's Width is read back; the
        ' largest width seen becomes DropDownWidth.
        .LBL_WidthTester.Text = .CMB_RecentFluids.Items.Item(i)
        maxWidth = Common.Maximum(maxWidth, .LBL_WidthTester.Width)
      Next i
      .CM_MenuStrip_ClearRecentFluids.Enabled = True
      .CMB_RecentFluids.DropDownWidth = maxWidth
      ' The first item is selected only while a fluid is loaded in the tree.
      If .TVW_ProjectFluids.Nodes.Count > 0 Then
        .CMB_RecentFluids.SelectedIndex = 0
      End If

    End With
  End Sub
#End Region

  ''' <summary>
  ''' Builds the label appended to mixture names. With includeBasis True, the MixtureBasis setting
  ''' picks the mass-fraction or mole-fraction wording; any other basis, or includeBasis False,
  ''' gives the plain "(mixture)". TreeNodeClicked searches node text for this same string, so the
  ''' wording must match the text LoadTorneviaIntoTree puts on mixture nodes.
  ''' </summary>
  Friend Function MixString(Optional includeBasis As Boolean = True) As String
    If includeBasis = True Then
      Select Case MixtureBasis
        Case DB_FLUID_FRACTION_MASS
          Return "(mixture by mass fraction)"
        Case DB_FLUID_FRACTION_MOLE
          Return "(mixture by mole fraction)"
      End Select
    End If
    Return "(mixture)"
  End Function


  ''' <summary>
  ''' Along the saturation curve, finds the key value at which the saturated property KnownStateType
  ''' equals KnownValue on one side: liquid when i8 is 0, vapour when i8 is 1. It steps the key down
  ''' from PropC by delta_value until KnownValue is bracketed, then narrows the bracket with Avg_S
  ''' until both the relative property error and the relative key change fall below delta_key_prop.
  ''' ErrorFlag is -1 when either loop exceeds icount passes; otherwise the answer is the last
  ''' saturation state that Var1Calc set.
  ''' </summary>
  Sub TorneviaFromSAT_Any(ByVal KnownStateType As Integer, ByVal KnownValue As Double, ByRef ErrorFlag As Integer)
    'get properties (except pressure and temperature) for a given pressure or temperature
    'only the liquid phase or only the vapor phase will be calculated, depending on KnownValue choice
    Dim prop_value(3) As Double
    ' In both arrays, index 1 is the lower key bound, 3 the upper bound and 2 the trial point;
    ' index 0 is never used.
    Dim key_prop_value(3) As Double
    Dim delta_value As Double = 10#
    ' delta_key_prop is a relative tolerance: 0.00001 stops the search once the property error and
    ' the key change between trials are both under 0.001 percent.
    Dim delta_key_prop As Double = 0.00001
    Dim temp As Double
    Dim prop_value_prev As Double
    Dim key_param_value_prev As Double
    Dim k8 As Long
    Dim qflag As Boolean
    Dim PropC, MaxPCrit As Double
    Dim i8 As Integer
    ' icount caps each search loop at 10000 passes; exceeding the cap is the only way ErrorFlag
    ' becomes nonzero in this routine.
    Dim icount As Long = 10000
    ErrorFlag = 0
    If IsLDBFluid() = False Then
      ' PropC is result 30 of the current state, and MaxPCrit is the liquid-side value of the
      ' known property at the saturation state keyed by PropC. For an LDB fluid both stay 0.
      PropC = AFTGetPropertyResults(30, 0, False)
      Var1Calc(PropC, 0, -1)
      MaxPCrit = AFTGetPropertyResults(KnownStateType, 0, False)
    Else
      '-- not calculated for LDB fluids
    End If
        'guess a value slightly less critical value and calculate property for the subsequent search (I8=0 for sub-critical)
    Var1Calc(0.95 * PropC, 0, -1)
    ' At 95 percent of PropC, the liquid (quality 0) and vapour (quality 1) values are compared to
    ' learn which side carries the larger value. Example: liquid 100, vapour 300 and MaxPCrit 200
    ' take the Else branch, so KnownValue 250 gives i8 = 1 (vapour) and 150 gives i8 = 0 (liquid).
    temp = AFTGetPropertyResults(KnownStateType, 0, False)
    prop_value_prev = AFTGetPropertyResults(KnownStateType, 1, False)
        'determine whether you are sub- or super-critical
    If temp > prop_value_prev Then
      If KnownValue > MaxPCrit Then
        i8 = 0
      Else
        i8 = 1
      End If
    Else
      If KnownValue > MaxPCrit Then
        i8 = 1
      Else
        i8 = 0
      End If
    End If
    ' The first bracket runs from PropC - 10 to PropC, with MaxPCrit taken as the property value
    ' at the upper end.
    key_prop_value(3) = PropC
    prop_value(3) = MaxPCrit
    key_prop_value(1) = key_prop_value(3) - delta_value
        'calculate property for the subsequent search with the valid non-liquid-vapor dome key property value
    Var1Calc(key_prop_value(1), 0, -1)
    prop_value(1) = AFTGetPropertyResults(KnownStateType, i8, False)
        'determine direction of search
    If prop_value(3) > prop_value(1) Then
      qflag = True
    Else
      qflag = False
    End If
    k8 = 0
        'search for valid value of critical-property value-1 by step
    Do While (k8 <= icount) AndAlso ((KnownValue <= prop_value(1)) Or (qflag = False)) AndAlso _
          ((KnownValue >= prop_value(1)) Or (qflag = True))
      ' With qflag True the loop runs while KnownValue <= prop_value(1); with qflag False it runs
      ' while KnownValue >= prop_value(1). Each pass moves the old lower bound to slot 3 and
      ' lowers the key by 10, so the bracket stays 10 wide until it reaches the floor.
      k8 = k8 + 1
      key_prop_value(3) = key_prop_value(1)
      prop_value(3) = prop_value(1)
      key_prop_value(1) = key_prop_value(3) - delta_value
      'check for zero pressure -- for Tornevia routines, zero is bad; the fluid will definitely not solve anyway
      If key_prop_value(1) <= 0 Then
        ' The key is floored at 0.0001 instead of 0. Once the floor is reached, further passes
        ' recompute the same point until icount runs out.
        key_prop_value(1) = 0.0001
      End If
      Var1Calc(key_prop_value(1), 0, -1)
      prop_value(1) = AFTGetPropertyResults(KnownStateType, i8, False)

    Loop
    ' A bracket not found within icount passes leaves k8 at icount + 1, and the routine reports -1
    ' without refining.
    If k8 > icount Then
      ErrorFlag = -1
      Exit Sub
    End If
        'refine the solution area by calculating property and time value for a value halfway between critical-property value and critical value-1
    key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
    Var1Calc(key_prop_value(2), 0, -1)
    prop_value(2) = AFTGetPropertyResults(KnownStateType, i8, False)
    ' key_param_value_prev gets the first trial key so that the first refinement pass has a
    ' previous key to compare with.
    key_param_value_prev = key_prop_value(2)
    Dim currentkeyvalue As Double
    Dim currentpropvalue As Double
    ' When both bounds give the same property value there is nothing to narrow, and the state
    ' stays at the trial point computed just above.
    If prop_value(1) <> prop_value(3) Then
      k8 = 0
      Do
        k8 = k8 + 1
        currentkeyvalue = key_param_value_prev
        'adjust the critical value or the critical-property value depending upon the value of the search at mid-point and whether it catches the property value
        If ((KnownValue > prop_value(2)) And (qflag = True)) Or ((KnownValue < prop_value(2)) And (qflag = False)) Then
          ' With qflag True, a trial value below KnownValue puts the answer above the trial point,
          ' so the trial becomes the lower bound; otherwise it becomes the upper bound. qflag
          ' False mirrors this for a property that falls as the key rises.
          prop_value(1) = prop_value(2)
          key_prop_value(1) = key_prop_value(2)
        Else
          prop_value(3) = prop_value(2)
          key_prop_value(3) = key_prop_value(2)
        End If
        'make a new estimate and calculate the property and time value
        key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
        ' currentkeyvalue now holds the previous trial key and key_param_value_prev the new one;
        ' the key-change test in the Loop While compares the two.
        key_param_value_prev = key_prop_value(2)
        Var1Calc(key_prop_value(2), 0, -1)
        prop_value(2) = AFTGetPropertyResults(KnownStateType, i8, False)
        ' The loop goes on while either test fails: the relative error |KnownValue - value| /
        ' |KnownValue| is still at least 0.00001, or the key moved by at least that fraction of
        ' its new value. When KnownValue is 0 only the key test applies, which avoids a division
        ' by zero.
        currentpropvalue = prop_value(2)
      Loop While (k8 <= icount) AndAlso ((KnownValue <> 0 AndAlso Math.Abs((KnownValue - currentpropvalue) / KnownValue) >= delta_key_prop) Or _
                                     (Math.Abs((key_param_value_prev - currentkeyvalue) / key_param_value_prev) >= delta_key_prop))
      If k8 > icount Then
        'iteration did not converge
        ErrorFlag = -1
        Exit Sub
      End If        'K8>ICOUNT
    End If      'Prop_value(1)<>Prop_value(3)
  End Sub
  ''' <summary>
  ''' At fixed temperature TKnown, finds the single-phase state whose property KnownStateType equals
  ''' KnownValue, or a two-phase state when KnownValue lies between the saturated liquid and vapour
  ''' values. The key, passed as Var1Calc's first argument, is bracketed either above PropCrit
  ''' (stepping up) or below it (stepping down), then narrowed as in TorneviaFromSAT_Any. ErrorFlag
  ''' is -1 when a search fails; the result is the state left by the last Var1Calc.
  ''' </summary>
  Sub TorneviaFromT_Any(ByVal KnownStateType As Integer, ByVal KnownValue As Double, ByVal TKnown As Double, ByRef ErrorFlag As Integer)
    'get properties (except pressure and temperature) for a given pressure or temperature
    'only the liquid phase or only the vapor phase will be calculated, depending on KnownValue choice
    Dim prop_value(3) As Double
    Dim key_prop_value(3) As Double
    Dim delta_value As Double = 10#
    Dim delta_key_prop As Double = 0.00001
    Dim key_param_value_prev As Double
    Dim k5 As Long
    Dim PropCrit, PropLiq, PropVap As Double
    Dim biasflag As Boolean  'False for liquid heating, True for vapor heating
    Dim icount As Long = 10000
    Dim i4 As Integer
    ErrorFlag = 0
    If IsLDBFluid() = False Then
      Var1Calc(0, TKnown, -1)
      ' PropCrit is result 1 of the saturation state at TKnown, and PropLiq and PropVap are the
      ' known property there at quality 0 and 1. For an LDB fluid no saturation call is made, so
      ' PropCrit stays 0 and both reads use whatever state is current.
      PropCrit = AFTGetPropertyResults(1, 0, False)
    Else
      '-- not calculated for LDB fluids
    End If
    PropLiq = AFTGetPropertyResults(KnownStateType, 0, False)
    PropVap = AFTGetPropertyResults(KnownStateType, 1, False)

    If ((KnownValue < PropLiq) And (KnownValue > PropVap)) Or _
    ((KnownValue > PropLiq) And (KnownValue < PropVap)) Then
      ' The quality is the fraction of the way from PropLiq to PropVap: PropLiq 100, PropVap 500
      ' and KnownValue 200 give (100 - 200) / (100 - 500) = 0.25. The saturation state from the
      ' first Var1Calc stays current, so no search follows. The comparisons are strict, so an
      ' exact saturated value goes on to the search instead.
      AFTSetQuality(((PropLiq - KnownValue) / (PropLiq - PropVap)))
      Exit Sub
    Else
      ' The first probe sits delta_value below PropCrit, or at 90 percent of it when PropCrit is
      ' 20 or less, which keeps a positive key positive: PropCrit 50 gives 40 and PropCrit 15
      ' gives 13.5.
      If PropCrit > 2 * delta_value Then
        key_prop_value(1) = PropCrit - delta_value
      Else
        key_prop_value(1) = 0.9 * PropCrit
      End If
      Var1Calc(key_prop_value(1), TKnown, 0)
      ' Result 11 of the new single-phase state is passed as the quality argument when reading the
      ' property; CalcOutputProps reads the same result as its default quality_value.
      i4 = AFTGetPropertyResults(11, 0, False)
      prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)
      Dim temptwo As Double
      ' temptwo is the saturated value on KnownValue's side of the dome: with PropLiq 100 and
      ' PropVap 500, KnownValue 600 picks 500 and KnownValue 50 picks 100. It serves as the far
      ' bound's property value when the bracket is closed at PropCrit below.
      If (KnownValue > PropVap) And (PropVap > PropLiq) Then
        temptwo = PropVap
      ElseIf (KnownValue < PropLiq) And (PropLiq < PropVap) Then
        temptwo = PropLiq
      ElseIf (KnownValue > PropVap) And (PropVap < PropLiq) Then
        temptwo = PropLiq
      ElseIf (KnownValue < PropLiq) And (PropLiq > PropVap) Then
        temptwo = PropVap
      End If
      ' biasflag records where the probe below PropCrit landed: above both saturated values gives
      ' False, below both gives True. A probe between them matches neither branch and leaves
      ' biasflag at its default False.
      If (prop_value(1) > PropVap) And (prop_value(1) > PropLiq) Then
        'this is a liquid heating
        biasflag = False
      ElseIf (prop_value(1) < PropVap) And (prop_value(1) < PropLiq) Then
        'this is a vapor heating
        biasflag = True
      End If
      k5 = 0
      ' When KnownValue lies beyond both saturated values on the side opposite the probe, the
      ' search starts just above PropCrit and steps up. Otherwise it starts just below PropCrit
      ' and steps down.
      If ((KnownValue > PropVap) And (KnownValue > PropLiq) And (biasflag = True)) Or _
       ((KnownValue < PropVap) And (KnownValue < PropLiq) And (biasflag = False)) Then
        'value is outside the saturation range; this is a real extrapolation
        'guess a value slightly greater than PropCrit, calculate guess+delta, create new guess +2delta
        key_prop_value(1) = PropCrit + 0.0001
        key_prop_value(3) = key_prop_value(1) + delta_value
        key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
        'calculate property for the subsequent search with the valid liquid-vapor dome key property value
        Var1Calc(key_prop_value(1), TKnown, 0)

        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)
        Var1Calc(key_prop_value(2), TKnown, 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(2) = AFTGetPropertyResults(KnownStateType, i4, False)
        Var1Calc(key_prop_value(3), TKnown, 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(3) = AFTGetPropertyResults(KnownStateType, i4, False)

        'keep increasing key1-3, increasing key2-3 until you find a range that catches the key value desired
        While (k5 <= icount) AndAlso ((KnownValue >= prop_value(3)) Or (biasflag = False)) AndAlso _
          ((KnownValue <= prop_value(3)) Or (biasflag = True))
          ' Slides the bracket up by delta_value per pass: the old upper bound becomes the lower
          ' one and a new upper bound is evaluated. With biasflag True this goes on while
          ' KnownValue >= prop_value(3); with False, while KnownValue <= prop_value(3).
          k5 = k5 + 1
          prop_value(1) = prop_value(3)
          key_prop_value(1) = key_prop_value(3)
          key_prop_value(3) = key_prop_value(3) + delta_value
          Var1Calc(key_prop_value(3), TKnown, 0)
          i4 = AFTGetPropertyResults(11, 0, False)
          prop_value(3) = AFTGetPropertyResults(KnownStateType, i4, False)
          If ErrorFlag > 0 Then
            Exit Sub
          ElseIf key_prop_value(3) = key_prop_value(1) Then
            ' A key that no longer changes when delta_value is added means the bracket cannot
            ' grow, so the search ends with -1.
            ErrorFlag = -1
            Exit Sub
          End If
        End While
      Else
        'value is less than PropCrit
        key_prop_value(3) = PropCrit - 0.0001
        'check to make sure Key1 value is above zero (Tornevia routines cannot calculate zero or less value; even the LDB routine handle this well)
        If key_prop_value(3) > 2 * delta_value Then
          key_prop_value(1) = key_prop_value(3) - delta_value
        Else
          key_prop_value(1) = 0.9 * key_prop_value(3)
        End If
        If key_prop_value(1) <= 0 Then
          ' The first probe below PropCrit is floored at 0.01; the stepping loop further down
          ' floors at 0.0001.
          key_prop_value(1) = 0.01
        End If
        Var1Calc(key_prop_value(1), TKnown, 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)
        Var1Calc(key_prop_value(3), TKnown, 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(3) = AFTGetPropertyResults(KnownStateType, i4, False)

        'keep descreasing val1, decreasing val3 until you find a range that catches the time value
        If ((KnownValue > prop_value(3)) And (biasflag = True)) Or _
          ((KnownValue < prop_value(3)) And (biasflag = False)) Then
          'if this is true, then we found the range to catch our value
          prop_value(1) = prop_value(3)
          ' KnownValue already lies between the value just below PropCrit and the saturated value.
          ' The bracket is therefore closed from key3 up to PropCrit directly, with temptwo as the
          ' property value at PropCrit and no extra evaluation.
          key_prop_value(1) = key_prop_value(3)
          prop_value(3) = temptwo
          key_prop_value(3) = PropCrit
        Else
          Do While (k5 <= icount) AndAlso ((KnownValue <= prop_value(1)) Or (biasflag = False)) AndAlso _
                ((KnownValue >= prop_value(1)) Or (biasflag = True))
            ' Steps downward: the lower bound becomes the upper one, and the new lower key is 10
            ' less, or 90 percent of the old key once that is 20 or less (15 becomes 13.5). It
            ' never goes below 0.0001.
            k5 = k5 + 1
            prop_value(3) = prop_value(1)
            key_prop_value(3) = key_prop_value(1)
            If key_prop_value(3) > 2 * delta_value Then
              key_prop_value(1) = key_prop_value(3) - delta_value
            Else
              key_prop_value(1) = 0.9 * key_prop_value(3)
            End If
            If key_prop_value(1) <= 0 Then
              key_prop_value(1) = 0.0001
            End If

            Var1Calc(key_prop_value(1), TKnown, 0)
            i4 = AFTGetPropertyResults(11, 0, False)
            prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)

            ' An unchanged key means the floor was reached with no bracket, so the search stops
            ' with -1 instead of spending the remaining passes.
            If key_prop_value(3) = key_prop_value(1) Then
              ErrorFlag = -1
              Exit Sub
            End If
          Loop
        End If

      End If

    End If

    ' Any search branch that used up icount passes reports -1 here; the two-phase case has already
    ' left the routine.
    If k5 >= icount Then
      ErrorFlag = -1
      Exit Sub
    End If

    key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
    'calculate the property and key value for a value halfway between value 1 and 3
    Var1Calc(key_prop_value(2), TKnown, 0)
    i4 = AFTGetPropertyResults(11, 0, False)
    prop_value(2) = AFTGetPropertyResults(KnownStateType, i4, False)
    key_param_value_prev = key_prop_value(2)
    Dim currentkeyvalue As Double
    Dim currentpropvalue As Double
    ' The same narrowing as in TorneviaFromSAT_Any, with biasflag in place of qflag: when biasflag
    ' is True, a trial value below KnownValue raises the lower bound.
    If prop_value(1) <> prop_value(3) Then
      k5 = 0
      Do
        k5 = k5 + 1
        currentkeyvalue = key_param_value_prev
        If (((KnownValue > prop_value(2)) And (biasflag = True)) Or _
            ((KnownValue < prop_value(2)) And (biasflag = False))) Then
          prop_value(1) = prop_value(2)
          key_prop_value(1) = key_prop_value(2)
        Else
          prop_value(3) = prop_value(2)
          key_prop_value(3) = key_prop_value(2)
        End If

        key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
        key_param_value_prev = key_prop_value(2)
        Var1Calc(key_prop_value(2), TKnown, 0)
        i4 = AFTGetPropertyResults(11, 0, False)

        prop_value(2) = AFTGetPropertyResults(KnownStateType, i4, False)
        currentpropvalue = prop_value(2)

      Loop While ((k5 <= icount) AndAlso _
                   ((KnownValue <> 0 AndAlso Math.Abs((KnownValue - currentpropvalue) / KnownValue) >= delta_key_prop) Or _
                     (Math.Abs((key_param_value_prev - currentkeyvalue) / key_param_value_prev) >= delta_key_prop)))
      If k5 >= icount Then
        ErrorFlag = -1
        Exit Sub
      End If
    End If
  End Sub
  ''' <summary>
  ''' Mirrors TorneviaFromT_Any with the pressure fixed and the key passed as the second Var1Calc
  ''' argument. PropCrit comes from result 2 at saturation at PKnown.
  ''' </summary>
  Sub TorneviaFromP_Any(ByVal KnownStateType As Integer, ByVal KnownValue As Double, ByVal PKnown As Double, ByRef ErrorFlag As Integer)
    'get properties (except pressure and temperature) for a given pressure or temperature
    'only the liquid phase or only the vapor phase will be calculated, depending on KnownValue choice
    Dim prop_value(3) As Double
    Dim key_prop_value(3) As Double
    Dim delta_value As Double = 10#
    Dim delta_key_prop As Double = 0.00001
    Dim key_param_value_prev As Double
    Dim k4 As Long
    Dim i4 As Integer
    Dim PropCrit, PropLiq, PropVap As Double
    Dim biasflag As Boolean  'False for liquid heating, True for vapor heating
    Dim icount As Long = 10000
    Dim currentkeyvalue As Double
    Dim currentpropvalue As Double
    Dim temptwo As Double
    ErrorFlag = 0
    ' TOLERANCE widens the two-phase test by a factor of 0.999999 at each end. With PropLiq 100
    ' and PropVap 500, any KnownValue from 99.9999 up to about 500.0005 is treated as two-phase
    ' and gets a quality instead of a search.
    Dim TOLERANCE As Double = 0.999999
    If IsLDBFluid() = False Then
      Var1Calc(PKnown, 0, -1)
      PropCrit = AFTGetPropertyResults(2, 0, False)
    Else
      '-- not calculated for LDB fluids
    End If
    PropLiq = AFTGetPropertyResults(KnownStateType, 0, False)
    PropVap = AFTGetPropertyResults(KnownStateType, 1, False)

    If ((KnownValue <= PropLiq / TOLERANCE) And (KnownValue >= TOLERANCE * PropVap)) Or _
                ((KnownValue >= TOLERANCE * PropLiq) And (KnownValue <= PropVap / TOLERANCE)) Then
      AFTSetQuality(((PropLiq - KnownValue) / (PropLiq - PropVap)))
      Exit Sub
    Else
      If PropCrit > 2 * delta_value Then
        key_prop_value(1) = PropCrit - delta_value
      Else
        key_prop_value(1) = 0.9 * PropCrit
      End If
      Var1Calc(PKnown, key_prop_value(1), 0)
      i4 = AFTGetPropertyResults(11, 0, False)
      prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)

      If (KnownValue > PropVap) And (PropVap > PropLiq) Then
        temptwo = PropVap
      ElseIf (KnownValue < PropLiq) And (PropLiq < PropVap) Then
        temptwo = PropLiq
      ElseIf (KnownValue > PropVap) And (PropVap < PropLiq) Then
        temptwo = PropLiq
      ElseIf (KnownValue < PropLiq) And (PropLiq > PropVap) Then
        temptwo = PropVap
      End If
      If (prop_value(1) > PropVap) And (prop_value(1) > PropLiq) Then
        'this is a liquid heating
        biasflag = False
      ElseIf (prop_value(1) < PropVap) And (prop_value(1) < PropLiq) Then
        'this is a vapor heating
        biasflag = True
      End If
      k4 = 0
      ' The branch choice, the upward slide above PropCrit and the downward steps below it follow
      ' the temperature search, with the same 0.0001 offsets, the 0.01 and 0.0001 floors and the
      ' icount cap.
      If ((KnownValue > PropVap) And (KnownValue > PropLiq) And (biasflag = True)) Or _
       ((KnownValue < PropVap) And (KnownValue < PropLiq) And (biasflag = False)) Then
        'value is outside the saturation range; this is a real extrapolation
        'guess a value slightly greater than PropCrit, calculate guess+delta, create new guess +2delta
        key_prop_value(1) = PropCrit + 0.0001
        key_prop_value(3) = key_prop_value(1) + delta_value
        key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
        'calculate property for the subsequent search with the valid liquid-vapor dome key property value
        Var1Calc(PKnown, key_prop_value(1), 0)

        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)

        Var1Calc(PKnown, key_prop_value(2), 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(2) = AFTGetPropertyResults(KnownStateType, i4, False)

        Var1Calc(PKnown, key_prop_value(3), 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(3) = AFTGetPropertyResults(KnownStateType, i4, False)

        'keep increasing key1-3, increasing key2-3 until you find a range that catches the key value desired
        While (k4 <= icount) AndAlso _
              ((KnownValue >= prop_value(3)) Or (biasflag = False)) AndAlso _
              ((KnownValue <= prop_value(3)) Or (biasflag = True))
          k4 = k4 + 1
          prop_value(1) = prop_value(3)
          key_prop_value(1) = key_prop_value(3)
          key_prop_value(3) = key_prop_value(3) + delta_value
          Var1Calc(PKnown, key_prop_value(3), 0)
          i4 = AFTGetPropertyResults(11, 0, False)
          prop_value(3) = AFTGetPropertyResults(KnownStateType, i4, False)

          If ErrorFlag > 0 Then
            Exit Sub
          ElseIf key_prop_value(3) = key_prop_value(1) Then
            ErrorFlag = -1
            Exit Sub
          End If
        End While
      Else
        'value is less than PropCrit
        key_prop_value(3) = PropCrit - 0.0001
        'check to make sure Key1 value is above zero (Tornevia routines cannot calculate zero or less value; even the LDB routine handle this well)
        If key_prop_value(3) > 2 * delta_value Then
          key_prop_value(1) = key_prop_value(3) - delta_value
        Else
          key_prop_value(1) = 0.9 * key_prop_value(3)
        End If
        If key_prop_value(1) <= 0 Then
          key_prop_value(1) = 0.01
        End If
        Var1Calc(PKnown, key_prop_value(1), 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)
        Var1Calc(PKnown, key_prop_value(3), 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(3) = AFTGetPropertyResults(KnownStateType, i4, False)

        'keep descreasing val1, decreasing val3 until you find a range that catches the time value
        If ((KnownValue > prop_value(3)) And (biasflag = True)) Or _
          ((KnownValue < prop_value(3)) And (biasflag = False)) Then
          'if this is true, then we found the range to catch our value
          prop_value(1) = prop_value(3)
          key_prop_value(1) = key_prop_value(3)
          prop_value(3) = temptwo
          key_prop_value(3) = PropCrit
        Else
          Do While (k4 <= icount) AndAlso ((KnownValue <= prop_value(1)) Or (biasflag = False)) AndAlso _
                ((KnownValue >= prop_value(1)) Or (biasflag = True))
            k4 = k4 + 1
            prop_value(3) = prop_value(1)
            key_prop_value(3) = key_prop_value(1)
            If key_prop_value(3) > 2 * delta_value Then
              key_prop_value(1) = key_prop_value(3) - delta_value
            Else
              key_prop_value(1) = 0.9 * key_prop_value(3)
            End If
            If key_prop_value(1) <= 0 Then
              key_prop_value(1) = 0.0001
            End If
            Var1Calc(PKnown, key_prop_value(1), 0)
            i4 = AFTGetPropertyResults(11, 0, False)
            prop_value(1) = AFTGetPropertyResults(KnownStateType, i4, False)
            If key_prop_value(3) = key_prop_value(1) Then
              ErrorFlag = -1
              Exit Sub
            End If
          Loop
        End If
      End If
    End If

    If k4 >= icount Then
      ErrorFlag = -1
      Exit Sub
    End If

    ' The trial point inside the bracket is evaluated before the equal-values check, so when both
    ' ends give the same value this trial state is the one left current.
    key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
    Var1Calc(PKnown, key_prop_value(2), 0)
    i4 = AFTGetPropertyResults(11, 0, False)
    prop_value(2) = AFTGetPropertyResults(KnownStateType, i4, False)
    key_param_value_prev = key_prop_value(2)

    If prop_value(1) <> prop_value(3) Then
      k4 = 0
      Do
        k4 = k4 + 1
        currentkeyvalue = key_param_value_prev
        If (((KnownValue > prop_value(2)) And (biasflag = True)) Or _
            ((KnownValue < prop_value(2)) And (biasflag = False))) Then
          prop_value(1) = prop_value(2)
          key_prop_value(1) = key_prop_value(2)
        Else
          prop_value(3) = prop_value(2)
          key_prop_value(3) = key_prop_value(2)
        End If
        key_prop_value(2) = Avg_S(key_prop_value(1), key_prop_value(3))
        key_param_value_prev = key_prop_value(2)
        Var1Calc(PKnown, key_prop_value(2), 0)
        i4 = AFTGetPropertyResults(11, 0, False)
        prop_value(2) = AFTGetPropertyResults(KnownStateType, i4, False)
        currentpropvalue = prop_value(2)
      Loop While ((k4 <= icount) AndAlso _
                  ((KnownValue <> 0 AndAlso Math.Abs((KnownValue - currentpropvalue) / KnownValue) >= delta_key_prop) Or _
                   (Math.Abs((key_param_value_prev - currentkeyvalue) / key_param_value_prev) >= delta_key_prop)))
      If k4 >= icount Then
        ErrorFlag = -1
        Exit Sub
      End If
    End If
  End Sub

  ''' <summary>
  ''' The search for LDB fluids, which take a single input. Var2Calc sets a state from one key, and
  ''' the key is searched until property KnownStateType equals KnownValue. The arrays swap roles
  ''' here: prop_value holds the keys passed to Var2Calc and key_prop_value the resulting property
  ''' values. ErrorFlag is Boolean and becomes True on failure.
  ''' </summary>
  Sub TorneviaLDBFromP_Any(ByVal KnownStateType As Integer, ByVal KnownValue As Double, ByRef ErrorFlag As Boolean)
    'get properties (except pressure and temperature) for a given pressure or temperature
    'only the liquid phase or only the vapor phase will be calculated, depending on KnownValue choice
    Dim prop_value(3) As Double
    Dim key_prop_value(3) As Double
    Dim delta_value As Double = 10#
    Dim delta_key_prop As Double = 0.00001
    Dim key_param_value_prev As Double
    Dim k4 As Long
    Dim qflag As Boolean
    Dim icount As Long = 10000
    Dim currentkeyvalue As Double
    Dim currentpropvalue As Double
    ErrorFlag = False
    ' Every read in this routine passes status 3 as the quality argument, with the LDB switch
    ' True.
    Dim status As Integer = 3
    'start from the triple point and look at a range
    Dim CalcStart As Double = AFTGetPropertyResults(31, status, True)
    'set the one range once...
    prop_value(3) = CalcStart - 1
    ' The first bracket spans keys CalcStart - 10 to CalcStart - 1, both below result 31, and the
    ' stepping loop only moves to smaller keys.
    Var2Calc(prop_value(3))
    key_prop_value(3) = AFTGetPropertyResults(KnownStateType, status, True)
    prop_value(1) = CalcStart - delta_value
    Var2Calc(prop_value(1))
    key_prop_value(1) = AFTGetPropertyResults(KnownStateType, status, True)
    '------------
    If key_prop_value(3) > key_prop_value(1) Then
      ' qflag True means the property rises with the key between the two starting points.
      qflag = True  'property value is increasing
    Else
      qflag = False 'property value is decreasing
    End If
    k4 = 0
    'set the one range once...
    Do While (k4 <= icount) AndAlso ((KnownValue <= key_prop_value(1)) Or (qflag = False)) AndAlso _
            ((KnownValue >= key_prop_value(1)) Or (qflag = True))
      ' Each pass slides the bracket down by delta_value, with the old lower key becoming the
      ' upper one, until KnownValue lies on the near side of the lower value.
      k4 = k4 + 1
      key_prop_value(3) = key_prop_value(1)
      prop_value(3) = prop_value(1)
      prop_value(1) = prop_value(1) - delta_value
      Var2Calc(prop_value(1))
      key_prop_value(1) = AFTGetPropertyResults(KnownStateType, status, True)
      ' A key that stays the same after 10 is subtracted stops the search with ErrorFlag True.
      If prop_value(3) = prop_value(1) Then
        ErrorFlag = True
        Exit Sub
      End If
    Loop
    If k4 >= icount Then
      ErrorFlag = True
      Exit Sub
    End If
    prop_value(2) = Avg_S(prop_value(1), prop_value(3))
    Var2Calc(prop_value(2))
    key_prop_value(2) = AFTGetPropertyResults(KnownStateType, status, True)
    key_param_value_prev = prop_value(2)

    If key_prop_value(1) <> key_prop_value(3) Then
      k4 = 0
      Do
        k4 = k4 + 1
        currentkeyvalue = key_param_value_prev
        If ((KnownValue > key_prop_value(2)) And (qflag = True)) Or _
            ((KnownValue < key_prop_value(2)) And (qflag = False)) Then
          key_prop_value(1) = key_prop_value(2)
          prop_value(1) = prop_value(2)
        Else
          key_prop_value(3) = key_prop_value(2)
          prop_value(3) = prop_value(2)
        End If
        ' The next trial key comes from Interpolate_Y, applied to KnownValue and the bracket's
        ' property and key values, rather than from Avg_S. The bracket update and the stopping
        ' tests are the same as in the other searches.
        prop_value(2) = Interpolate_Y(KnownValue, key_prop_value(3), key_prop_value(1), prop_value(3), prop_value(1))
        key_param_value_prev = prop_value(2)
        Var2Calc(prop_value(2))
        key_prop_value(2) = AFTGetPropertyResults(KnownStateType, status, True)
        currentpropvalue = key_prop_value(2)

      Loop While (k4 <= icount) AndAlso _
            ((KnownValue <> 0 AndAlso Math.Abs((KnownValue - currentpropvalue) / KnownValue) >= delta_key_prop) Or _
             (Math.Abs((key_param_value_prev - currentkeyvalue) / key_param_value_prev) >= delta_key_prop))
      If k4 >= icount Then
        ErrorFlag = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Converts one input for an LDB fluid to internal units and sets the engine state: temperature
  ''' (type 2) directly through Var2Calc, and types 3 to 7 through TorneviaLDBFromP_Any. The other
  ''' types are converted where a case exists, but no state is set for them here.
  ''' </summary>
  Sub CalculatePureFluidLDB(ByVal Property1Type As Integer, ByVal Property1Value As Double, ByVal Property1Units As String, _
                                                                                            ByRef CancelOp As Boolean)

    'assumes AFTInitialize called before calling this routine
    If EXE_Mode = True Then
      On Error Resume Next
    End If

    Dim DispVal As Double

    ' DispVal keeps the value as entered, so the error message shows the user's own number and
    ' units.
    DispVal = Property1Value

    Select Case Property1Type
      Case 1
        Property1Value = ConvertPressure(Property1Value, Property1Units, "")
      Case 2
        Property1Value = ConvertTemperature(Property1Value, Property1Units, "", False)
      Case 8
        ' Quality is entered in percent and stored as a fraction: 50 becomes 0.5.
        Property1Value = Property1Value / 100# 'normalize
      Case 4   'input is density in Property1Units; output from CalcSinglePoint is what is needed
        Property1Value = Property1Value * Convert_To_lbm_ft3(Property1Units)
      Case 5   'input is specific volume in Property1Units; output from CalcSinglePoint is what is needed
        Property1Value = Property1Value * Convert_To_ft3_lbm(Property1Units)
      Case 6   'input is entropy in Property1Units; output from CalcSinglePoint is what is needed
        Property1Value = Property1Value * Convert_To_Btu_p_lbm_R(Property1Units)
      Case 3, 7   'input is enthalpy or intenergy in Property1Units; output from CalcSinglePoint is what is needed
        Property1Value = Property1Value * Convert_To_Btu_p_lbm(Property1Units)
      Case 9   'Sat liquid
        'Do nothing
      Case 10  'sat vapor
        'Do nothing

    End Select

    Dim ErrorFlag As Integer
    ErrorFlag = 0
    If Property1Type = 2 Then 'TK
      Var2Calc(Property1Value)
    ElseIf Property1Type >= 3 And Property1Type <= 7 Then  'P, U, H, V, D
      ' ErrorFlag is an Integer passed ByRef to a Boolean parameter. With Option Strict Off it is
      ' converted on the way in and back out, and True returns as -1, which the <> 0 test below
      ' catches.
      TorneviaLDBFromP_Any(Property1Type, Property1Value, ErrorFlag)
    End If

    CancelOp = False
    If ErrorFlag <> 0 Then
      Cursor.Current = Cursors.Default
      Dim strMSG As String
      strMSG = "Error calculating properties for: " & vbCrLf
      strMSG = strMSG & vbCrLf & PropOutputParams(Property1Type).OutputCtrlName & " = " & DispVal & _
                    " " & Property1Units
      ' GetPropertyTypeForRange below 0 means no range is running: the message is shown and
      ' CancelOp stays False. In a range the user is asked whether to go on, and answering No sets
      ' CancelOp.
      If GetPropertyTypeForRange() < 0 Then
        MsgBox(strMSG, MsgBoxStyle.Critical, AFTAppName)
      Else
        strMSG = strMSG & vbCrLf
        strMSG = strMSG & vbCrLf & "Do you want to continue this range calculation?"
        Dim intMsgVal As MsgBoxResult
        intMsgVal = MsgBox(strMSG, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, AFTAppName)
        If intMsgVal = MsgBoxResult.No Then CancelOp = True
      End If
    End If

  End Sub

  ''' <summary>
  ''' Reads every shown output parameter from the current engine state into ResultsMatrix for set
  ''' RangeSetNum, which is the column when RowColOrder says column data and the row otherwise.
  ''' Ordinary properties are read first. If any special ones are shown, AFTCalcSpecialProps runs
  ''' once and a second pass fills only those.
  ''' </summary>
  Friend Sub CalcOutputProps(ByVal RangeSetNum As Long, ByVal Property1Type As propertyEnum, ByVal Property2Type As propertyEnum, _
                             ByVal Property1Value As Double, ByVal Property2Value As Double, ByRef CancelOp As Boolean)
    If EXE_Mode = True Then
      On Error Resume Next
    End If
    Dim i As Integer
    Dim inputmode As inputmodeEnum = MainForm.InputMode
    Dim index As Integer = -1
    ' RowColOrder index 0 holds the layout for single-point mode and index 1 the layout for every
    ' other mode.
    If inputmode = inputmodeEnum.inputmodeSingle Then
      index = 0
    Else
      index = 1
    End If
    Dim rowcol As rowcolEnum = OutputData.RowColOrder(index)
    CancelOp = False
    Dim LDB_Fluid As Boolean = IsLDBFluid()

    ' LDB fluids take one input, so the second type is set to -1 and cannot trigger the quality
    ' cases below.
    If LDB_Fluid = True Then Property2Type = -1

    Dim quality_flag As Boolean
    Dim quality_value As Integer
    ' quality_value becomes the quality argument of every read: 0 for saturated liquid, 1 for
    ' saturated vapour, and 2 for a quality input, except that exactly 0 or 100 percent map to 0
    ' and 1. Example: quality 100 gives 1 and 40 gives 2. Without any of these inputs it is result
    ' 11 of the current state.
    If Property1Type = propertyEnum.propertySaturatedLiquid Or Property2Type = propertyEnum.propertySaturatedLiquid Then
      quality_flag = True
      quality_value = 0
    ElseIf Property1Type = propertyEnum.propertySaturatedVapor Or Property2Type = propertyEnum.propertySaturatedVapor Then
      quality_flag = True
      quality_value = 1
    ElseIf Property1Type = propertyEnum.propertyQuality Or Property2Type = propertyEnum.propertyQuality Then
      quality_flag = True
      quality_value = 2
      If Property1Type = propertyEnum.propertyQuality Then
        If Property1Value = 0 Then
          quality_value = 0
        ElseIf Property1Value = 100 Then
          quality_value = 1
        End If
      ElseIf Property2Type = propertyEnum.propertyQuality Then
        If Property2Value = 0 Then
          quality_value = 0
        ElseIf Property2Value = 100 Then
          quality_value = 1
        End If
      End If
    Else
      quality_flag = False
      quality_value = AFTGetPropertyResults(11, 0, False)
    End If

    LDB_Fluid = IsLDBFluid()
    Dim errormsg As String = ""
    ' AFTLimitsOk decides whether the state may be reported. On failure its message is shown and
    ' CancelOp is set before any result is written.
    If Not (AFTLimitsOk(LDB_Fluid, quality_flag, errormsg)) Then
      Cursor.Current = Cursors.Default
      MsgBox(errormsg, MsgBoxStyle.Exclamation, AFTAppName)
      CancelOp = True
      Return
    End If
    Dim dProp As Double = 0
    Dim RowIndex As Integer = 0
    Dim ColIndex As Integer = 0
    ' Slots run from 1 to Length - 1, so slot 0 is never filled. With column data, parameter 4 of
    ' set 2 lands in ResultsMatrix(4, 2); otherwise it lands in ResultsMatrix(2, 4).
    For i = 1 To OutputData.ShownParameters.Length - 1
      Dim propertyindex As Integer = OutputData.ShownParameters(i).PropertyIndex
      If rowcol = rowcolEnum.rowcolColData Then
        RowIndex = i
        ColIndex = RangeSetNum
      Else
        RowIndex = RangeSetNum
        ColIndex = i
      End If
      If IsSpecialProperty(propertyindex) = True Then
        'special properties are handled below
      Else
        ' Text-only outputs are stored as returned; numeric ones pass through
        ' GetResultsInUserUnits with the units chosen for that parameter.
        If PropOutputParams(propertyindex).TextOnlyOutput = True Then
          ResultsMatrix(RowIndex, ColIndex) = AFTGetPropertyResults(propertyindex, quality_value, LDB_Fluid)
        Else
          dProp = AFTGetPropertyResults(propertyindex, quality_value, LDB_Fluid)
          ResultsMatrix(RowIndex, ColIndex) = GetResultsInUserUnits(dProp, propertyindex, OutputData.ShownParameters(i).Units)
        End If

      End If
    Next i

    ' AFTCalcSpecialProps runs only when at least one special parameter is shown, and only after
    ' all ordinary ones are stored.
    If SpecialPropertiesExist() = True Then
      AFTCalcSpecialProps(quality_value, LDB_Fluid)
      For i = 1 To OutputData.ShownParameters.Length - 1
        Dim propertyindex As Integer = OutputData.ShownParameters(i).PropertyIndex
        If rowcol = rowcolEnum.rowcolColData Then
          RowIndex = i
          ColIndex = RangeSetNum
        Else
          RowIndex = RangeSetNum
          ColIndex = i
        End If
        If IsSpecialProperty(propertyindex) = True Then
          If PropOutputParams(propertyindex).TextOnlyOutput = True Then
            ResultsMatrix(RowIndex, ColIndex) = AFTGetPropertyResults(propertyindex, quality_value, LDB_Fluid)
          Else
            dProp = AFTGetPropertyResults(propertyindex, quality_value, LDB_Fluid)
            ResultsMatrix(RowIndex, ColIndex) = GetResultsInUserUnits(dProp, propertyindex, OutputData.ShownParameters(i).Units)
          End If
        Else
          'regular property....do nothing
        End If
      Next i
    End If

  End Sub

  ''' <summary>
  ''' Exactly three types count as special: sonic velocity, kinematic viscosity and bulk modulus.
  ''' Every other type returns False.
  ''' </summary>
  Private Function IsSpecialProperty(ByVal PropertyType As propertyEnum) As Boolean
    'these are special outputs that need an intermediate step before being requested from the DLL 
    Select Case PropertyType
      Case propertyEnum.propertySonicVelocity
        Return True
      Case propertyEnum.propertyKinematicViscosity
        Return True
      Case propertyEnum.propertyBulkModulus
        Return True
      Case Else
    End Select
    Return False
  End Function

  ''' <summary>
  ''' Scans the same slots, 1 onward, that CalcOutputProps fills, and stops at the first special
  ''' one.
  ''' </summary>
  Private Function SpecialPropertiesExist() As Boolean
    Dim i As Integer
    'this routine returns True if any special properties are requested by user
    For i = 1 To OutputData.ShownParameters.Length - 1
      If IsSpecialProperty(OutputData.ShownParameters(i).PropertyIndex) = True Then
        Return True
      End If
    Next i
    Return False
  End Function
  ''' <summary>
  ''' Converts a value from the engine's internal units into PropertyUnits, picking the converter by
  ''' property type; types without a case are returned unchanged. Values below the threshold from
  ''' GetSpecialOutputFlags(OutputType.Generic, False) are returned before any conversion, so those
  ''' values are never scaled.
  ''' </summary>
  Private Function GetResultsInUserUnits(ByVal PropertyValue As Double, ByVal PropertyType As propertyEnum, ByVal PropertyUnits As String) As Double
    If PropertyValue < GetSpecialOutputFlags(OutputType.Generic, False) Then Return PropertyValue
    Select Case PropertyType
      Case propertyEnum.propertyPressure, propertyEnum.propertyBulkModulus, propertyEnum.propertyVaporPressure, propertyEnum.propertyCriticalPressure
        Return ConvertPressure(PropertyValue, "", PropertyUnits)
      Case propertyEnum.propertyTemperature, propertyEnum.propertyTempSat, propertyEnum.propertyCriticalTemperature
        Return ConvertTemperature(PropertyValue, "", PropertyUnits, False)
      Case propertyEnum.propertyDensity
        Return PropertyValue * Convert_From_lbm_ft3(PropertyUnits)
      Case propertyEnum.propertySpecificVolume
        Return PropertyValue * Convert_From_ft3_lbm(PropertyUnits)
      Case propertyEnum.propertyEnthalpy, propertyEnum.propertyInternalEnergy
        Return PropertyValue * Convert_From_Btu_p_lbm(PropertyUnits)
      Case propertyEnum.propertyEntropy, propertyEnum.propertyCp, propertyEnum.propertyCv
        Return PropertyValue * Convert_From_Btu_p_lbm_R(PropertyUnits)
      Case propertyEnum.propertyViscosity
        Return PropertyValue * Convert_From_lbm_p_sec_ft(PropertyUnits)
      Case propertyEnum.propertyThermalConductivity
        Return PropertyValue * Convert_From_Btu_p_hr_ft_R(PropertyUnits)
      Case propertyEnum.propertySonicVelocity
        Return PropertyValue * Convert_From_FPS(PropertyUnits)
      Case propertyEnum.propertyKinematicViscosity
        Return PropertyValue * Convert_From_Centistoke(PropertyUnits)
      Case propertyEnum.propertySurfaceTension
        Return PropertyValue * Convert_From_Dynes_p_cm(PropertyUnits)
      Case propertyEnum.propertyBeta
        ' Beta is divided by one temperature unit, converted through ChangeBetaUnitsToTemperature,
        ' while TSuperSub is multiplied by one unit of PropertyUnits.
        Return PropertyValue / ConvertTemperature(1.0#, "", ChangeBetaUnitsToTemperature(PropertyUnits), True)
      Case propertyEnum.propertyTSuperSub
        Return PropertyValue * ConvertTemperature(1.0#, "", PropertyUnits, True)
      Case Else
        Return PropertyValue
    End Select
  End Function


  ''' <summary>
  ''' Initialises the engine for the tree's fluid, sets the state for one pair of inputs, and stores
  ''' the results as set 1. A pure LDB fluid uses only the first input. For other fluids, a
  ''' saturated liquid or vapour given as the first input is passed second, so CalculateFluidNonLDB
  ''' receives the other property first.
  ''' </summary>
  Private Sub CalculateOutput_SinglePoint(ByVal FluidType As Fluid.FluidTypes, _
                                        ByVal Property1Type As propertyEnum, ByVal Property1Value As Double, ByVal Property1Units As String, _
                                        ByVal Property2Type As propertyEnum, ByVal Property2Value As Double, ByVal Property2Units As String, _
                                        ByRef CancelOp As Boolean)
    If FluidType = Fluid.FluidTypes.Pure Then
      Dim fluidirnumber As Long = Fluid.SysPropGetIR(MainForm.TVW_ProjectFluids.Nodes(0).Name)
      If IsLDBFluid() = True Then
        AFTInitialize(fluidirnumber, True)
      Else
        AFTInitialize(fluidirnumber, False)
      End If
    ElseIf FluidType = Fluid.FluidTypes.Mixture Then
      AFTInitializeMixture()
    End If
    If FluidType = Fluid.FluidTypes.Pure And IsLDBFluid() = True Then
      CalculatePureFluidLDB(Property1Type, Property1Value, Property1Units, CancelOp)
      ' A cancel from setting the state skips CalcOutputProps, so nothing is written for this
      ' point.
      If CancelOp = True Then Return
    Else
      If Property1Type = propertyEnum.propertySaturatedLiquid Or Property1Type = propertyEnum.propertySaturatedVapor Then
        CalculateFluidNonLDB(Property2Type, Property2Value, Property2Units, Property1Type, Property1Value, Property1Units, CancelOp)
      Else
        CalculateFluidNonLDB(Property1Type, Property1Value, Property1Units, Property2Type, Property2Value, Property2Units, CancelOp)
      End If
      If CancelOp = True Then Return
    End If
    CalcOutputProps(1, Property1Type, Property2Type, Property1Value, Property2Value, CancelOp)
    If CancelOp = True Then Return
  End Sub

  ''' <summary>
  ''' Computes point 1 through CalculateOutput_SinglePoint, initialises the engine again and
  ''' computes point 2 into set 2. It then fills set 3 with point 2 minus point 1 for each shown
  ''' parameter. For a pure non-LDB fluid, a saturated input is switched between liquid and vapour
  ''' for point 2, so point 2 uses the opposite saturated side.
  ''' </summary>
  Private Sub CalculateOutput_TwoPoints(ByVal FluidType As Fluid.FluidTypes, _
                                       ByVal Property1Type As propertyEnum, ByVal Property1Value1 As Double, ByVal Property1Value2 As Double, ByVal Property1Units As String, _
                                       ByVal Property2Type As propertyEnum, ByVal Property2Value1 As Double, ByVal Property2Value2 As Double, ByVal Property2Units As String, _
                                       ByRef CancelOp As Boolean)
    CalculateOutput_SinglePoint(FluidType, Property1Type, Property1Value1, Property1Units, Property2Type, Property2Value1, Property2Units, CancelOp)
    If CancelOp = True Then Return
    If FluidType = Fluid.FluidTypes.Pure Then
      Dim fluidirnumber As Long = Fluid.SysPropGetIR(MainForm.TVW_ProjectFluids.Nodes(0).Name)
      If IsLDBFluid() = True Then
        AFTInitialize(fluidirnumber, True)
        CalculatePureFluidLDB(Property1Type, Property1Value2, Property1Units, CancelOp)
        If CancelOp = True Then Return
      Else
        AFTInitialize(fluidirnumber, False)
        ' Only the first saturated input found is switched, checked in the order Property2Type and
        ' then Property1Type.
        If Property2Type = propertyEnum.propertySaturatedLiquid Then
          Property2Type = propertyEnum.propertySaturatedVapor
        ElseIf Property2Type = propertyEnum.propertySaturatedVapor Then
          Property2Type = propertyEnum.propertySaturatedLiquid
        ElseIf Property1Type = propertyEnum.propertySaturatedLiquid Then
          Property1Type = propertyEnum.propertySaturatedVapor
        ElseIf Property1Type = propertyEnum.propertySaturatedVapor Then
          Property1Type = propertyEnum.propertySaturatedLiquid
        End If
        If Property1Type = propertyEnum.propertySaturatedLiquid Or Property1Type = propertyEnum.propertySaturatedVapor Then
          CalculateFluidNonLDB(Property2Type, Property2Value2, Property2Units, Property1Type, Property1Value2, Property1Units, CancelOp)
        Else
          CalculateFluidNonLDB(Property1Type, Property1Value2, Property1Units, Property2Type, Property2Value2, Property2Units, CancelOp)
        End If
        If CancelOp = True Then Return
      End If
    ElseIf FluidType = Fluid.FluidTypes.Mixture Then
      ' A mixture takes point 2 in the given input order, with no saturated switch.
      AFTInitializeMixture()     'refresh values
      CalculateFluidNonLDB(Property1Type, Property1Value2, Property1Units, Property2Type, Property2Value2, Property2Units, CancelOp)
      If CancelOp = True Then Return
    End If
    'now set up for second sheet and redo 1st sheet just in case
    CalcOutputProps(2, Property1Type, Property2Type, Property1Value2, Property2Value2, CancelOp)
    If CancelOp = True Then Return
    Dim i As Integer

    For i = 1 To OutputData.ShownParameters.Length - 1
      Dim propertyindex As Integer = OutputData.ShownParameters(i).PropertyIndex
      If OutputData.RowColOrder(1) = rowcolEnum.rowcolColData Then
        If PropOutputParams(propertyindex).TextOnlyOutput = True Then
          ResultsMatrix(i, 3) = GetSpecialOutputFlags(3, False)
        Else
          ' A difference is stored only when both values exceed the threshold from
          ' GetSpecialOutputFlags(OutputType.Generic, True); 120 and 150 give 30. Otherwise, and
          ' for every text-only parameter, set 3 gets the value from GetSpecialOutputFlags(3,
          ' False).
          If ResultsMatrix(i, 1) > GetSpecialOutputFlags(OutputType.Generic, True) And ResultsMatrix(i, 2) > GetSpecialOutputFlags(OutputType.Generic, True) Then
            ResultsMatrix(i, 3) = ResultsMatrix(i, 2) - ResultsMatrix(i, 1)
          Else
            ResultsMatrix(i, 3) = GetSpecialOutputFlags(3, False)
          End If
        End If
      Else
        ' The same rule with rows and columns swapped, used when RowColOrder(1) is not column
        ' data.
        If PropOutputParams(propertyindex).TextOnlyOutput Then
          ResultsMatrix(3, i) = GetSpecialOutputFlags(3, False)
        Else
          If ResultsMatrix(1, i) > GetSpecialOutputFlags(OutputType.Generic, True) And ResultsMatrix(2, i) > GetSpecialOutputFlags(OutputType.Generic, True) Then
            ResultsMatrix(3, i) = ResultsMatrix(2, i) - ResultsMatrix(1, i)
          Else
            ResultsMatrix(3, i) = GetSpecialOutputFlags(3, False)
          End If
        End If
      End If
    Next i
  End Sub

  ''' <summary>
  ''' Computes NumRangeCalcs points, advancing CalcStart by StepVal after each one, and stores point
  ''' n as set n. Example: CalcStart 100, StepVal 25 and three calculations give inputs of 100, 125
  ''' and 150.
  ''' </summary>
  Private Sub CalculateOutput_Range(ByVal FluidType As Fluid.FluidTypes, _
                                     ByVal Property1Type As propertyEnum, ByVal Property1Value As Double, ByVal Property1Units As String, _
                                     ByVal Property2Type As propertyEnum, ByVal Property2Start As Double, ByVal Property2Units As String, _
                                     ByRef CancelOp As Boolean)
    'calculate output conditions for a range of inputs. the third input is handled within the loop without any assignments made
    Dim PropertyCounter1 As Integer
    Dim inputmode As Integer

    Dim CalcStart, CalcEnd, StepVal As Double
    Dim calculations As Integer

    ' When RangeCheck fails, nothing is calculated and CancelOp is set, so no output is shown.
    If RangeCheck() = True Then 'we need to call the routine again if it is a list
      GetRangeSettings(inputmode, CalcStart, CalcEnd, StepVal)
      If FluidType = Fluid.FluidTypes.Pure Then
        AFTInitialize(Fluid.SysPropGetIR(MainForm.TVW_ProjectFluids.Nodes(0).Name), IsLDBFluid())
      ElseIf FluidType = Fluid.FluidTypes.Mixture Then
        AFTInitializeMixture()
      End If
      calculations = NumRangeCalcs()
      If FluidType = Fluid.FluidTypes.Pure And IsLDBFluid() Then
        ' For an LDB fluid the stepped value always replaces the first input, and each point's
        ' state is set by CalculatePureFluidLDB.
        For PropertyCounter1 = 1 To calculations
          Property1Value = CalcStart
          CalculatePureFluidLDB(Property1Type, Property1Value, Property1Units, CancelOp)
          If CancelOp = True Then Return
          'for 0 and 100% quality LDB fluids only...
          CalcOutputProps(PropertyCounter1, Property1Type, Property2Type, Property1Value, Property2Start, CancelOp)
          If CancelOp = True Then Return

          CalcStart = CalcStart + StepVal
        Next
      ElseIf (FluidType = Fluid.FluidTypes.Pure And IsLDBFluid() = False) Or FluidType = Fluid.FluidTypes.Mixture Then
        ' GetPropertyTypeForRange names the input being varied. Only the input whose type matches
        ' receives CalcStart; if neither matches, both inputs stay fixed for every point.
        Dim varyproperty As propertyEnum = GetPropertyTypeForRange()
        For PropertyCounter1 = 1 To calculations
          If varyproperty = Property1Type Then
            Property1Value = CalcStart
          ElseIf varyproperty = Property2Type Then
            Property2Start = CalcStart
          End If
          CalculateFluidNonLDB(Property1Type, Property1Value, Property1Units, Property2Type, Property2Start, Property2Units, CancelOp)
          ' A cancel from either step ends the loop. CalculateOutput then sees CancelOp True and
          ' clears the output.
          If CancelOp = True Then Exit For
          CalcOutputProps(PropertyCounter1, Property1Type, Property2Type, Property1Value, Property2Start, CancelOp)
          If CancelOp = True Then Exit For
          CalcStart = CalcStart + StepVal
        Next
      End If
    Else
      CancelOp = True
    End If

  End Sub

  ''' <summary>
  ''' Converts both inputs to the engine's units, records any quality input, and sets the state for
  ''' the pair. P with T is set directly; P or T alone gives a saturation state; pairs with types 3
  ''' to 7 go to the matching search routine. Per the case comments, 1 is P, 2 is T, 8 is quality, 9
  ''' is saturated liquid and 10 is saturated vapour.
  ''' </summary>
  Private Sub CalculateFluidNonLDB(ByVal Property1Type As Integer, ByVal Property1Value As Double, ByVal Property1Units As String, _
                                   ByVal Property2Type As Integer, ByVal Property2Value As Double, ByVal Property2Units As String, _
                                   ByRef CancelOp As Boolean)

    'assumes AFTInitialize called before calling this routine

    If EXE_Mode = True Then
      On Error Resume Next
    End If

    Dim TestProperty1, TestProperty2 As Double

    ' The inputs as entered are saved for the error message before conversion changes them.
    TestProperty1 = Property1Value
    TestProperty2 = Property2Value
    ' Quality is reset to -1 first. The Select blocks below overwrite it only for saturated or
    ' quality inputs, and the searches only on their two-phase exit, so other pairs run with -1.
    AFTSetQuality(-1)

    Select Case Property1Type
      Case 1
        Property1Value = ConvertPressure(Property1Value, Property1Units, "")
      Case 2
        Property1Value = ConvertTemperature(Property1Value, Property1Units, "", False)
      Case 9
        AFTSetQuality(0)
      Case 10
        AFTSetQuality(1)
      Case 8  'quality normalized to 1
        ' Quality outside 0 to 100 percent cancels and puts focus on the first input box; a valid
        ' value is divided by 100, so 30 becomes 0.3.
        If Property1Value > 100 Or Property1Value < 0 Then
          Cursor.Current = Cursors.Default
          Dim strMSG As String
          strMSG = "Quality must be greater than or equal to zero and less than or equal to 100."
          MsgBox(strMSG, MsgBoxStyle.Critical, AFTAppName)
          CancelOp = True
          If MainForm.TXT_Property1Value1.Enabled And MainForm.TXT_Property1Value1.Visible Then MainForm.TXT_Property1Value1.Focus()
          Return
        End If
        Property1Value = Property1Value / 100#
        AFTSetQuality(Property1Value)
      Case 4
        Property1Value = Property1Value * Convert_To_lbm_ft3(Property1Units)
      Case 5
        Property1Value = Property1Value * Convert_To_ft3_lbm(Property1Units)
      Case 6
        Property1Value = Property1Value * Convert_To_Btu_p_lbm_R(Property1Units)
      Case 3, 7
        Property1Value = Property1Value * Convert_To_Btu_p_lbm(Property1Units)
    End Select

    Select Case Property2Type
      Case 1
        Property2Value = ConvertPressure(Property2Value, Property2Units, "")
      Case 2
        Property2Value = ConvertTemperature(Property2Value, Property2Units, "", False)
      Case 9
        AFTSetQuality(0)
      Case 10
        AFTSetQuality(1)
      Case 8
        ' The same check for the second input, with focus going to the second input box.
        If Property2Value > 100 Or Property2Value < 0 Then
          Cursor.Current = Cursors.Default
          Dim strMSG As String
          strMSG = "Quality must be greater than or equal to zero and less than or equal to 100."
          MsgBox(strMSG, MsgBoxStyle.Critical, AFTAppName)
          CancelOp = True
          If MainForm.TXT_Property2Value1.Enabled And MainForm.TXT_Property2Value1.Visible Then MainForm.TXT_Property2Value1.Focus()
          Return
        End If
        Property2Value = Property2Value / 100#
        AFTSetQuality(Property2Value)
      Case 4
        Property2Value = Property2Value * Convert_To_lbm_ft3(Property2Units)
      Case 5
        Property2Value = Property2Value * Convert_To_ft3_lbm(Property2Units)
      Case 6
        Property2Value = Property2Value * Convert_To_Btu_p_lbm_R(Property2Units)
      Case 3, 7
        Property2Value = Property2Value * Convert_To_Btu_p_lbm(Property2Units)
    End Select


    Dim ErrorFlag As Integer
    ErrorFlag = 0
    Select Case Property1Type
      Case 1  'P
        Select Case Property2Type
          Case 2  'T
            Var1Calc(Property1Value, Property2Value, 0)
          Case 8, 9, 10   'quality, sat liq, sat vap
            ' With quality, saturated liquid or saturated vapour, only the pressure sets a
            ' saturation state; Var1Calc gets 0 for the temperature and -1 as its third argument,
            ' the saturation form used throughout this module.
            Var1Calc(Property1Value, 0, -1)
          Case 3, 4, 5, 6, 7 'U, H, S, D, V
            TorneviaFromP_Any(Property2Type, Property2Value, Property1Value, ErrorFlag)
        End Select
      Case 2  'T
        Select Case Property2Type
          Case 1 'P
            Var1Calc(Property2Value, Property1Value, 0)
          Case 8, 9, 10   'quality, sat liq, sat vap
            Var1Calc(0, Property1Value, -1)
          Case 3, 4, 5, 6, 7 'U, H, S, D, V
            TorneviaFromT_Any(Property2Type, Property2Value, Property1Value, ErrorFlag)
        End Select
      Case 9, 10   'sat liq, sat vap
        Select Case Property2Type
          Case 1
            Var1Calc(Property2Value, 0, -1)
          Case 2
            Var1Calc(0, Property2Value, -1)
          Case 3, 4, 5, 6, 7
            TorneviaFromSAT_Any(Property2Type, Property2Value, ErrorFlag)
        End Select
      Case 8   'quality
        Select Case Property2Type
          Case 1
            Var1Calc(Property2Value, 0, -1)
            ' A quality given first is applied after the saturation call, and Property1Value is
            ' already the fraction from the conversion above. Any other partner sets no state.
            AFTSetQuality(Property1Value)
          Case 2
            Var1Calc(0, Property2Value, -1)
            AFTSetQuality(Property1Value)
          Case Else
            'do nothing
        End Select
      Case 3, 4, 5, 6, 7 'U, H, S, D, V

        Select Case Property2Type
          Case 1  'P
            TorneviaFromP_Any(Property1Type, Property1Value, Property2Value, ErrorFlag)
          Case 2  'T
            TorneviaFromT_Any(Property1Type, Property1Value, Property2Value, ErrorFlag)
          Case 9, 10   'sat liq, sat vap
            ' Pairs not listed here set no state and leave ErrorFlag at 0.
            TorneviaFromSAT_Any(Property1Type, Property1Value, ErrorFlag)
          Case Else
            'do nothing
        End Select
    End Select

    CancelOp = False
    Dim DispVal As Double
    Dim DispVal2 As Double
    DispVal = TestProperty1
    DispVal2 = TestProperty2
    If ErrorFlag <> 0 Then
      Cursor.Current = Cursors.Default
      Dim strMSG As String
      strMSG = "Error calculating properties for: " & vbCrLf
      strMSG = strMSG & vbCrLf & PropOutputParams(Property1Type).OutputCtrlName & " = " & DispVal & _
                    " " & Property1Units
      strMSG = strMSG & vbCrLf & PropOutputParams(Property2Type).OutputCtrlName & " = " & DispVal2 & _
                    " " & Property2Units
      ' Outside a range calculation an error cancels the run. In a range the user chooses, and
      ' only Cancel stops it.
      If GetPropertyTypeForRange() < 0 Then
        MsgBox(strMSG, MsgBoxStyle.Critical, AFTAppName)
        CancelOp = True
      Else
        strMSG = strMSG & vbCrLf
        strMSG = strMSG & vbCrLf & "Do you want to continue this range calculation?"
        Dim intMsgVal As MsgBoxResult
        intMsgVal = MsgBox(strMSG, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, AFTAppName)
        If intMsgVal = MsgBoxResult.Cancel Then CancelOp = True
      End If
    End If

  End Sub

  Friend Sub TransferAliasToFluidObject()
    'with aliasing, we are trying to use the aliasname as much as possible throughout the program
    'but it is a control and not the system variable, but it still is the source in most cases could have renamed action
    'alias name should always reflect the current system variable for the working object, so we need to grab the alias name right before
    'ever calculation and renaming action just to be safe
    Dim fluidtype As Integer
    Dim i As Integer
    ' An empty tree returns before touching WorkingFluidObj or RecentFluids.
    If MainForm.TVW_ProjectFluids.Nodes.Count = 0 Then
      Return
    Else
      fluidtype = Fluid.SysPropFluidType(MainForm.TVW_ProjectFluids.Nodes(0).Name)
    End If

    Select Case fluidtype
      ' Type 0 is a pure fluid and type 1 a mixture, whose component aliases are refreshed from
      ' index 1 to CPNumFluidsInMixture; other types skip the lookup.
      Case 0
        WorkingFluidObj.FluidNameAlias = GetAliasName(WorkingFluidObj.FluidName)
      Case 1
        WorkingFluidObj.FluidNameAlias = GetAliasName(WorkingFluidObj.FluidName)
        For i = 1 To WorkingFluidObj.CPNumFluidsInMixture
          WorkingFluidObj.CPMixture(i).FluidNameAlias = GetAliasName(WorkingFluidObj.CPMixture(i).FluidName)
        Next i
      Case Else
    End Select
    ' The refreshed object is copied into RecentFluids(0), the slot UpdateRecentFluids keeps for
    ' the working fluid, so that slot must exist before this runs.
    RecentFluids(0).CopyMeFromFluidData(WorkingFluidObj)

  End Sub
  ''' <summary>
  ''' A linear search of MainForm's parallel CPFluidName and CPFluidNameAlias arrays. The first
  ''' match wins, and i still holds its index after Exit For. An unknown name returns itself, so a
  ''' fluid without an alias shows its own name.
  ''' </summary>
  Friend Function GetAliasName(ByVal FluidName As String) As String
    Dim i As Integer
    Dim blnFound As Boolean = False
    With MainForm
      For i = 0 To .NumFluidAlias - 1
        If .CPFluidName(i) = FluidName Then
          blnFound = True
          Exit For
        End If
      Next i
      If blnFound = True Then
        Return .CPFluidNameAlias(i)
      Else
        Return FluidName
      End If
    End With
  End Function

  Private Sub CalculateOutput_CheckTornevia()
    Dim msg As String = ""
    Dim phoneHome As Boolean = True
    ' If the protection check leaves TorneviaStatus at 0, the message plus any detail returned in
    ' msg is shown, and Environment.Exit(0) ends the process at once, so no calculation runs.
    CopyControl.CheckTorneviaProtection(msg, phoneHome)
    If TorneviaStatus = 0 Then
      Dim str As String = "A valid Tornevia fluid database license could not be obtained."
      If Not String.IsNullOrWhiteSpace(msg) Then
        str &= vbCrLf & vbCrLf & msg
      End If
      MsgBox(str, MsgBoxStyle.Critical, AFTAppName)
      Environment.Exit(0)
    End If
  End Sub
  ''' <summary>
  ''' Entry point for a calculation. It returns True once results are loaded, and False when no
  ''' fluid is chosen, the demo check fails or a step cancels. The order matters: licence checks
  ''' first, then aliases copied into WorkingFluidObj, grid headers set before calculating, and the
  ''' grid loaded only after a run that did not cancel.
  ''' </summary>
  Friend Function CalculateOutput() As Boolean
    'this function takes the pressure and temperatures from the property units and inputs an AFT routine to populate
    'the result data array
    If EXE_Mode = True Then
      On Error Resume Next
    End If

    Dim FluidType As Fluid.FluidTypes = MainForm.FluidType

    If FluidType = Fluid.FluidTypes.None Then
      MsgBox("You must first select a fluid before calculating properties.", MsgBoxStyle.Information, AFTAppName)
      Return False
    End If

    If DemoType = 3 Then
      If Not CheckDemoOK() Then Return False
    End If

    Call CalculateOutput_CheckLicense()

    CalculateOutput_CheckTornevia()

    Cursor.Current = Cursors.WaitCursor

    Call TransferAliasToFluidObject()

    Dim inputmode As inputmodeEnum = MainForm.InputMode
    Dim property1type As propertyEnum = MainForm.Property1Type
    Dim property2type As propertyEnum = MainForm.Property2Type

    Dim property1units As String = MainForm.Property1Units
    Dim property2units As String = MainForm.Property2Units

    Dim property1value1 As Double = MainForm.Property1Value1
    Dim property1value2 As Double = MainForm.Property1Value2
    Dim property2value1 As Double = MainForm.Property2Value1
    Dim property2value2 As Double = MainForm.Property2Value2

    Call SetupGridHeaders(inputmode)
    Dim CancelOp As Boolean = False

    ' When DemoType is above 0, the first input, and the second for non-LDB fluids, is scaled by a
    ' factor from GetRandomMultiplier(0.5, 2.0) before calculating. Only the local copies change,
    ' and LBL_DemoInfo says so.
    If DemoType > 0 Then  'change values a bit if demo version is being used
      MainForm.Loading = True
      property1value1 = property1value1 * GetRandomMultiplier(0.5, 2.0)
      If IsLDBFluid() = False Then
        property2value1 = property2value1 * GetRandomMultiplier(0.5, 2.0)
      End If
      MainForm.LBL_DemoInfo.Text = "Input values have been changed. Results are based on inputs shown."
      MainForm.LBL_DemoInfo.Visible = True
      MainForm.Loading = False
    End If

    Select Case inputmode
      Case inputmodeEnum.inputmodeSingle
        CalculateOutput_SinglePoint(FluidType, property1type, property1value1, property1units, property2type, property2value1, property2units, CancelOp)
      Case inputmodeEnum.inputmodeTwoPoints
        CalculateOutput_TwoPoints(FluidType, property1type, property1value1, property1value2, property1units, property2type, property2value1, property2value2, property2units, CancelOp)
      Case inputmodeEnum.inputmode2ndRange
        CalculateOutput_Range(FluidType, property1type, property1value1, property1units, property2type, property2value1, property2units, CancelOp)
    End Select

    ' A cancelled run clears the output and returns False without loading the grid.
    If CancelOp = True Then
      ClearOutput()
      Cursor.Current = Cursors.Default
      Return False
    End If

    LoadOutputGrid(inputmode)

    SizeOutputGrid()
    Cursor.Current = Cursors.Default
    Call SetToolsEnabled(True)
    ' Graph tools are enabled only for a range run, which GetPropertyTypeForRange signals by
    ' returning 0 or more.
    If GetPropertyTypeForRange() >= 0 Then
      Call SetGraphToolsEnabled(True)
    Else
      Call SetGraphToolsEnabled(False)
    End If
    Return True
  End Function

  ''' <summary>
  ''' Empties the recent list and the current fluid together: combo box, tree and alias box are
  ''' cleared, NumRecentFluids is reset to 0, and the empty list is written out. The RecentFluids
  ''' array itself is not resized.
  ''' </summary>
  Friend Sub ClearRecentFluids()
    With MainForm
      .CMB_RecentFluids.Items.Clear()
      .CMB_RecentFluids.DropDownWidth = .CMB_RecentFluids.Width
      .CMB_RecentFluids.DropDownHeight = 106
      .TVW_ProjectFluids.Nodes.Clear()
      .TXT_Alias.Clear()
      .TXT_Alias.Tag = Nothing
      NumRecentFluids = 0
      IOFiles.Write_INI_RecentFluids()
      .CM_MenuStrip_ClearRecentFluids.Enabled = False
    End With
  End Sub

  ''' <summary>
  ''' Always appends a name/alias pair to MainForm's parallel arrays, growing both by one.
  ''' Duplicates are not checked, and GetAliasName and SetAliasName act only on the first match.
  ''' </summary>
  Friend Sub AddNewAlias(ByVal FluidName As String, ByVal FluidAlias As String)

    'AddAliasToArray
    With MainForm
      .NumFluidAlias += 1
      ReDim Preserve .CPFluidName(.NumFluidAlias - 1)
      ReDim Preserve .CPFluidNameAlias(.NumFluidAlias - 1)
      .CPFluidName(.NumFluidAlias - 1) = FluidName
      .CPFluidNameAlias(.NumFluidAlias - 1) = FluidAlias
    End With

  End Sub

  ''' <summary>
  ''' Rebuilds the tree from WorkingFluidObj, registers each name's alias, moves the fluid to the
  ''' front of the recent list and selects the first node. A pure fluid gets one node keyed
  ''' MixKey(0, 0) plus its IR number. A mixture gets a parent keyed MixKey(1, mixture number) and
  ''' one child per component.
  ''' </summary>
  Friend Sub LoadTorneviaIntoTree()
    If EXE_Mode = True Then
      On Error Resume Next
    End If
    Dim newFluidNode, newParent As System.Windows.Forms.TreeNode
    Dim strMixKey As String

    Dim i As Integer
    Dim treetext As String
    Dim treekey As String
    'clear the tree
    MainForm.TVW_ProjectFluids.Nodes.Clear()


    'add the data for a loaded or purecomponent

    With WorkingFluidObj
      ' CPFluid_IR above 0 means a pure fluid; otherwise the working fluid is built as a mixture.
      If Len(.FluidName) > 0 Then
        Select Case WorkingFluidObj.CPFluid_IR
          Case Is > 0
            newParent = MainForm.TVW_ProjectFluids.Nodes.Add(Fluid.MixKey(0, 0) & .CPFluid_IR, .FluidName)
            AddNewAlias(newParent.Text, .FluidNameAlias)
          Case Else


            strMixKey = Fluid.MixKey(1, .CPMixtureNumber)
            newParent = MainForm.TVW_ProjectFluids.Nodes.Add(strMixKey, .FluidName & " " & MixString())

            For i = 1 To .CPNumFluidsInMixture
              ' Child text shows the fraction as a percentage, so 0.25 becomes "(25%)". The raw
              ' fraction is kept in the node's Tag, which SetupWorkingFluid reads back.
              treetext = .CPMixture(i).FluidName & " (" & 100.0F * .CPMixture(i).MixtureFraction & "%)"
              treekey = Fluid.MixKey(2, .CPMixtureNumber) & .CPMixture(i).FluidIR
              newFluidNode = newParent.Nodes.Add(treekey, treetext)
              AddNewAlias(.CPMixture(i).FluidName, .CPMixture(i).FluidNameAlias)
              newFluidNode.Tag = .CPMixture(i).MixtureFraction
            Next i
            newParent.Expand()
        End Select
      End If
    End With

    ' UpdateRecentFluids runs even when FluidName is empty and the tree stays empty.
    Call UpdateRecentFluids()

    With MainForm.TVW_ProjectFluids
      If .Nodes.Count > 0 Then
        newFluidNode = .Nodes.Item(0)
        .SelectedNode = newFluidNode
        Call TreeNodeClicked(newFluidNode)
      End If
    End With

  End Sub
  ''' <summary>
  ''' Passes the name through RemoveEndParentheticalString, then replaces the alias of the first
  ''' matching entry. An unknown name or an empty alias changes nothing.
  ''' </summary>
  Friend Sub SetAliasName(ByVal FluidName As String, ByVal FluidAlias As String)
    Dim blnFound As Boolean = False
    Dim i As Integer

    FluidName = RemoveEndParentheticalString(FluidName)
    With MainForm
      For i = 0 To .NumFluidAlias - 1
        If .CPFluidName(i) = FluidName Then
          blnFound = True
          Exit For
        End If
      Next i
      If blnFound = True And FluidAlias.Length > 0 Then
        .CPFluidNameAlias(i) = FluidAlias
      End If
    End With
  End Sub

  Friend Sub TreeNodeClicked(ByVal node As System.Windows.Forms.TreeNode)
    'the active node is one that has no Funame tag and does not have quotes
    With MainForm

      ' InStr returns 0 when the node text lacks MixString(). Any such node, whether a pure fluid
      ' or a mixture component, enables alias editing, stores its name in TXT_Alias.Tag and shows
      ' its alias from GetAliasName. A mixture parent disables alias editing and clears the box.
      If InStr(node.Text, MixString(), CompareMethod.Binary) = 0 Then

        .TXT_Alias.Enabled = True
        .LBL_Alias.Enabled = True
        .BTN_SetAlias.Enabled = True
        .BTN_ResetAlias.Enabled = True

        'look up the fluid name from the current name array and assign
        .TXT_Alias.Tag = RemoveEndParentheticalString(node.Text)

        .TXT_Alias.Text = GetAliasName(.TXT_Alias.Tag)

      Else
        .TXT_Alias.Enabled = False
        .LBL_Alias.Enabled = False
        .BTN_SetAlias.Enabled = False
        .BTN_ResetAlias.Enabled = False
        .TXT_Alias.Tag = Nothing
        .TXT_Alias.Clear()
      End If

    End With


  End Sub

  ''' <summary>
  ''' Before clearing, the current fluid's aliases are copied into RecentFluids(0) and the list is
  ''' saved, so aliases set while the fluid was loaded stay in the recent list. Then the tree and
  ''' the whole alias table are cleared, and the working fluid's mixtures are removed.
  ''' </summary>
  Friend Sub RemoveFluid()
    'no need to set up Fluid object, just remove from treeview and change fluid type to undefined
    With MainForm
      If .TVW_ProjectFluids.Nodes.Count > 0 Then
        Call TransferAliasToFluidObject()
        Call UpdateRecentFluidsMenu()
        Call Write_INI_RecentFluids()
      End If

      .TVW_ProjectFluids.Nodes.Clear()
      .CPFluidName = Nothing
      .CPFluidNameAlias = Nothing

      .NumFluidAlias = 0

    End With

    If WorkingFluidObj IsNot Nothing Then
      WorkingFluidObj.ClearAllMixtures()
    End If

  End Sub
  ''' <summary>
  ''' Builds a new WorkingFluidObj from the first tree node, replacing the old object. A node whose
  ''' SysPropFluidType is 1 is read as a mixture with one component per child node; any other node
  ''' is read as a pure fluid with the node's IR number. Each name is registered with AddNewAlias,
  ''' so every call appends further pairs to the alias table.
  ''' </summary>
  Friend Sub SetupWorkingFluid(ByVal FluidType As Integer)
    If EXE_Mode = True Then
      On Error Resume Next
    End If

    Dim m As Integer = 0
    Dim j As Integer = 0
    Dim intMixRows As Integer

    m += 1
    Dim thisTreeNode As System.Windows.Forms.TreeNode
    ' Precondition: the tree holds at least one node.
    thisTreeNode = MainForm.TVW_ProjectFluids.Nodes.Item(0)
    WorkingFluidObj = New CFluid

    With WorkingFluidObj
      ' CFluid keeps a Tornevia fluid as type 2 (pure) or 3 (mixture); its record is written by type.
      .FluidType = If(FluidType = Fluid.FluidTypes.Mixture, 3, 2)
      .MixtureFractionType = MixtureBasis

      If Fluid.SysPropFluidType(thisTreeNode.Name) = 1 Then
        .FluidName = RemoveEndParentheticalString(thisTreeNode.Text)
        .FluidNameAlias = GetAliasName(.FluidName)
        ' j goes from 0 to 1, so a mixture gets CPMixtureNumber 1, which UpdateRecentFluidsMenu
        ' treats as a mixture because it is nonzero.
        j = j + 1
        .CPFluid_IR = 0
        .CPMixtureNumber = j
        For intMixRows = 0 To thisTreeNode.Nodes.Count - 1
          ' Components are stored from index 1, matching the 1-based loops in
          ' TransferAliasToFluidObject and LoadTorneviaIntoTree; AddMixtureItem is called before
          ' each slot is written. The fraction is read back from the Tag that LoadTorneviaIntoTree
          ' set on the child node.
          .AddMixtureItem()
          .CPMixture(intMixRows + 1).FluidName = RemoveEndParentheticalString(thisTreeNode.Nodes.Item(intMixRows).Text)
          .CPMixture(intMixRows + 1).FluidNameAlias = GetAliasName(.CPMixture(intMixRows + 1).FluidName)
          .CPMixture(intMixRows + 1).FluidIR = Fluid.SysPropGetIR(thisTreeNode.Nodes.Item(intMixRows).Name)
          .CPMixture(intMixRows + 1).MixtureFraction = CSingle(thisTreeNode.Nodes.Item(intMixRows).Tag, False, False)
          AddNewAlias(.CPMixture(intMixRows + 1).FluidName, .CPMixture(intMixRows + 1).FluidNameAlias)
        Next intMixRows
      Else
        .FluidName = RemoveEndParentheticalString(thisTreeNode.Text)
        .FluidNameAlias = GetAliasName(.FluidName)
        .CPMixtureNumber = 0
        .CPFluid_IR = Fluid.SysPropGetIR(thisTreeNode.Name)
        ' Only the pure branch refreshes the alias controls through TreeNodeClicked.
        AddNewAlias(thisTreeNode.Text, .FluidNameAlias)
        Call TreeNodeClicked(thisTreeNode)
      End If

      .TemperatureUnits = ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
    End With 'WorkingFluidObj

  End Sub

End Module
