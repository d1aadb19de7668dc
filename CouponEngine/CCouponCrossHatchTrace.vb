''' <summary>
''' One trace of a cross-hatched plane, as held by CCouponCrosshatchTrace_Collection. No style
''' engine builds cross-hatched planes, so the class carries no data yet.
''' </summary>
Public NotInheritable Class CCouponCrossHatchTrace
End Class
