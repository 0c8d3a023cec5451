''' <summary>Picture helpers of the junction and guide images.</summary>
Module AFTJunctionImages

    ''' <summary>A copy of Picture with each pixel that is not transparent in NewColor (its transparency kept).</summary>
    Friend Function ReplaceColor(ByVal Picture As Bitmap, ByVal NewColor As Color) As Bitmap
        Dim Copy As New Bitmap(Picture)
        For x As Integer = 0 To Copy.Width - 1
            For y As Integer = 0 To Copy.Height - 1
                Dim Alpha As Integer = Copy.GetPixel(x, y).A
                If Alpha > 0 Then Copy.SetPixel(x, y, Color.FromArgb(Alpha, NewColor))
            Next
        Next
        Return Copy
    End Function

End Module
