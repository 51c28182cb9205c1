' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6, not on these
' machines): the pixel to twip conversions that FrmGasDC calls as VB6.PixelsToTwipsX/Y. A twip is
' 1/1440 inch, so at the usual 96 dots per inch one pixel is 15 twips.
Public Module Twips
    Public Function PixelsToTwipsX(X As Double) As Double
        Return X * 15
    End Function

    Public Function PixelsToTwipsY(Y As Double) As Double
        Return Y * 15
    End Function
End Module
