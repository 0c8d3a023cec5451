' The pictures of the start-up, pump data exchange and thermal link dialogs (header, alert arrow,
' buttons, running mark): blank placeholders, as the art is missing.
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
        Friend ReadOnly Property Run16() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property Media_Controls_Pause() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property Media_Controls_Play() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property aft16_Datasheet_View() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property ti_tb_P_Delete() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
    End Module
End Namespace
