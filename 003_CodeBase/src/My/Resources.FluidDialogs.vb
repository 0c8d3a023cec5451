' The pictures of the fluid dialogs' buttons and menus (custom fluid list, slurry raw data, NSL
' scaling): blank placeholders, as the art is missing.
Namespace My.Resources
    Partial Friend Module Resources
        Friend ReadOnly Property Replace As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_Copy As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_Database_New1 As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_Delete As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_Eraser As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_Eraser_2 As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_Paste As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_Print As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_chart_curve As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_chart_curve_edit As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_close As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_database_copy As New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property aft16_database_edit2 As New System.Drawing.Bitmap(16, 16)
    End Module
End Namespace
