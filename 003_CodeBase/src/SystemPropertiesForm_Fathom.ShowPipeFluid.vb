Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes


Imports RENVEVIA.ARRAYMODULE
Imports RENVEVIA.COMPDATA
Imports RENVEVIA.DBMODULE
Imports RENVEVIA.FLUID

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    Friend Sub ShowPipeFluid(ByRef FormPipeObj As CPipe)

        mvarFormUsageType = formusageEnum.formusagePipeProperties

        'Make a copy of the current data so any changes may be canceled
        SaveSystemData.CopyMeFrom(SystemData)

        CurrentFluidObj = Nothing
        ' This fresh object is filled only on the fallback path below.
        CurrentFluidObj = New CFluid

        LocalPipeObj = FormPipeObj

        'Set up the form controls
        Call InitializeSysPropsForm()

        If IsSettlingSlurryMode() = True Then
            PipeFluidObjectIndex = LocalPipeObj.FluidIndex

            ' A stored index of 0 means none is set yet, so it is looked up and written back to
            ' the pipe.
            If (PipeFluidObjectIndex = 0) Then
                ' SaveSystemData was copied from SystemData just above, so searching it gives the
                ' same indices as SystemData.
                PipeFluidObjectIndex = FindProjectFluidIndex(SaveSystemData, LocalPipeObj.FluidName, LocalPipeObj.FluidType, 0)
                LocalPipeObj.FluidIndex = PipeFluidObjectIndex
            End If
        Else

            If LocalPipeObj.ViscosityData.ViscosityModel = VISCOSITYMODEL.Slurry_Baroczy_Constant_User Then
                PipeFluidObjectIndex = LocalPipeObj.FluidIndex
                If PipeFluidObjectIndex = 0 Then
                    PipeFluidObjectIndex = FindProjectFluidIndex(SaveSystemData, LocalPipeObj.FluidName, LocalPipeObj.FluidType, 0)
                    LocalPipeObj.FluidIndex = PipeFluidObjectIndex
                End If

            Else
                ' Outside those two modes the stored index is never trusted and is always looked
                ' up again by name and type.
                PipeFluidObjectIndex = FindProjectFluidIndex(SaveSystemData, LocalPipeObj.FluidName, LocalPipeObj.FluidType, 0)
                LocalPipeObj.FluidIndex = PipeFluidObjectIndex
            End If
        End If

        If PipeFluidObjectIndex > 1 Then
            CurrentFluidObj = SystemData.ProjectFluid(PipeFluidObjectIndex)
        Else
            PipeFluidObjectIndex = 1
            CurrentFluidObj.CopyMeFromFluidData(SystemData.ProjectFluid(PipeFluidObjectIndex), False, False)
        End If

        ' This overwrites the project values with the pipe's own. It must come after the copy at
        ' the top, which keeps the project values for cancelling.
        SystemData.Temperature = LocalPipeObj.FluidTemperature
        SystemData.TemperatureUnits = LocalPipeObj.FluidTemperatureUnits

        SystemData.Pressure = LocalPipeObj.FluidPressure
        SystemData.PressureUnits = LocalPipeObj.FluidPressureUnits

        SystemData.Density = LocalPipeObj.FluidDensity
        SystemData.DensityUnits = LocalPipeObj.FluidDensityUnits

        SystemData.Viscosity = LocalPipeObj.FluidViscosity
        SystemData.ViscosityUnits = LocalPipeObj.FluidViscosityUnits

        SystemData.BulkModulus = LocalPipeObj.FluidBulkModulus
        SystemData.BulkModulusUnits = LocalPipeObj.FluidBulkModulusUnits

        SystemData.VaporPressure = LocalPipeObj.FluidVaporPressure
        SystemData.VaporPressureUnits = LocalPipeObj.FluidVaporPressureUnits

        SystemData.ViscosityData.CopyMeFrom(LocalPipeObj.ViscosityData)

        'hide the extra buttons
        BTN_SameAsParent.Visible = False

        'Don't want a call to the editing solids database available when user editing pipe form
        BTN_EditSolidDB.Visible = False

        'Do not want to see the solid and custom pipe fluids in the fluid form grid
        SSTab_SystemData.TabVisible = False

        'Change the text on the form and label
        Text = "Pipe Fluid Properties"
        LBL_ProjectFluids.Text = "Fluid in &Current Pipe"

        'Shorten the small font constant text box
        FRM_Constant.Height = 210

        If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
            OPT_SlurryType_Basic.Enabled = False
            OPT_SlurryType_Advanced.Enabled = False
        End If

        'Load the system data into the displayed data forms
        Call Load_SystemData()

        ' This is modal, so the sub returns only after the dialog closes.
        Me.ShowDialog()

    End Sub

End Class
