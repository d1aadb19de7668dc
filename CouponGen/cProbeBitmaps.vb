''' <summary>
''' Loads a fixed set of probe and footprint images once, from PNG files embedded in the executing
''' assembly, and exposes them through read-only properties. The constructor does all the work: it
''' reads every image eagerly, so a caller gets a fully populated object or an exception, never a
''' partly filled one. After construction no field is reassigned, so each property returns the same
''' Bitmap instance for the object's whole life. Callers share those instances, so changing or
''' disposing a bitmap through one caller affects every other user of this object.
''' </summary>
Public Class CProbeBitmaps
#Region " Member Variables "
    ''' <summary>
    ''' Probe pin-layout images: two single-ended and two differential layouts. Each has a matching
    ''' disabled image declared below.
    ''' </summary>
    Private _bmpSingleEnded_2_Pin As Bitmap

    Private _bmpSingleEnded_3_Pin As Bitmap

    Private _bmpDifferential_3_Pin As Bitmap

    Private _bmpDifferential_4_Pin As Bitmap

    ''' <summary>
    ''' Disabled counterparts of the four probe images above. Each is loaded from its own resource
    ''' file ending in "_disabled", not derived from the enabled image at runtime.
    ''' </summary>
    Private _bmpSingleEnded_2_Pin_disabled As Bitmap

    Private _bmpSingleEnded_3_Pin_disabled As Bitmap

    Private _bmpDifferential_3_Pin_disabled As Bitmap

    Private _bmpDifferential_4_Pin_disabled As Bitmap

    ''' <summary>
    ''' Eleven footprint images. Each has exactly one field, one property and one load step in the
    ''' constructor, so adding a footprint means touching all three places.
    ''' </summary>
    Private _bmpFootprint_ACC270_IPD100_STANDARD_4PIN As Bitmap

    Private _bmpFootprint_ACC272_IPD100_0_1_3PIN As Bitmap

    Private _bmpFootprint_ACC273_IPD100_0_2_3PIN As Bitmap

    Private _bmpFootprint_ACC274_IPD100_0_1_4PIN_SQUARE As Bitmap

    Private _bmpFootprint_ACC275_IPD100_0_2_4PIN As Bitmap

    Private _bmpFootprint_ACC364_IPD100_0_3_x_0_1 As Bitmap

    Private _bmpFootprint_IPXX_0_05 As Bitmap

    Private _bmpFootprint_IPXX_0_1 As Bitmap

    Private _bmpFootprint_IPXX_1_4 As Bitmap

    Private _bmpFootprint_RIE As Bitmap

    Private _bmpFootprint_SMA As Bitmap

#End Region

#Region " Properties "
    ''' <summary>
    ''' Returns the cached reference, not a copy. Because the class never reassigns the field,
    ''' repeated calls return the identical object.
    ''' </summary>
    Public ReadOnly Property BmpFootprint_ACC270_IPD100_STANDARD_4PIN As Bitmap
        Get
            Return _bmpFootprint_ACC270_IPD100_STANDARD_4PIN
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_ACC272_IPD100_0_1_3PIN As Bitmap
        Get
            Return _bmpFootprint_ACC272_IPD100_0_1_3PIN
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_ACC273_IPD100_0_2_3PIN As Bitmap
        Get
            Return _bmpFootprint_ACC273_IPD100_0_2_3PIN
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_ACC274_IPD100_0_1_4PIN_SQUARE As Bitmap
        Get
            Return _bmpFootprint_ACC274_IPD100_0_1_4PIN_SQUARE
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_ACC275_IPD100_0_2_4PIN As Bitmap
        Get
            Return _bmpFootprint_ACC275_IPD100_0_2_4PIN
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_ACC364_IPD100_0_3_x_0_1 As Bitmap
        Get
            Return _bmpFootprint_ACC364_IPD100_0_3_x_0_1
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_IPXX_0_05 As Bitmap
        Get
            Return _bmpFootprint_IPXX_0_05
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_IPXX_0_1 As Bitmap
        Get
            Return _bmpFootprint_IPXX_0_1
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_IPXX_1_4 As Bitmap
        Get
            Return _bmpFootprint_IPXX_1_4
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_RIE As Bitmap
        Get
            Return _bmpFootprint_RIE
        End Get
    End Property

    Public ReadOnly Property BmpFootprint_SMA As Bitmap
        Get
            Return _bmpFootprint_SMA
        End Get
    End Property

    ''' <summary>
    ''' Enabled probe images, paired one-to-one with the disabled properties that follow.
    ''' </summary>
    Public ReadOnly Property BmpSingleEnded_2_Pin As Bitmap
        Get
            Return _bmpSingleEnded_2_Pin
        End Get
    End Property

    Public ReadOnly Property BmpSingleEnded_3_Pin As Bitmap
        Get
            Return _bmpSingleEnded_3_Pin
        End Get
    End Property

    Public ReadOnly Property BmpDifferential_3_Pin As Bitmap
        Get
            Return _bmpDifferential_3_Pin
        End Get
    End Property
    Public ReadOnly Property BmpDifferential_4_Pin As Bitmap
        Get
            Return _bmpDifferential_4_Pin
        End Get
    End Property

    ''' <summary>
    ''' Same layouts as the properties above, backed by the separately loaded disabled images.
    ''' </summary>
    Public ReadOnly Property BmpSingleEnded_2_Pin_Disabled As Bitmap
        Get
            Return _bmpSingleEnded_2_Pin_disabled
        End Get
    End Property

    Public ReadOnly Property BmpSingleEnded_3_Pin_Disabled As Bitmap
        Get
            Return _bmpSingleEnded_3_Pin_disabled
        End Get
    End Property

    Public ReadOnly Property BmpDifferential_3_Pin_Disabled As Bitmap
        Get
            Return _bmpDifferential_3_Pin_disabled
        End Get
    End Property
    Public ReadOnly Property BmpDifferential_4_Pin_Disabled As Bitmap
        Get
            Return _bmpDifferential_4_Pin_disabled
        End Get
    End Property

#End Region

#Region " Constructor "
    ''' <summary>
    ''' Loads all nineteen images in sequence: eight probe images, then eleven footprints. If any
    ''' resource is missing, the Bitmap constructor throws and the whole object fails to construct.
    ''' No fallback or partial result exists.
    ''' </summary>
    Public Sub New()

        ' The manifest resource name is "CouponGen." plus the embedded file name.
        ' GetManifestResourceStream matches names case-sensitively and returns Nothing on a
        ' mismatch, which then makes New Bitmap throw. The stream is handed to the Bitmap and not
        ' closed here; GDI+ needs a stream-backed bitmap's stream to stay open for as long as the
        ' bitmap is used.
        _bmpSingleEnded_2_Pin = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.single_ended_2_pin.png"))

        _bmpSingleEnded_3_Pin = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.single_ended_3_pin.png"))

        _bmpDifferential_3_Pin = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.differential_3_pin.png"))

        _bmpDifferential_4_Pin = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.differential_4_pin.png"))

        ' The disabled images use the same base names as the enabled ones, with "_disabled"
        ' appended before ".png".
        _bmpSingleEnded_2_Pin_disabled = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.single_ended_2_pin_disabled.png"))

        _bmpSingleEnded_3_Pin_disabled = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.single_ended_3_pin_disabled.png"))

        _bmpDifferential_3_Pin_disabled = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.differential_3_pin_disabled.png"))

        _bmpDifferential_4_Pin_disabled = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.differential_4_pin_disabled.png"))


        ' Footprint resource names keep the "Footprint_" prefix and the mixed case of the file
        ' names, so each field's name and its resource string must stay in sync by hand.
        _bmpFootprint_ACC270_IPD100_STANDARD_4PIN = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_ACC270_IPD100_STANDARD_4PIN.png"))

        _bmpFootprint_ACC272_IPD100_0_1_3PIN = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_ACC272_IPD100_0_1_3PIN.png"))

        _bmpFootprint_ACC273_IPD100_0_2_3PIN = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_ACC273_IPD100_0_2_3PIN.png"))

        _bmpFootprint_ACC274_IPD100_0_1_4PIN_SQUARE = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_ACC274_IPD100_0_1_4PIN_SQUARE.png"))

        _bmpFootprint_ACC275_IPD100_0_2_4PIN = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_ACC275_IPD100_0_2_4PIN.png"))

        _bmpFootprint_ACC364_IPD100_0_3_x_0_1 = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_ACC364_IPD100_0_3_x_0_1.png"))

        _bmpFootprint_IPXX_0_05 = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_IPXX_0_05.png"))

        _bmpFootprint_IPXX_0_1 = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_IPXX_0_1.png"))

        _bmpFootprint_IPXX_1_4 = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_IPXX_1_4.png"))

        _bmpFootprint_RIE = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_RIE.png"))

        ' Last load step. Once it completes, every property returns a non-null bitmap.
        _bmpFootprint_SMA = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Footprint_SMA.png"))
    End Sub
#End Region
End Class
