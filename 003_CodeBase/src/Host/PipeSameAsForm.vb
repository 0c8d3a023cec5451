''' <summary>
''' Stand-in for the pipe-network program's same-as dialog (host program), where the user picks
''' which data of another junction (or of the parent scenario's junction) to take over. This one
''' takes over all the other junction's type data into the scratch junction JctObj(0), which the
''' editor then loads.
''' </summary>
Friend Class PipeSameAsForm
    Public OtherObjTag As Integer
    Public OtherObjIndex As Integer
    Public OtherJctType As Integer
    Public Cancelled As Boolean

    Public Sub ShowJctSameAs(ByVal Owner As Form)
        TakeOver(JctObj(OtherObjIndex))
    End Sub

    Public Sub ShowJctSameAsParent(ByVal Owner As Form)
        TakeOver(JctObj(OtherObjIndex))
    End Sub

    ' Refused when there is no such junction or its type differs from the edited one.
    Private Sub TakeOver(ByVal OtherJct As CJctCommon)
        Cancelled = OtherJct Is Nothing OrElse OtherJct.JctType <> JctObj(0).JctType
        If Not Cancelled Then JctObj(0).CopyMeFrom(OtherJct, 5)
    End Sub
End Class
