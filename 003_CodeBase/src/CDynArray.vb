''' <summary>
''' A growable 1-based list of values, used by the junction types to keep a snapshot of their
''' model-data settings.
''' </summary>
Friend Class CDynArray

    Private mvarElements As New List(Of Object)

    Public ReadOnly Property NumElements() As Integer
        Get
            Return mvarElements.Count
        End Get
    End Property

    Default Public Property Element(ByVal Index As Integer) As Object
        Get
            Return mvarElements(Index - 1)
        End Get
        Set(value As Object)
            mvarElements(Index - 1) = value
        End Set
    End Property

    ''' <summary>Inserts the value at Position (1-based), or appends it for -1.</summary>
    Public Sub AddElement(ByVal Value As Object, Optional ByVal Position As Integer = -1)
        If Position < 1 OrElse Position > mvarElements.Count Then
            mvarElements.Add(Value)
        Else
            mvarElements.Insert(Position - 1, Value)
        End If
    End Sub

End Class
