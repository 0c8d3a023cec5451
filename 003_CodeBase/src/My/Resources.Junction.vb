' The pictures of the junction editors (weir schematics, transient flags): blank placeholders,
' as the art is missing.
Namespace My.Resources
    Partial Friend Module Resources
        Friend ReadOnly Property WeirJctWeirTypes00() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(120, 90)
            End Get
        End Property
        Friend ReadOnly Property WeirJctWeirTypes01() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(120, 90)
            End Get
        End Property
        Friend ReadOnly Property WeirJctWeirTypes02() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(120, 90)
            End Get
        End Property
        Friend ReadOnly Property aft16_Flag_Blue() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
        Friend ReadOnly Property aft16_Flag_Green() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
    End Module
End Namespace
