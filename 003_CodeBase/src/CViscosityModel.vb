''' <summary>The viscosity model of the system or of one pipe's fluid.</summary>
Friend Class CViscosityModel

    Public ViscosityModel As Integer

    Public Sub CopyMeFrom(ByVal OtherModel As CViscosityModel)
        If OtherModel IsNot Nothing Then ViscosityModel = OtherModel.ViscosityModel
    End Sub

End Class
