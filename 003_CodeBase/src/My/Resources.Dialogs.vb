' The button pictures of the pump data exchange dialogs: blank placeholders, as the art is missing.
Namespace My.Resources
    Partial Friend Module Resources
        Friend ReadOnly Property aft16_db_cancel_2() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
    End Module
End Namespace
