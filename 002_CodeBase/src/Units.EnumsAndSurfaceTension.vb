Option Compare Text
Option Strict On
Option Explicit On

Partial Module Units

#Region "Private Declarations"

    ' ReSharper disable InconsistentNaming
    ' ReSharper disable MemberCanBeMadeStatic.Global
    ' ReSharper disable UnusedMember.Global
    ' ReSharper disable ClassNeverInstantiated.Global
    ' ReSharper disable EnumUnderlyingTypeIsInt
    ' ReSharper disable EventNeverSubscribedTo.Global

    Friend Enum unitsourceEnum
        unitsourceApplication = 0
        unitsourceUser = 1
    End Enum

    Friend Enum unitstatusEnum
        unitstatusUnavailable = 0
        unitstatusActive = 1
        unitstatusInactive = 2
    End Enum

    Friend Enum unitsystemEnum
        unitsystemBoth = 0
        unitsystemEnglish = 1
        unitsystemMetric = 2
    End Enum

    Friend Enum unitcommonlevelEnum
        unitcommonlevelComplete = 0
        unitcommonlevelCommon = 1
    End Enum

#End Region

#Region "Surface Tension Conversions"

    '===============================================================
    '  Name:	      Convert_From_Dynes_p_cm
    '  Purpose:    This function converts surface tension in dyn/cm to another
    '                set of units which can pass as input
    '  INPUT:	    Units:      String that defines the desired output units.  For
    '                example, to calculate lbf/ft from a set of surface
    '                tension data is dynes/cm where each value has been stored
    '                in Variable, the function would be called like:
    '                Variable = Convert_From_Dynes_p_cm("lbf/ft") * Variable
    '  OUTPUT:	    Sigma_c:     scalar Conversion factor to be used in your calcs
    '                      which is a single precision number used to convert from
    '                      the units stored in the argument of this function to the
    '                      units specified in the argument.

    Public Function Convert_From_Dynes_p_cm(ByVal Units As String) _
        As Single

        ' Multiply a dyn/cm value by the returned factor. For example, 72 dyn/cm times 0.001 gives
        ' 0.072 N/m.
        Dim Sigma_c As Single
        Dim MSG As String

        ' Only leading and trailing spaces are removed before matching. Spaces inside the string,
        ' such as "lbf / ft", still fail to match.
        Units = Trim(Units)

        ' Option Compare Text makes these matches case-insensitive, so "N/M" or "LBF/FT" select
        ' the same factor as the listed spelling.
        Select Case Units
            Case "dyn/cm"
                Sigma_c = 1
            Case "N/m"
                Sigma_c = 0.001!
            Case "N/cm"
                Sigma_c = 0.00001!
            Case "lbf/ft"
                ' This is 1/14593.903, the reciprocal of the lbf/ft factor in
                ' Convert_To_Dynes_p_cm. For example, 72 dyn/cm gives about 0.00493 lbf/ft.
                Sigma_c = 6.852177E-05!     ' (conv. factor 0.001 N_m/lbf_ft)/
            '                                 (14593.903 g cm/sec2)_lbf
            Case "lbf/in"
                ' This is the reciprocal of 175126.84, which is 12 times 14593.903 because an inch
                ' is a twelfth of a foot.
                Sigma_c = 5.710147E-06!     ' conv. factor 0.001 N_m/lbf_in)
            '                                 /(175126.84 g cm/sec2)_lbf
            Case Else
                ' A blank or whitespace-only unit string also lands here and gets the warning.
                MSG = "An incorrect set of units was passed to the surface tension" _
                            & " conversion routine. Subsequent processing may be in error." _
                            & " Unknown units are:" _
                            & vbNewLine & vbNewLine & Space(6) & Units
                Beep()
                MsgBox(MSG, MsgBoxStyle.Exclamation, AFTAppName)
                ' Always use a good conversion factor for dynes/cm so that subsequent
                ' results can be read and checked
                Sigma_c = 1 ' Assume dyn_cm

        End Select

        Return Sigma_c
    End Function

    '===============================================================
    '  Name:	      Convert_To_Dynes_p_cm
    '  Purpose:    This function converts surface tension from another set of
    '                units to units of dyn/cm
    '  INPUT:	    Units:      String that defines the units to be converted.  For
    '                example, to convert the surface tension in lbf/ft to dyn/cm,
    '                you would call the function like this:
    '                Variable = Convert_To_Dynes_p_cm("lbf/ft")
    '  OUTPUT:	    Sigma_c:     scalar Conversion factor to be used in your calcs
    '                      which is a single precision number used to convert from
    '                      the units stored in the argument of this function to the
    '                      units specified in the argument.

    Public Function Convert_To_Dynes_p_cm(ByVal Units As String) _
        As Single

        ' Each factor here is the reciprocal of its counterpart in Convert_From_Dynes_p_cm, so
        ' paired factors multiply to about 1 within Single precision. For example, 0.072 N/m times
        ' 1000 gives 72 dyn/cm.
        Dim Sigma_c As Single
        Dim MSG As String

        Units = Trim(Units)

        Select Case Units
            Case "dyn/cm"
                Sigma_c = 1
            Case "N/m"
                Sigma_c = 1000
            Case "N/cm"
                Sigma_c = 100000
            Case "lbf/ft"
                Sigma_c = 14593.903!
            Case "lbf/in"
                Sigma_c = 175126.84!
            Case Else
                ' A blank or whitespace-only unit string also lands here, and the value is treated
                ' as already in dyn/cm.
                MSG = "An incorrect set of units was passed to the surface tension" _
                            & " conversion routine. Subsequent processing may be in error." _
                            & " Unknown units are:" _
                            & vbNewLine & vbNewLine & Space(6) & Units
                Beep()
                ' Always use a good conversion factor for dyn/cm so that subsequent
                ' results can be read and checked either in the viewer or any other program
                MsgBox(MSG, MsgBoxStyle.Exclamation, AFTAppName)
                Sigma_c = 1 ' Assume dyn_cm
        End Select

        Return Sigma_c

    End Function

#End Region


End Module
