''' <summary>
''' The per-user data folder and the default colours of the coupon view.
''' </summary>
Public Module MConstants

    ''' <summary>
    ''' The per-user (roaming) application data folder, ending in a directory separator so that file
    ''' names can be appended directly.
    ''' </summary>
    Public ReadOnly _strUSER_APPDATA_ROAMING_CGEN_PATH As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "CouponGen") & IO.Path.DirectorySeparatorChar

#Region " Default colours "
    Public ReadOnly _clrDEFAULT_COLOR_COUPON_VIEW_BACKGROUND As Color = Color.Black
    Public ReadOnly _clrDEFAULT_COLOR_DATABOX_BACKGROUND As Color = Color.LightYellow
    Public ReadOnly _clrDEFAULT_COLOR_RULER_LINE As Color = Color.Yellow
    Public ReadOnly _clrDEFAULT_COLOR_RULER_POINT_1 As Color = Color.Red
    Public ReadOnly _clrDEFAULT_COLOR_RULER_POINT_2 As Color = Color.Lime
    Public ReadOnly _clrDEFAULT_COLOR_POSITION_COORDINATE_TEXT As Color = Color.White
    Public ReadOnly _clrDEFAULT_COLOR_STRUCTURE_HIGHLIGHT As Color = Color.Cyan
    Public ReadOnly _clrDEFAULT_COLOR_COPPER As Color = Color.Goldenrod
    Public ReadOnly _clrDEFAULT_COLOR_COPPER_GROUND1 As Color = Color.Green
    Public ReadOnly _clrDEFAULT_COLOR_COPPER_GROUND2 As Color = Color.RoyalBlue
    Public ReadOnly _clrDEFAULT_COLOR_COPPER_GROUND3 As Color = Color.Purple
    Public ReadOnly _clrDEFAULT_COLOR_COPPER_THIEVING As Color = Color.Gray
    Public ReadOnly _clrDEFAULT_COLOR_IDENT As Color = Color.White
    Public ReadOnly _clrDEFAULT_COLOR_HOLE As Color = Color.Silver
    Public ReadOnly _clrDEFAULT_COLOR_ANTIPAD As Color = Color.DarkRed
    Public ReadOnly _clrDEFAULT_COLOR_COUPON_OUTLINE As Color = Color.White
#End Region

End Module
