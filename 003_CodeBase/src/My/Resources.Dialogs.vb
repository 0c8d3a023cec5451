' The pictures of the start-up and pump data exchange dialogs (header, alert arrow, cancel button):
' blank placeholders, as the art is missing.
Namespace My.Resources
    Partial Friend Module Resources
        Friend ReadOnly Property aft16_db_cancel_2() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property AFT_Header_Fathom() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(280, 48)
            End Get
        End Property
        Friend ReadOnly Property guideleftarrowyellow() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property
    End Module
End Namespace
