''' <summary>
''' Loads nine images from resources embedded in the assembly and hands them out through read-only
''' properties. Copper plane, signal, mixed and hatched-plane images each come in a normal and a
''' highlight variant, and prepreg has one image. The field initializers run at every New, so each
''' instance decodes and holds its own set of bitmaps. If a resource name does not match,
''' GetManifestResourceStream returns Nothing and the Bitmap constructor throws, so construction
''' fails.
''' </summary>
Public Class CMaterialBitmaps
    ''' <summary>
    ''' Each stream is left open, which a Bitmap built from a stream needs for as long as the bitmap
    ''' is used.
    ''' </summary>
    Private _bmpCopperPlane As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperPlane.png"))
    Private _bmpCopperSignal As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperSignal.png"))
    Private _bmpCopperMixed As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperMixed.png"))
    Private _bmpCopperHatchedPlane As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperHatchedPlane.png"))


    ''' <summary>
    ''' Highlight images pair with the fields above by the "_highlight" suffix in both field and
    ''' resource names.
    ''' </summary>
    Private _bmpCopperPlane_highlight As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperPlane_highlight.png"))
    Private _bmpCopperSignal_highlight As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperSignal_highlight.png"))
    Private _bmpCopperMixed_highlight As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperMixed_highlight.png"))
    Private _bmpCopperHatchedPlane_highlight As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CopperHatchedPlane_highlight.png"))
    ''' <summary>
    ''' Prepreg has no highlight variant.
    ''' </summary>
    Private _bmpPrepreg As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.Prepreg.png"))


    ''' <summary>
    ''' Every getter returns the same cached Bitmap rather than a copy, so a caller that disposes or
    ''' draws on it changes it for all later callers.
    ''' </summary>
    Public ReadOnly Property CopperMixed_Highlight As Bitmap
        Get
            Return _bmpCopperMixed_highlight
        End Get
    End Property

    Public ReadOnly Property CopperSignal_Highlight As Bitmap
        Get
            Return _bmpCopperSignal_highlight
        End Get
    End Property

    Public ReadOnly Property CopperPlane_Highlight As Bitmap
        Get
            Return _bmpCopperPlane_highlight
        End Get
    End Property

    ''' <summary>
    ''' Returns the hatched-plane highlight image; callers must use the property name as spelled
    ''' here.
    ''' </summary>
    Public ReadOnly Property CopperHatchedPlane_hightlight As Bitmap
        Get
            Return _bmpCopperHatchedPlane_highlight
        End Get
    End Property

    Public ReadOnly Property Prepreg As Bitmap
        Get
            Return _bmpPrepreg
        End Get
    End Property

    ''' <summary>
    ''' The normal-variant getters below follow the same shared-instance rule as the highlight ones.
    ''' </summary>
    Public ReadOnly Property CopperHatchedPlane() As Bitmap
        Get
            Return _bmpCopperHatchedPlane
        End Get

    End Property

    Public ReadOnly Property CopperSignal() As Bitmap
        Get
            Return _bmpCopperSignal
        End Get

    End Property

    Public ReadOnly Property CopperPlane() As Bitmap
        Get
            Return _bmpCopperPlane
        End Get

    End Property

    Public ReadOnly Property CopperMixed() As Bitmap
        Get
            Return _bmpCopperMixed
        End Get

    End Property


End Class
