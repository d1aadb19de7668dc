Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class CouponErrorStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", GetType(CouponErrorStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_001_COUPON_TOO_SHORT() As String
            Get
                Return ResourceManager.GetString("STR_ERR_001_COUPON_TOO_SHORT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY() As String
            Get
                Return ResourceManager.GetString("STR_ERR_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_003_IMP_TEXT_PAD_COLLISION() As String
            Get
                Return ResourceManager.GetString("STR_ERR_003_IMP_TEXT_PAD_COLLISION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE() As String
            Get
                Return ResourceManager.GetString("STR_ERR_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS() As String
            Get
                Return ResourceManager.GetString("STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS() As String
            Get
                Return ResourceManager.GetString("STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_007_RIE_REF_TRACE_OUT_OF_COUPON_BOUNDARY() As String
            Get
                Return ResourceManager.GetString("STR_ERR_007_RIE_REF_TRACE_OUT_OF_COUPON_BOUNDARY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERR_008_RIE_TEST_TRACE_OUT_OF_COUPON_BOUNDARY() As String
            Get
                Return ResourceManager.GetString("STR_ERR_008_RIE_TEST_TRACE_OUT_OF_COUPON_BOUNDARY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_001_COUPON_TOO_SHORT() As String
            Get
                Return ResourceManager.GetString("STR_SOL_001_COUPON_TOO_SHORT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY() As String
            Get
                Return ResourceManager.GetString("STR_SOL_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_003_IMP_TEXT_PAD_COLLISION() As String
            Get
                Return ResourceManager.GetString("STR_SOL_003_IMP_TEXT_PAD_COLLISION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_003b_IMP_TEXT_PAD_COLLISION() As String
            Get
                Return ResourceManager.GetString("STR_SOL_003b_IMP_TEXT_PAD_COLLISION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE() As String
            Get
                Return ResourceManager.GetString("STR_SOL_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS() As String
            Get
                Return ResourceManager.GetString("STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS() As String
            Get
                Return ResourceManager.GetString("STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_007_RIE_REF_TRACE_OUT_OF_COUPON_BOUNDARY() As String
            Get
                Return ResourceManager.GetString("STR_SOL_007_RIE_REF_TRACE_OUT_OF_COUPON_BOUNDARY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOL_008_RIE_TEST_TRACE_OUT_OF_COUPON_BOUNDARY() As String
            Get
                Return ResourceManager.GetString("STR_SOL_008_RIE_TEST_TRACE_OUT_OF_COUPON_BOUNDARY", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
