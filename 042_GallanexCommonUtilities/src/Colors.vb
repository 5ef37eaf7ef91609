''' <summary>
''' Lightens a color by adding inAmount × 255 to each of R, G and B and clamping each channel to
''' 0–255, keeping alpha. For example, R 100 at 0.2 gives 151. A negative amount darkens, and any
''' failure returns the input unchanged.
''' </summary>
Public Class Colors
    Public Shared Function Lighten(ByVal inColor As System.Drawing.Color, ByVal inAmount As Double) As System.Drawing.Color
        Try

            Dim R As Integer = CInt(Math.Min(255, inColor.R + (255 * inAmount)))
            Dim G As Integer = CInt(Math.Min(255, inColor.G + (255 * inAmount)))
            Dim B As Integer = CInt(Math.Min(255, inColor.B + (255 * inAmount)))

            Return (System.Drawing.Color.FromArgb(CInt(inColor.A), CInt(IIf(R > 0, R, 0)), CInt(IIf(G > 0, G, 0)), CInt(IIf(B > 0, B, 0))))

        Catch ex As Exception
            Return inColor
        End Try
    End Function

End Class
