''' <summary>
''' Stand-in for the pipe-network program's pump suggestion window (host program): the operating
''' point it suggests pumps for (flow, head, NPSHA in cfs and feet, density in lbm/ft3), the basis
''' pump chosen from the model's pumps, and the suggested pumps, one grid row each (name in column
''' 1), with the custom pump object each row stands for. The host's database search is absent; its
''' caller fills the suggestions.
''' </summary>
Friend Class PumpSuggestForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CMB_BasisPump As New AFTComboBox
    Friend WithEvents GRD_Pumps As New AFTGrid

    Friend OperatingFlowCFS As Single
    Friend OperatingHeadFeet As Single
    Friend OperatingNPSHAFeet As Single
    Friend OperatingDensity As Single

    ''' <summary>The suggested pumps, by temporary index (from 1); Suggestions(0) is unused.</summary>
    Friend ReadOnly Suggestions As New List(Of CCustomJct) From {Nothing}
    ''' <summary>The temporary index that each valid grid row (from 1) shows; element 0 is unused.</summary>
    Friend ReadOnly ValidRowTempIndex As New List(Of Integer) From {0}

    Friend ReadOnly Property NumValidDBPumps() As Integer
        Get
            Return ValidRowTempIndex.Count - 1
        End Get
    End Property

    Friend Function GetTempIndexFromValidRow(ByVal Row As Integer) As Integer
        Return ValidRowTempIndex(Row)
    End Function

    Default Friend ReadOnly Property Item(ByVal TempIndex As Integer) As CCustomJct
        Get
            Return Suggestions(TempIndex)
        End Get
    End Property

End Class
