Imports System.IO
Imports System.Web

''' <summary>
''' This dialog either opens the Intelliquip pump search with the parent form's operating conditions
''' or returns a set of previously downloaded Intelliquip files.
''' </summary>
Friend Class IntelliquipSearch
    'SourceFromIQ: user will download files from Intelliquip website and then
    '  open them with AFT Fathom.  Once a pump is selected from IQ, the Feedback
    '  button on the PSF will return pump family, size, and orientation.
    'SourceFromFile: user will open one or more IQ files on their hard drive, which
    '  will generate a new PSF.  Fathom will prompt user to select which pump from
    '  the IQ files to use.
    Private Enum IQSourceType
        SourceFromIQ
        SourceFromFile
    End Enum

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' This runs after InitializeComponent and before Load, so the hostname and section
        ' defaults exist before any event handler uses them.
        Form_Initialize_Renamed()
    End Sub

    Private _LocalParentFormPumpSuggest As PumpSuggestForm
    ''' <summary>
    ''' The pump-suggest form whose operating flow, head, NPSHA, density and basis pump feed the
    ''' search URL.
    ''' </summary>
    Friend Property LocalParentFormPumpSuggest() As PumpSuggestForm
        Get
            Return _LocalParentFormPumpSuggest
        End Get
        Set(ByVal Value As PumpSuggestForm)
            _LocalParentFormPumpSuggest = Value
        End Set
    End Property

    Private _FileInfos As IO.FileInfo()
    ''' <summary>
    ''' Filled only when files are chosen in btn_FileOpen_Click, which is also the only path that
    ''' closes with OK. After Cancel it keeps its earlier value.
    ''' </summary>
    Friend Property FileInfos As IO.FileInfo()
        Get
            Return _FileInfos
        End Get
        Set
            _FileInfos = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the search URL from the parent pump-suggest form's operating values in the units
    ''' chosen here, then opens it. LocalParentFormPumpSuggest must be set before this runs, because
    ''' it is dereferenced without a check.
    ''' </summary>
    Friend Sub Intelliquip()
        Dim url As String
        Dim PumpIndex As Integer
        Dim FlowCFS, Head, NPSHAFeet, Density, temperature, PressureSuctionSide, ViscousStokes As Single
        Dim PressureUnits As Integer
        Dim ReturnBool As Boolean
        Dim OutputVar(MaxJctIndex) As Double

        ' Outside EXE_Mode, errors are raised. In EXE_Mode a failed step is skipped, and the URL
        ' is built from whatever the variables hold, which is 0 if they were never assigned.
        If EXE_Mode Then On Error Resume Next

        ' October 2010:
        ' In AFT Fathom 7, a pump may be selected after running a system but before a pump
        ' was actually attached.  Therefore we pass a reference object to the PSF.  Similarly,
        ' When using Intelliquip suggested pump button, the user may not have attached the PSF
        ' to a pump.  Therefore, check first if the PSF has an object attached.

        PumpIndex = 0
        Dim InletPipeIndex As Integer
        ' When no basis pump is selected, PumpIndex and InletPipeIndex stay 0, and every
        ' JctObj/PipeObj/output lookup below reads index 0.
        If LocalParentFormPumpSuggest.CMB_BasisPump.SelectedIndex >= 0 Then     'make sure selection has been made
            PumpIndex = LocalParentFormPumpSuggest.CMB_BasisPump.AFTListSelectedValue
            InletPipeIndex = JctObj(PumpIndex).PipeIndex(1)
        End If

        ' October 2010:
        ' Instead of passing the calculated flow in the system, we now want to pass
        ' the design condition of the pump if specified, otherwise pass the user input
        ' operating flow specified in PSF.
        url = "https://aft.intelliquip.com/IEQ_HydSel/HydSel_JSP/aft.html"
        ' The unit's display text drives the conversion, while AFTListSelectedValue supplies the
        ' code sent beside it. Renaming a list entry changes both the factor and the label.
        FlowCFS = LocalParentFormPumpSuggest.OperatingFlowCFS * Convert_From_CFS(CMB_VolumetricFlow.Text)
        url = url & "?&flowRated=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(FlowCFS), False, False), CDouble(ToSTR(FlowCFS), False, False), CDouble(ToSTR(FlowCFS), False, False), 4))
        url = url & "&unitsFlow=" & CMB_VolumetricFlow.AFTListSelectedValue

        ' October 2010:
        ' Instead of passing the calculated head in the system, we now want to pass
        ' the operating head of the pump if specified, otherwise pass the user input
        ' operating flow specified in PSF.
        Head = LocalParentFormPumpSuggest.OperatingHeadFeet * Convert_From_Feet(CMB_Head.Text)
        url = url & "&headRated=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(Head), False, False), CDouble(ToSTR(Head), False, False), CDouble(ToSTR(Head), False, False), 4))
        url = url & "&unitsHead=" & CMB_Head.AFTListSelectedValue

        'IQ allows NPSH to be passed when searching for a pump
        ' IQ might not return any pumps if a low NPSH value is passed, so skip it.
        If LocalParentFormPumpSuggest.OperatingNPSHAFeet > GetSpecialOutputFlags(0, False) Then
            NPSHAFeet = LocalParentFormPumpSuggest.OperatingNPSHAFeet * Convert_From_Feet(CMB_Head.Text)
            url = url & "&npshaRated=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(NPSHAFeet), False, False), CDouble(ToSTR(NPSHAFeet), False, False), CDouble(ToSTR(NPSHAFeet), False, False), 4))
            url = url & "&unitsNPSH=" & CMB_Head.AFTListSelectedValue
        End If

        ' October 2010:
        ' Instead of passing the calculated density in the system, we now want to pass
        ' the design condition of the pump if specified, otherwise pass the density of
        ' the pump's water.
        Density = LocalParentFormPumpSuggest.OperatingDensity * Convert_From_lbm_ft3(CMB_Density.Text)
        ' Rated and max specific gravity get the same value, and unitsSG is appended twice with
        ' the same code.
        url = url & "&sgRated=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(Density), False, False), CDouble(ToSTR(Density), False, False), CDouble(ToSTR(Density), False, False), 4))
        url = url & "&unitsSG=" & CMB_Density.AFTListSelectedValue
        url = url & "&sgMax=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(Density), False, False), CDouble(ToSTR(Density), False, False), CDouble(ToSTR(Density), False, False), 4))
        url = url & "&unitsSG=" & CMB_Density.AFTListSelectedValue

        'SEPT 2005: Only export temperature if it exists.  AFT Fathom does not
        'require it; however, Intelliquip may impose it in the future.  In that case
        'a UI prompt may be necessary prior to starting Intelliquip.
        If SystemData.Temperature > 0 And UnitsExist(SystemData.TemperatureUnits) Then
            GetJctOutputVars(OutputVar, 14, CMB_Temperature.Text, PumpIndex, True, -1, False, 3)
            temperature = OutputVar(PumpIndex)
            url = url & "&tempMax=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(temperature), False, False), CDouble(ToSTR(temperature), False, False), CDouble(ToSTR(temperature), False, False), 4))
            url = url & "&unitsTemperature=" & CMB_Temperature.AFTListSelectedValue
        End If

        ' October 2010:
        ' Instead of passing the calculated viscosity in the system, we now want to pass
        ' the design condition of the pump if specified, otherwise pass the viscosity of
        ' the pump's water.
        If CMB_Viscosity.Text = "centistokes" Then
            ViscousStokes = Convert_to_CStoke(PipeObj(InletPipeIndex).mu, PipeObj(InletPipeIndex).rho)
        ElseIf CMB_Viscosity.Text = "SSU" Then
            ViscousStokes = Convert_to_SSU(PipeObj(InletPipeIndex).mu, PipeObj(InletPipeIndex).rho)
        Else
            GetPipeOutputVars(OutputVar, 61, CMB_Viscosity.Text, InletPipeIndex, False, True, -1, False, 3)
            ViscousStokes = OutputVar(InletPipeIndex)
        End If

        url = url & "&viscosityRated=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(ViscousStokes), False, False), CDouble(ToSTR(ViscousStokes), False, False), CDouble(ToSTR(ViscousStokes), False, False), 4))
        url = url & "&unitsViscosity=" & CMB_Viscosity.AFTListSelectedValue

        'USED TO SEARCH FOR A RANGE IN SUCTION MESP
        GetJctOutputVars(OutputVar, 1, CMB_Pressure.Text, PumpIndex, True, -1, False, 3)
        PressureSuctionSide = OutputVar(PumpIndex)
        url = url & "&pressureSuctionRated=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(PressureSuctionSide), False, False), CDouble(ToSTR(PressureSuctionSide), False, False), CDouble(ToSTR(PressureSuctionSide), False, False), 4))
        url = url & "&unitsPressure=" & CMB_Pressure.AFTListSelectedValue

        url = url & "&pressureSuctionMax=" & CDecimalWrite(FormattedNumber(CDouble(ToSTR(PressureSuctionSide), False, False), CDouble(ToSTR(PressureSuctionSide), False, False), CDouble(ToSTR(PressureSuctionSide), False, False), 4))
        url = url & "&unitsPressure=" & CMB_Pressure.AFTListSelectedValue

        ' The list value is sent here, 60 or 50, not the display text.
        url = url & "&hz=" & CDecimalWrite(CMB_Frequency.AFTListSelectedValue)

        ' October 2010:
        ' Any file links in PSF are no longer allowed, so IQ will allways be valid
        PressureUnits = 0
        ' This changes the process-wide current directory before launching, and it stays changed
        ' after the dialog closes.
        System.Environment.CurrentDirectory = GetDir(ProjectPathName, False)
        ReturnBool = LaunchApp(url, 1, False, "")

    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        ' Cancel is the result the caller sees when no files were imported.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub BTN_Search_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Search.Click
        Call Intelliquip()
    End Sub


    Private mvarNumIQLogins As Integer
    Private DefaultLogin As String
    Private IQLoginDescription() As String
    Private IQLoginID() As String
    Private IQLoginPassword() As String
    Private IQLoginHostname() As String
    Private IQLoginHardwired() As Boolean
    Private IQINISectionHeading As String
    Friend DefaultIQHostname As String
    Private NumHardWiredIQLogins As Long

    ''' <summary>
    ''' This sets the defaults for the Intelliquip section heading, hostname and login.
    ''' </summary>
    Private Sub Form_Initialize_Renamed()
        IQINISectionHeading = "[Intelliquip]"
        DefaultIQHostname = "ieq.intelliquip.com"
        DefaultLogin = ""
    End Sub

    Private Sub IntelliquipSearch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If EXE_Mode Then On Error Resume Next

        Call SetFonts(Me)
        Call AddOrRemoveControlBox(Me, False)

        Me.ForeColor = System.Drawing.SystemColors.WindowText

        ' fill the combo
        Call LoadUnits()
        Call LoadFrequency()
        ' This applies the container enable settings to the frequency group once the lists are
        ' filled.
        Call EnableControlsInContainer(Me, FRM_Frequency, True, False, True)
    End Sub

    Private Sub LoadUnits()
        '   fill the combo boxes
        Dim r As Integer
        Dim btnHasChanged As Boolean

        ' CMB_Head and the other unit lists have Sorted = True, so SelectedIndex = 0 picks the
        ' alphabetically first entry, not the first one added. It is only a placeholder until the
        ' preferred or default unit below replaces it.
        With CMB_Head
            .BindStart()
            ' The number given with each unit is its list value, which is sent as the units code
            ' in the URL. The text is what the Convert_From_ functions read, so both must name the
            ' same unit.
            .AFTListAdd("feet", 17)
            .AFTListAdd("meters", 3)
            .BindEnd()
            .SelectedIndex = 0

            ' The preferred-unit slots used are 0 for head, 4 for flow, 6 for pressure, 7 for
            ' temperature, 8 for density and 19 for viscosity. When the preferred unit is not in
            ' this shorter list, an English or metric default is chosen instead.
            r = Find_ComboBox_ListIndex(CMB_Head, ParameterData.PreferredUnits(0), False, False)
            If r >= 0 Then
                .SelectedIndex = r
            Else
                If IsEnglishDefaultUnits() Then
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Head, "feet", False, False, False)
                Else
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Head, "meters", False, False, False)
                End If
            End If

        End With
        With CMB_VolumetricFlow
            .BindStart()
            .AFTListAdd("barrels/day", 43)
            .AFTListAdd("barrels/min", 44)
            .AFTListAdd("ft3/min", 36)
            .AFTListAdd("ft3/sec", 37)
            .AFTListAdd("liter/min", 39)
            .AFTListAdd("liter/sec", 40)
            .AFTListAdd("m3/hr", 1)
            .AFTListAdd("m3/sec", 41)
            .AFTListAdd("gal-UK/min", 42)
            .AFTListAdd("gal/min", 15)
            .BindEnd()
            .SelectedIndex = 0

            r = Find_ComboBox_ListIndex(CMB_VolumetricFlow, ParameterData.PreferredUnits(4), False, False)
            If r >= 0 Then
                .SelectedIndex = r
            Else
                If IsEnglishDefaultUnits() Then
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_VolumetricFlow, "ft3/sec", False, False, False)
                Else
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_VolumetricFlow, "m3/sec", False, False, False)
                End If
            End If

        End With
        With CMB_Density
            .BindStart()
            .AFTListAdd("lbm/ft3", 64)
            .AFTListAdd("gram/cm3", 62)
            .AFTListAdd("kg/m3", 63)
            .AFTListAdd("lbm/in3", 66)
            .AFTListAdd("lbm/gal", 67)
            .AFTListAdd("S.G. water", 61)
            .BindEnd()
            .SelectedIndex = 0

            r = Find_ComboBox_ListIndex(CMB_Density, ParameterData.PreferredUnits(8), False, False)
            If r >= 0 Then
                .SelectedIndex = r
            Else
                If IsEnglishDefaultUnits() Then
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Density, "lbm/ft3", False, False, False)
                Else
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Density, "kg/m3", False, False, False)
                End If
            End If

        End With
        With CMB_Pressure
            .BindStart()
            .AFTListAdd("bar", 9)
            .AFTListAdd("barG", 7)
            .AFTListAdd("kg/cm2", 47)
            .AFTListAdd("kg/cm2 (g)", 45)
            .AFTListAdd("kPa", 77)
            .AFTListAdd("kPa (g)", 78)
            .AFTListAdd("MPa", 48)
            .AFTListAdd("MPa (g)", 49)
            .AFTListAdd("psia", 23)
            .AFTListAdd("psig", 21)
            .BindEnd()
            .SelectedIndex = 0

            r = Find_ComboBox_ListIndex(CMB_Pressure, ParameterData.PreferredUnits(6), False, False)
            If r >= 0 Then
                .SelectedIndex = r
            Else
                If IsEnglishDefaultUnits() Then
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Pressure, "psig", False, False, False)
                Else
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Pressure, "kPa (g)", False, False, False)
                End If
            End If

        End With
        With CMB_Temperature
            .BindStart()
            .AFTListAdd("deg. C", 8)
            .AFTListAdd("deg. F", 22)
            .AFTListAdd("deg. K", 50)
            .BindEnd()
            .SelectedIndex = 0

            r = Find_ComboBox_ListIndex(CMB_Temperature, ParameterData.PreferredUnits(7), False, False)
            If r >= 0 Then
                .SelectedIndex = r
            Else
                If IsEnglishDefaultUnits() Then
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Temperature, "deg. F", False, False, False)
                Else
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Temperature, "deg. C", False, False, False)
                End If
            End If

        End With
        With CMB_Viscosity
            .BindStart()
            .AFTListAdd("centipoise", 11)
            .AFTListAdd("centistokes", 12)
            .BindEnd()
            .SelectedIndex = 0

            r = Find_ComboBox_ListIndex(CMB_Viscosity, ParameterData.PreferredUnits(19), False, False)
            If r >= 0 Then
                .SelectedIndex = r
            Else
                If IsEnglishDefaultUnits() Then
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Viscosity, "centipoise", False, False, False)
                Else
                    btnHasChanged = Change_ComboBox_ListIndex(CMB_Viscosity, "centistokes", False, False, False)
                End If
            End If

        End With
    End Sub

    Private Sub LoadFrequency()
        Dim r As Integer

        ' This list is not sorted, so index 0 is "60". WriteLog runs only if "60" cannot be found.
        With CMB_Frequency
            .BindStart()
            .AFTListAdd("60", 60)
            .AFTListAdd("50", 50)
            .BindEnd()
            .SelectedIndex = 0

            r = Find_ComboBox_ListIndex(CMB_Frequency, "60", False, False)
            If r >= 0 Then
                .SelectedIndex = r
            Else
                WriteLog()
            End If

        End With
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when this option is cleared. The handler does not test Checked and
    ''' applies website mode either way.
    ''' </summary>
    Private Sub OPT_IQDataSource_IntelliquipWebsite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IQDataSource_IntelliquipWebsite.CheckedChanged
        Call EnableControlsInContainer(Me, FRM_PreferredUnits, True, True, True)
        btn_FileOpen.Enabled = False
        BTN_Search.Enabled = True
        Label1.Enabled = True
    End Sub

    ''' <summary>
    ''' This runs on both check and uncheck of this option and applies file mode either way,
    ''' disabling the unit lists and the search button.
    ''' </summary>
    Private Sub OPT_IQDataSource_PreviouslyDownloaded_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IQDataSource_PreviouslyDownloaded.CheckedChanged
        Call EnableControlsInContainer(Me, FRM_PreferredUnits, False, False, True)
        btn_FileOpen.Enabled = True
        BTN_Search.Enabled = False
        Label1.Enabled = False
    End Sub

    Private Sub btn_FileOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FileOpen.Click
        Dim f As Integer
        Dim dlg As New System.Windows.Forms.OpenFileDialog()
        dlg.ShowReadOnly = False
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.Title = "Import Intelliquip Data Files"
        dlg.Filter = "Intelliquip Transfer (*.iqx)|*.iqx|XML (*.xml)|*.xml|All (*.*)|*.*"

        dlg.FilterIndex = 0
        dlg.FileName = "*.iqx"
        dlg.Multiselect = True
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Replaces any earlier array with one entry per selected file, in the order the dialog
            ' returns them.
            ReDim FileInfos(dlg.FileNames.Length - 1)
            For f = 0 To dlg.FileNames.Length - 1
                FileInfos(f) = New System.IO.FileInfo(dlg.FileNames(f))
            Next f


            ' OK tells the caller that FileInfos holds the chosen files. If the file dialog is
            ' cancelled, this form stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
