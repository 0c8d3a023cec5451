''' <summary>
''' Edits the solids the slurry options pick from (SolidsObj): add and delete solids and change a
''' solid's name, density (a constant, the first constant of its polynomial), particle sizes d50
''' and d85 and settling ratio Vo/Vs. Each change goes into the selected solid at once.
''' </summary>
Friend Class SolidsEditForm

    Private Loading As Boolean

    Private Sub SolidsEditForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FillList(1)
    End Sub

    Private Sub FillList(ByVal SelectIndex As Integer)
        LST_Solids.Items.Clear()
        For i As Integer = 1 To NumSolidsObjs
            LST_Solids.Items.Add(SolidsObj(i).SolidName)
        Next
        If SelectIndex > NumSolidsObjs Then SelectIndex = NumSolidsObjs
        LST_Solids.SelectedIndex = SelectIndex - 1
        FRM_Solid.Enabled = NumSolidsObjs > 0
        BTN_Delete.Enabled = NumSolidsObjs > 0
    End Sub

    Private ReadOnly Property CurrentSolid() As CSolids
        Get
            If LST_Solids.SelectedIndex < 0 Then Return Nothing
            Return SolidsObj(LST_Solids.SelectedIndex + 1)
        End Get
    End Property

    Private Sub LST_Solids_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LST_Solids.SelectedIndexChanged
        If CurrentSolid Is Nothing Then Exit Sub
        Loading = True
        With CurrentSolid
            TXT_Name.Text = .SolidName
            TXT_Density.Text = ToSTR(.GetDensityValue(0))
            LBL_DensityUnits.Text = .DensityUnits
            TXT_d50.Text = ToSTR(.d50)
            TXT_d85.Text = ToSTR(.d85)
            LBL_d50Units.Text = .d50d85Units
            LBL_d85Units.Text = .d50d85Units
            TXT_VoVs.Text = ToSTR(.VoVs)
        End With
        Loading = False
    End Sub

    ''' <summary>A field that holds a number (or, for the name, any text) is taken into the solid.</summary>
    Private Sub Field_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TXT_Name.TextChanged, TXT_Density.TextChanged, TXT_d50.TextChanged, TXT_d85.TextChanged, TXT_VoVs.TextChanged
        If Loading OrElse CurrentSolid Is Nothing Then Exit Sub
        Dim Value As Single
        Dim IsNumber As Boolean = Single.TryParse(CType(sender, TextBox).Text, Value)
        With CurrentSolid
            If sender Is TXT_Name Then
                .SolidName = TXT_Name.Text.Trim
                Loading = True
                LST_Solids.Items(LST_Solids.SelectedIndex) = .SolidName
                Loading = False
            ElseIf Not IsNumber Then
                Exit Sub
            ElseIf sender Is TXT_Density Then
                .DensityCurveFitType = -3
                .NumDensityCurveFitConstants = 1
                .DensityConstant(0) = Value
            ElseIf sender Is TXT_d50 Then
                .d50 = Value
            ElseIf sender Is TXT_d85 Then
                .d85 = Value
            ElseIf sender Is TXT_VoVs Then
                .VoVs = Value
            End If
        End With
    End Sub

    Private Sub BTN_Add_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Add.Click
        Dim Name As String = "Solid " & (NumSolidsObjs + 1)
        SolidsObj.Add(New CSolids With {.SolidName = Name, .NumDensityCurveFitConstants = 1})
        FillList(NumSolidsObjs)
        TXT_Name.Focus()
    End Sub

    Private Sub BTN_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Delete.Click
        Dim Index As Integer = LST_Solids.SelectedIndex + 1
        If Index < 1 Then Exit Sub
        SolidsObj.RemoveAt(Index)
        FillList(Index)
    End Sub

End Class
