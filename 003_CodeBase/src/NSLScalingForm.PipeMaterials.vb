Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class NSLScalingForm
    Inherits System.Windows.Forms.Form
    '==========================================================================================
    '   Unit    : NSLScalingForm
    '   Descrp  : Contains code for the NSL scaling form.
    '==========================================================================================

    ''' <summary>
    ''' For "(User Specified)", this empties and disables the graph size and type pickers and opens
    ''' TXT_GraphID for typing. For a library material it loads the sizes and selects the first one.
    ''' </summary>
    Private Sub CMB_GraphPipeMaterial_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GraphPipeMaterial.SelectedIndexChanged
        ' In EXE_Mode any failing step is skipped silently and the handler carries on to the next
        ' line.
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer
        Dim MaterialID As Integer
        Dim OK_Flag As Boolean
        Const LS0 As String = "(User Specified)"

        '   If no material is selected (suites empty cmd box tho' ???) exit here
        If CMB_GraphPipeMaterial.SelectedItem Is Nothing Then Exit Sub

        '   Clear the Graph and Legend
        GRA_Curve.Series.Clear()

        '   If user - specified pipe selected, blankout the Graph Pipe Type, Graph Pipe Size
        If CMB_GraphPipeMaterial.Text = LS0 Then
            ' BindStart followed by BindEnd with nothing added leaves the list empty.
            CMB_GraphPipeSize.BindStart()
            CMB_GraphPipeSize.BindEnd()
            CMB_GraphPipeSize.Enabled = False
            CMB_GraphPipeType.BindStart()
            CMB_GraphPipeType.BindEnd()
            CMB_GraphPipeType.Enabled = False
            LBL_GraphPipeType.Enabled = False

            EnableTextBox(TXT_GraphID, True, False, False)
            TXT_GraphID.Text = ""
            Dim LastUnits As String
            ' The units the user had are reapplied after the unit list is reloaded.
            LastUnits = CMB_GraphIDUnits.Text
            Call Load_Diameter_Units(CMB_GraphIDUnits)
            OK_Flag = Change_ComboBox_ListIndex(CMB_GraphIDUnits, LastUnits, False, False, False)

            Exit Sub

        End If


        '   Get Currently selected material
        MaterialID = CMB_GraphPipeMaterial.SelectedItem.value

        '   Enable part size dropdown box
        LBL_GraphPipeSize.Enabled = True
        CMB_GraphPipeSize.Enabled = True
        LBL_GraphPipeType.Enabled = False
        CMB_GraphPipeType.Enabled = False

        TXT_GraphID.Text = ""

        ' Verify id units are set (not really necessary, but...)
        CMB_GraphIDUnits.BindStart() : CMB_GraphIDUnits.BindEnd()

        ' Update the part sizes
        Call Load_User_PipeSizes(CMB_GraphPipeMaterial, CMB_GraphPipeSize)

        ' Now setup the part size box
        Index = 0

        ' select the 1st available
        If CMB_GraphPipeSize.AFTList.Count > 0 Then
            CMB_GraphPipeSize.SelectedItem = CMB_GraphPipeSize.AFTList(0)
        Else
            Index = -1
        End If


        '   If at least 1 part size is available for this user-specified type
        '   select the first size, then proceed to setup Graph Part Type.
        If CMB_GraphPipeType.AFTList.Count > 0 Then
            Call CMB_GraphPipeType_SelectedIndexChanged(CMB_GraphPipeType, New System.EventArgs())
        Else
            Index = -1
        End If


        '    if nothing is available to pick (empty Pipe Size suites), drop back to "User Specified"
        If Index = -1 Then
            ' If no size or type was found, the material falls back to "(User Specified)".
            CMB_GraphPipeMaterial.SelectedItem = CMB_GraphPipeMaterial.AFTList(CMB_GraphPipeMaterial.AFTListGetIndex("(User Specified)"))
        End If
    End Sub

    ''' <summary>
    ''' Fills LocalSize with the sizes of the selected material, and each item's value is its
    ''' 1-based size index. A material value of 0 or less gives an empty list. The selection is
    ''' cleared at the end, so callers must pick a size themselves.
    ''' </summary>
    Private Sub Load_User_PipeSizes(ByRef LocalMaterial As AFTComboBox,
                                    ByRef LocalSize As AFTComboBox)
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer
        Dim MaterialIndex As Integer

        '   Get Selected Material
        MaterialIndex = LocalMaterial.SelectedItem.value

        '   Clear and start filling the part size list
        LocalSize.BindStart()

        If MaterialIndex > 0 Then

            With COMPDATA.PipeMaterialList(MaterialIndex)
                For Index = 1 To .NumSizes
                    LocalSize.AFTListAdd(.PipeSize(Index).Name, Index)
                Next Index
            End With
        End If

        LocalSize.BindEnd()

        LocalSize.SelectedIndex = -1
    End Sub

    Private Sub CMB_Size_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Size.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        Dim LS0 As String = "STD"

        Dim LS1 As String = "XS"
        Dim LS2 As String = "XXS"
        Dim Index As Integer
        Dim CurrentText As String
        Dim STD_Found As Boolean
        Dim XS_Found As Boolean
        Dim XXS_Found As Boolean

        '   Enable part type dropdown box
        CMB_Type.Enabled = True
        LBL_Type.Enabled = True


        CurrentText = CMB_Type.Text
        STD_Found = False
        XS_Found = False
        XXS_Found = False

        If CMB_Material.Text = "Steel - ANSI" Then
            ' For "Steel - ANSI", the leading STD, XS or XXS of the current type is noted before
            ' the type list is reloaded, so the same schedule can be picked again for the new
            ' size. "XXS" does not start with "XS", so the three cases never overlap.
            If CurrentText.Length >= LS0.Length AndAlso CurrentText.Substring(0, LS0.Length) = LS0 Then
                STD_Found = True
            ElseIf CurrentText.Length >= LS1.Length AndAlso CurrentText.Substring(0, LS1.Length) = LS1 Then
                XS_Found = True
            ElseIf CurrentText.Length >= LS2.Length AndAlso CurrentText.Substring(0, LS2.Length) = LS2 Then
                XXS_Found = True
            End If
        End If


        ' Reloading replaces the type list, which is why the old type text was read above.
        Call Load_User_PipeTypes(CMB_Material, CMB_Size, CMB_Type)

        With CMB_Type
            If STD_Found = True Then
                Index = Find_ComboBox_ListIndex(CMB_Type, LS0, True, False) '' by using Default String in cmd compare the standard pipe
            ElseIf XS_Found = True Then
                Index = Find_ComboBox_ListIndex(CMB_Type, LS1, True, False) '' by using LS1 in cmd compare the extra strong wall pipe
            ElseIf XXS_Found = True Then
                Index = Find_ComboBox_ListIndex(CMB_Type, LS2, True, False) '' by using LS2 in cmd compare the double extra strong wall pipe
            Else
                Index = Find_ComboBox_ListIndex(CMB_Type, CurrentText, False, False)
            End If

            ' Restore ComboBox selectionand compare the things we choose
            If Index >= 0 Then
                .SelectedItem = .AFTList(Index)
            ElseIf ((Not .SelectedItem Is Nothing) And CMB_Material.Text = "Steel - ANSI") Then
                Index = Find_ComboBox_ListIndex(CMB_Type, "STD", True, False)
                If Index >= 0 Then
                    .SelectedItem = .AFTList(Index)
                End If
            End If

            ' As a last resort, a nonempty list never ends with no selection; it takes the first
            ' type.
            If .SelectedItem Is Nothing And .AFTList.Count > 0 Then
                .SelectedItem = .AFTList(0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' These are the same steps as CMB_Size_SelectedIndexChanged, applied to the graph pickers. The
    ''' graph is cleared first because the old curve no longer matches the pipe.
    ''' </summary>
    Private Sub CMB_GraphPipeSize_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GraphPipeSize.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        Dim LS0 As String = "STD"

        Dim LS1 As String = "XS"
        Dim LS2 As String = "XXS"


        Dim Index As Integer


        '   Clear the Graph and Legend
        GRA_Curve.Series.Clear()

        Dim CurrentText As String
        Dim STD_Found As Boolean
        Dim XS_Found As Boolean
        Dim XXS_Found As Boolean

        '   Enable part type dropdown box
        CMB_GraphPipeType.Enabled = True
        LBL_GraphPipeType.Enabled = True


        CurrentText = CMB_GraphPipeType.Text
        STD_Found = False
        XS_Found = False
        XXS_Found = False
        If CMB_GraphPipeMaterial.Text = "Steel - ANSI" Then
            If CurrentText.Length >= LS0.Length AndAlso CurrentText.Substring(0, LS0.Length) = LS0 Then
                STD_Found = True
            ElseIf CurrentText.Length >= LS1.Length AndAlso CurrentText.Substring(0, LS1.Length) = LS1 Then
                XS_Found = True
            ElseIf CurrentText.Length >= LS2.Length AndAlso CurrentText.Substring(0, LS2.Length) = LS2 Then
                XXS_Found = True
            End If
        End If


        Call Load_User_PipeTypes(CMB_GraphPipeMaterial, CMB_GraphPipeSize, CMB_GraphPipeType)

        With CMB_GraphPipeType
            If STD_Found = True Then
                Index = Find_ComboBox_ListIndex(CMB_GraphPipeType, LS0, True, False) '' by using Default String in cmd compare the standard pipe
            ElseIf XS_Found = True Then
                Index = Find_ComboBox_ListIndex(CMB_GraphPipeType, LS1, True, False) '' by using LS1 in cmd compare the extra strong wall pipe
            ElseIf XXS_Found = True Then
                Index = Find_ComboBox_ListIndex(CMB_GraphPipeType, LS2, True, False) '' by using LS2 in cmd compare the double extra strong wall pipe
            Else
                Index = Find_ComboBox_ListIndex(CMB_GraphPipeType, CurrentText, False, False)
            End If


            '''' Restore ComboBox selection

            If Index >= 0 Then
                .SelectedItem = .AFTList(Index)
            ElseIf ((Not .SelectedItem Is Nothing) And CMB_GraphPipeMaterial.Text = "Steel - ANSI") Then
                Index = Find_ComboBox_ListIndex(CMB_GraphPipeType, "STD", True, False)
                If Index >= 0 Then
                    .SelectedItem = .AFTList(Index)
                End If
            End If

            If .SelectedItem Is Nothing And .AFTList.Count > 0 Then
                .SelectedItem = .AFTList(0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills LocalType with the types for the selected material and size, and each item's value is
    ''' its 1-based type index.
    ''' </summary>
    Private Sub Load_User_PipeTypes(ByRef LocalMaterial As AFTComboBox,
                                    ByRef LocalSize As AFTComboBox,
                                    ByRef LocalType As AFTComboBox)
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer
        Dim MaterialIndex As Integer
        Dim SizeIndex As Integer

        '   Get Selected Material and part size
        MaterialIndex = LocalMaterial.SelectedItem.value
        ' With no size selected, this returns before BindStart, so the existing type list is kept
        ' unchanged and no warning is shown.
        If LocalSize.SelectedItem Is Nothing Then
            SizeIndex = -1
            Exit Sub
        End If

        SizeIndex = LocalSize.SelectedItem.value

        '   Clear and start filling the part type list
        LocalType.BindStart()

        '   Find number of pipe types that fits the various pipe material and size
        If MaterialIndex > 0 And SizeIndex > 0 Then
            With COMPDATA.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
                For Index = 1 To .NumTypes
                    LocalType.AFTListAdd(.PipeType(Index).Name, Index)
                Next Index
            End With
        End If

        LocalType.BindEnd()


        '   If no pipe types for this size meet the user criteria, abort
        If LocalType.AFTList.Count = 0 Then
            Dim S0 As String

            S0 = "Could not find specified custom pipe material size and type in user data file."

            ShowMessage(S0, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
        End If
    End Sub

    Private Sub CMB_Type_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Type.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        Dim MaterialIndex As Integer
        Dim SizeIndex As Integer
        Dim TypeIndex As Integer
        Dim Size As Single
        Dim OK_Flag As Boolean

        MaterialIndex = CMB_Material.SelectedItem.value

        If CMB_Size.SelectedItem Is Nothing Then
            SizeIndex = -1
        Else
            SizeIndex = CMB_Size.SelectedItem.value
        End If

        If CMB_Type.SelectedItem Is Nothing Then
            TypeIndex = -1
        Else
            TypeIndex = CMB_Type.SelectedItem.value
        End If

        ' List values are 1-based library indices, and -1 means nothing is selected. If any of the
        ' three is not above 0, the diameter box is left as it is.
        If MaterialIndex > 0 And SizeIndex > 0 And TypeIndex > 0 Then
            With COMPDATA.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
                TXT_InnerDiameter.Text = ""
                Call Load_Diameter_Units(CMB_InnerDiameterUnits)
                ' The unit list is reloaded and set to the preferred diameter units before the
                ' value is written, so the number shown matches the units selected.
                OK_Flag = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_DIAMETER), False, False, False)
                ' The stored ID is first converted to feet using its own units, then from feet
                ' into the preferred diameter units, PreferredUnits(UNIT_TYPE_DIAMETER). For example, 6 inches
                ' becomes 0.5 ft, which becomes 152.4 mm.
                Size = .ID * Convert_To_Feet(.IDUnits) * Convert_From_Feet(COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_DIAMETER))
                TXT_InnerDiameter.Text = CStr(Size)
            End With
            ' A library diameter is not typed by the user, so the box is disabled here. "(User
            ' Specified)" enables it instead.
            EnableTextBox(TXT_InnerDiameter, False, False, False)
        End If
    End Sub

    Private Sub CMB_GraphPipeType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GraphPipeType.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        Dim MaterialIndex As Integer
        Dim SizeIndex As Integer
        Dim TypeIndex As Integer
        Dim Diameter As Single
        Dim OK_Flag As Boolean

        '   Clear the Graph and Legend
        GRA_Curve.Series.Clear()

        MaterialIndex = CMB_GraphPipeMaterial.SelectedItem.value

        If CMB_GraphPipeSize.SelectedItem Is Nothing Then
            SizeIndex = -1
        Else
            SizeIndex = CMB_GraphPipeSize.SelectedItem.value
        End If

        If CMB_GraphPipeType.SelectedItem Is Nothing Then
            TypeIndex = -1
        Else
            TypeIndex = CMB_GraphPipeType.SelectedItem.value
        End If

        If MaterialIndex > 0 And SizeIndex > 0 And TypeIndex > 0 Then
            With COMPDATA.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
                TXT_GraphID.Text = ""
                Call Load_Diameter_Units(CMB_GraphIDUnits)
                OK_Flag = Change_ComboBox_ListIndex(CMB_GraphIDUnits, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_DIAMETER), False, False, False)
                ' This uses the same two-step conversion as the main picker: the stored units go
                ' to feet, and feet go to the preferred diameter units.
                Diameter = .ID * Convert_To_Feet(.IDUnits) * Convert_From_Feet(COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_DIAMETER))
                TXT_GraphID.Text = CStr(Diameter)
            End With
            EnableTextBox(TXT_GraphID, False, False, False)
        End If
    End Sub

    Private Sub NSLScalingForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 runs the same code as clicking Help.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If
    End Sub

    Private Sub AllTurbulentAfterFirstTurbulent()
        Dim Row As Long
        Dim FoundTurbulent As Boolean

        FoundTurbulent = False

        ' The grid is left alone unless CHK_Turbulent is checked.
        If CHK_Turbulent.Checked = True Then
            With GRD_Data
                ' Scanning starts at row 3, so rows 0 to 2 are never read or changed. Column 3
                ' holds the regime text. Once a row reads "Turbulent", every later row is
                ' overwritten with "Turbulent", while rows before the first match keep their text.
                ' If no row matches, nothing changes.
                For Row = 3 To .Rows - 1
                    If FoundTurbulent Then
                        .TextMatrix(Row, DataColumns.colFlowRegime) = "Turbulent"
                    ElseIf .TextMatrix(Row, DataColumns.colFlowRegime) = "Turbulent" Then
                        FoundTurbulent = True
                    End If
                Next Row
            End With
        End If
    End Sub

End Class
