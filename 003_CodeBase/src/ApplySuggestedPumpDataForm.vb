' Lets the user take pumps suggested on a PumpSuggestForm and add them to a user engineering
' database, apply one of them to chosen pump junctions in the model, or both. ShowApplyForm must
' be called first: it stores the suggest form, fills the lists from its grid, and leaves both
' option groups disabled until their check boxes enable them. ApplyChanges runs from Apply, or
' from OK while Apply is still enabled; it validates the selections, then does the database step
' before the model step. Suggested pumps are carried as grid row numbers, which the suggest form
' maps to its temporary pump objects. Shared state such as JctObj, CustomJctObj and NumCustomJcts
' is changed directly.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Friend Class ApplySuggestedPumpDataForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Replaced by the caller's form in ShowApplyForm, before any list is loaded from it.
    ''' </summary>
    Dim LocalParentFormPumpSuggest As New PumpSuggestForm

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Model-mode checks come first and can exit before anything changes: a Yes confirmation, at
    ''' least one checked model pump and one selected suggestion. When both check boxes are set,
    ''' database additions happen before the model is touched.
    ''' </summary>
    Private Sub ApplyChanges()

        ' In EXE_Mode a failing statement is skipped and execution carries on with the next line
        ' instead of leaving the routine.
        If EXE_Mode = True Then On Error Resume Next

        Dim PumpName As String
        Dim NewPumpNum As Integer

        Dim AddedToDBCount As Integer

        Dim SourceDataSheetIndex As Integer
        Dim NewDBPumpNum As Integer
        Dim i As Integer
        ' PumpJctNums is used 1-based: slot 0 stays unused and entries 1 to JctCount hold the
        ' chosen junction numbers.
        Dim JctCount, PumpJctNums() As Integer
        Dim JLUnused As Integer
        Dim NewJctChosen As Boolean
        Dim ButtonClicked As System.Windows.Forms.DialogResult
        Dim MsgString As String

        'Change model to use suggested pump
        If CHK_Model.Checked Then

            MsgString = "The selected junction(s) on the Workspace will be changed to the suggested pump. Do you want to continue?"
            ButtonClicked = ShowMessage(MsgString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

            If ButtonClicked <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            'Make sure pump junctions are chosen
            JctCount = 0
            With LST_PumpsInModel
                ' One slot larger than the list so that with every item checked the last index
                ' still fits; for example, 3 pumps all checked fill indices 1 to 3 of an array
                ' sized 0 to 3.
                ReDim PumpJctNums(0 To .RENVEVIAList.Count)
                For i = 0 To .RENVEVIAList.Count - 1
                    If .GetItemChecked(i) Then
                        JctCount = JctCount + 1
                        ' The item's Value is later used as the index into JctObj.
                        PumpJctNums(JctCount) = LST_PumpsInModel.RENVEVIAList.Item(i).Value
                    End If
                Next
            End With 'LST_PumpsInModel
            If JctCount = 0 Then
                MsgString = "No pump in the model was selected. Please select at least one pump junction."
                Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            'Make sure suggested pumps are chosen
            JLUnused = 0
            NewJctChosen = False

            With LST_SuggestedPumps
                For i = 0 To .AFTList.Count - 1
                    If .GetSelected(i) Then
                        JLUnused = -1 'found one
                        Exit For
                    End If
                Next i
            End With 'LST_SuggestedPumps
            If JLUnused = 0 Then
                MsgString = "No pumps were selected. Please select at least one pump to add."
                Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If
        End If


        'Turn on hour glass
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If CHK_Database.Checked Then

            'Add new pumps to database
            AddedToDBCount = 0

            'Get user engg database index
            With CMB_Database
                ' The selected combo item's value becomes the data sheet index passed to
                ' AddCustomCompData.
                SourceDataSheetIndex = CInt(CMB_Database.SelectedItem.value)
            End With

            With LST_SuggestedPumpsForDatabase
                For i = 0 To .RENVEVIAList.Count - 1
                    If .GetItemChecked(i) = True Then
                        ' A positive index means a custom component with this name already exists;
                        ' it is reported, skipped and not counted as added.
                        JLUnused = GetCustomCompIndex(LST_SuggestedPumpsForDatabase.RENVEVIAList.Item(i).Name)
                        If JLUnused > 0 Then
                            MsgString = "The pump (" & LST_SuggestedPumpsForDatabase.RENVEVIAList.Item(i).Name & ") is already in the database."
                            Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                        Else
                            'Add to the database
                            PumpName = LST_SuggestedPumpsForDatabase.RENVEVIAList.Item(i).Name
                            'Xfer pump data from suggest form to pump object
                            XferCustomFromSuggestForm(LST_SuggestedPumpsForDatabase.RENVEVIAList.Item(i).Value) 'should add specific jct object

                            CUSTOM.AddCustomCompData(SourceDataSheetIndex, 0, PumpName, 0, NewDBPumpNum)

                            AddedToDBCount = AddedToDBCount + 1
                        End If
                    End If
                Next i
            End With 'LST_SuggestedPumpsForDatabase



        End If

        'Change model to use suggested pump
        If CHK_Model.Checked Then
            JLUnused = 0
            NewJctChosen = False

            'Identify suggested pump
            With LST_SuggestedPumps
                ' Only the first selected suggestion is used; Exit For stops the search once it is
                ' handled.
                For i = 0 To .AFTList.Count - 1
                    If .GetSelected(i) Then
                        PumpName = LST_SuggestedPumps.AFTList.Item(i).Name

                        JLUnused = GetCustomCompIndex(PumpName)
                        ' If the name already exists as a custom component, JLUnused keeps that
                        ' index and no temporary entry is created.
                        If JLUnused = 0 Then ' actually creating custom pump Jct component
                            'need to add custom separately
                            NumCustomJcts = NumCustomJcts + 1
                            ' ReDim Preserve grows the shared array by one while keeping the
                            ' existing entries.
                            ReDim Preserve CustomJctObj(0 To NumCustomJcts)
                            CustomJctObj(NumCustomJcts) = New CCustomJct
                            With CustomJctObj(NumCustomJcts)
                                .JctType = CInt(eJctTypes.PumpJct)
                                .CustomName = PumpName
                                .DBSourceNum = 0
                                NewPumpNum = LocalParentFormPumpSuggest.GetTempIndexFromValidRow(LST_SuggestedPumps.AFTList.Item(i).Value)
                            End With
                            ' The new slot ends up referring to the suggest form's own pump object
                            ' for that row, replacing the CCustomJct made just above.
                            CustomJctObj(NumCustomJcts) = LocalParentFormPumpSuggest.Item(NewPumpNum)
                            JLUnused = NumCustomJcts
                            NewJctChosen = True
                        End If

                        Exit For
                    End If
                Next i
            End With 'LST_SuggestedPumps


            ' Every chosen junction is given the pump name before UpdateCustomJcts runs.
            For i = 1 To JctCount
                JctObj(PumpJctNums(i)).CustomName = PumpName
            Next i
            ' Receives the component index, the junction count, the 1-based junction list and
            ' whether the component is the temporary one just added.
            Call CUSTOM.UpdateCustomJcts(JLUnused, JctCount, PumpJctNums, NewJctChosen, True)

            ' A temporary entry is removed again and NumCustomJcts returns to its earlier value,
            ' so the suggested pump is a custom component only for the update call; the junction
            ' names are then reset to "None".
            If NewJctChosen = True Then
                CustomJctObj(NumCustomJcts) = Nothing
                NumCustomJcts = NumCustomJcts - 1
                ReDim Preserve CustomJctObj(0 To NumCustomJcts)
                For i = 1 To JctCount
                    JctObj(PumpJctNums(i)).CustomName = "None"
                Next i
            End If

            MsgString = "Workspace pump changes complete."
            Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

            Call GRAPHICS.ClearOutputWindows(False, True, False, False, False)

        End If

        ' When both steps ran, this database count message follows the model message.
        If AddedToDBCount > 0 Then
            MsgString = AddedToDBCount.ToString & " pump(s) were added to the database."
            Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
        End If

        'Turn off hour glass
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Maps the grid row to the suggest form's temporary index, then rebuilds junction 0 as a pump
    ''' and copies that pump's internal data and name into it. Each raw data set the pump has is
    ''' passed to SetRawData, and its RefKey is stored as that pump configuration's raw data file
    ''' name.
    ''' </summary>
    Private Sub XferCustomFromSuggestForm(ByRef ListRowNum As Integer)

        If EXE_Mode = True Then On Error Resume Next

        Dim TempIndex As Integer
        Dim i, Temp As Integer
        Dim LocalCustomJctObj As CCustomJct

        TempIndex = LocalParentFormPumpSuggest.GetTempIndexFromValidRow(ListRowNum)

        'Create pump object for number zero
        Call DestroyJctObject(0, False, Temp, True)
        ' Junction 0 serves as a scratch pump junction; it is destroyed first so it starts empty
        ' each time.
        Call CreateJctObject("", 0, eJctTypes.PumpJct, False, Temp) ' create in number zero then move to new jct

        LocalCustomJctObj = LocalParentFormPumpSuggest.Item(TempIndex)
        JctObj(0).SetInternalToCustomJct(LocalCustomJctObj)
        JctObj(0).CustomName = LocalCustomJctObj.CustomName

        ' Raw data sets are numbered from 1 to NumRawDataSets; sets with no data are skipped.
        For i = 1 To LocalCustomJctObj.NumRawDataSets
            If LocalCustomJctObj.IsThereRawData(i) Then
                Call SetRawData(LocalCustomJctObj(i), 1)
                JctObj(0).JPump.PumpConfig(i).RawDataFileName = LocalCustomJctObj(i).RefKey
            End If
        Next i

        ' Only the local reference is dropped; the suggest form still holds the pump object.
        LocalCustomJctObj = Nothing

    End Sub

    ''' <summary>
    ''' Apply is disabled after running so OK does not apply the same changes again; any list
    ''' selection change or a check box being set enables it again.
    ''' </summary>
    Private Sub BTN_Apply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Apply.Click
        ApplyChanges()
        BTN_Apply.Enabled = False
    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click


        ' OK applies only when changes are still pending, that is, Apply has not been used since
        ' the last edit.
        If BTN_Apply.Enabled = True Then
            ApplyChanges()
        End If


        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Checking enables the group and Apply; unchecking disables the group but leaves Apply as it
    ''' is.
    ''' </summary>
    Private Sub CHK_Database_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Database.CheckStateChanged
        If CHK_Database.CheckState = CheckState.Checked Then
            Call Common.EnableControlsInContainer(Me, FRM_Database, True, False, True)
            BTN_Apply.Enabled = True
        Else
            Call Common.EnableControlsInContainer(Me, FRM_Database, False, False, True)
        End If
    End Sub

    Private Sub CHK_Model_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Model.CheckStateChanged
        If CHK_Model.CheckState = CheckState.Checked Then
            Call Common.EnableControlsInContainer(Me, FRM_Model, True, False, True)
            BTN_Apply.Enabled = True
            ' Preselects the first suggestion, so the model step can pass its selection check
            ' without the user picking one.
            If LST_SuggestedPumps.AFTList.Count >= 1 Then
                LST_SuggestedPumps.SelectedIndex = 0
            End If
        Else
            Call Common.EnableControlsInContainer(Me, FRM_Model, False, False, True)
        End If
    End Sub

    Private Sub ApplySuggestedPumpDataForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call Common.SetFonts(Me)

    End Sub


    ''' <summary>
    ''' Needs to be called before the form is used, since all list content comes from the suggest
    ''' form passed in.
    ''' </summary>
    Friend Sub ShowApplyForm(ByVal localpumpsuggestform As PumpSuggestForm)

        LocalParentFormPumpSuggest = localpumpsuggestform

        Call LoadSuggestedPumps()
        Call EnableControlsInContainer(Me, FRM_Model, False, False, True)
        Call EnableControlsInContainer(Me, FRM_Database, False, False, True)
        BTN_Apply.Enabled = False

    End Sub

    ''' <summary>
    ''' Fills both suggestion lists with column 1 of grid rows 1 to NumValidDBPumps, storing each
    ''' row number as the item value. With no valid pumps it exits early, leaving the database combo
    ''' and model pump list unloaded as well.
    ''' </summary>
    Private Sub LoadSuggestedPumps()

        Dim i As Integer

        With LocalParentFormPumpSuggest
            'Check for data
            If .NumValidDBPumps = 0 Then
                Exit Sub
            End If

            ' BindStart and BindEnd bracket the additions to each list.
            Call LST_SuggestedPumps.BindStart()
            Call LST_SuggestedPumpsForDatabase.BindStart()
            For i = 1 To .NumValidDBPumps
                Call LST_SuggestedPumps.AFTListAdd(.GRD_Pumps.TextMatrix(i, 1), i)
                Call LST_SuggestedPumpsForDatabase.RENVEVIAListAdd(.GRD_Pumps.TextMatrix(i, 1), i)
            Next i

            Call LST_SuggestedPumps.BindEnd()
            Call LST_SuggestedPumpsForDatabase.BindEnd()

        End With 'LocalParentFormPumpSuggest


        Call LoadUserEngDBCombo(CMB_Database, 2, True)
        ' The first database in the combo is selected by default.
        CMB_Database.SelectedIndex = 0

        Call LoadJctsIntoList(LST_PumpsInModel, eJctTypes.PumpJct, True, 0, False, False, True, False)


        ' Selections are cleared so that nothing counts as chosen until the user acts.
        LST_SuggestedPumps.SelectedIndex = -1
        LST_SuggestedPumpsForDatabase.SelectedIndex = -1
        LST_PumpsInModel.SelectedIndex = -1

    End Sub
    Private Sub LST_PumpsInModel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_PumpsInModel.SelectedIndexChanged
        BTN_Apply.Enabled = True
    End Sub

    Private Sub LST_SuggestedPumps_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_SuggestedPumps.SelectedIndexChanged
        BTN_Apply.Enabled = True
    End Sub


    Private Sub LST_SuggestedPumpsForDatabase_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_SuggestedPumpsForDatabase.SelectedIndexChanged
        BTN_Apply.Enabled = True
    End Sub

    Private Sub BTN_None_PumpsInModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_None_PumpsInModel.Click
        ' ListSelect is passed 0 here for None; the Select All buttons pass -1.
        ListSelect(0, LST_PumpsInModel, True)
    End Sub

    Private Sub BTN_None_PumpsForDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_None_PumpsForDB.Click
        ListSelect(0, LST_SuggestedPumpsForDatabase, True)
    End Sub

    Private Sub BTN_SelectAll_PumpsInModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectAll_PumpsInModel.Click
        ListSelect(-1, LST_PumpsInModel, True)
    End Sub

    Private Sub BTN_SelectAll_PumpsForDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectAll_PumpsForDB.Click
        ListSelect(-1, LST_SuggestedPumpsForDatabase, True)
    End Sub
End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
