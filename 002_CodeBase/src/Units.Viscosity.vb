Partial Module Units

    ''' <summary>Kinematic viscosity in centistokes of a fluid of viscosity mu (lbm/ft-sec) and density rho (lbm/ft3).</summary>
    Function Convert_to_CStoke(ByVal mu As Double, ByVal rho As Double) As Double
        If rho = 0 Then Return 0
        Return mu / rho * 92903.04
    End Function

    ''' <summary>The same viscosity in Saybolt Universal Seconds (ASTM D2161 at 100 deg. F).</summary>
    Function Convert_to_SSU(ByVal mu As Double, ByVal rho As Double) As Double
        Dim cSt As Double = Convert_to_CStoke(mu, rho)
        Return 4.6324 * cSt + (1.0 + 0.03264 * cSt) / ((3930.2 + 262.7 * cSt + 23.97 * cSt ^ 2 + 1.646 * cSt ^ 3) * 0.00001)
    End Function

End Module

Partial Module Units

    ''' <summary>Enables unit Index of the family (see the two-argument form); Selected is not used.</summary>
    Friend Sub EnableUnits(ByVal FamilyType As Integer, ByVal Index As Integer, ByVal Selected As Boolean)
        EnableUnits(FamilyType, Index)
    End Sub

End Module
