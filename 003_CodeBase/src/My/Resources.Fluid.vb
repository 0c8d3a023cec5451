' The pictures of the system properties dialog (check, help and table buttons): blank
' placeholders, as the art is missing.
Namespace My.Resources
    Partial Friend Module Resources
        Friend ReadOnly Property aft16_check() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property aft16_Help() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property aft16_Table_Draw() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
    End Module
End Namespace
