''' <summary>
''' Common base of the style engines. Each engine holds its own engine reference and members, so
''' nothing is reached through this class.
''' </summary>
Public MustInherit Class CCouponBase
End Class
