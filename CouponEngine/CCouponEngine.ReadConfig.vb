Imports Metrics.CUnits.eUNITS
Imports CouponEngine.MConstants_MISC
Imports ApplicationSettings

Partial Public Class CCouponEngine

    ''' <summary>
    ''' Reads one COUPON_PROPERTIES section and assigns each recognised tag to its field or
    ''' property. The reader is closed before the method returns, on success and on failure, so the
    ''' caller cannot go on reading from it. Tags that are not in the file leave their targets
    ''' unchanged.
    ''' </summary>
    Public Sub ReadConfig(ByRef xmlReader As System.Xml.XmlTextReader,
                          pblnReadLanguageSetting As Boolean)

        ' Every size and offset below is parsed with this one list, so changing it changes how all
        ' of them are read.
        Dim strDividers() As String = {".", ",", ";", ":"}
        ' strTemp is one buffer shared by every numeric case. Each case overwrites it with the raw
        ' element text just before converting that text, so it only ever holds the text of the
        ' element being handled. Starting it at an empty string rather than Nothing gives it a
        ' defined value even if the loop ends before any numeric tag is seen.
        Dim strTemp As String = ""

        ' Any exception stops the read at the failing element. Values assigned before that point
        ' are kept.
        Try
            'Iterate the XML File 
            Do While xmlReader.Read
                ' End tags are skipped except the section's own closing tag. Text, whitespace and
                ' declaration nodes have names that match no case, so they pass through without
                ' effect.
                If xmlReader.NodeType <> Xml.XmlNodeType.EndElement Then
                    ' Each case label has to match the tag text stored in the configuration files.
                    ' If a label is renamed, existing files silently stop supplying that value. If
                    ' a tag occurs more than once, the last occurrence wins.
                    Select Case xmlReader.Name
                        ' Any listed tag met from the reader's current position up to the closing
                        ' COUPON_PROPERTIES tag is applied, whatever element encloses it. VB runs
                        ' only the first Case whose label matches. A label added here that already
                        ' appears further down would therefore leave the later case unreachable,
                        ' and a new tag needs a label that is unique across the whole Select.
                        Case "LANGUAGE"
                            ' The value node is stepped onto even when the language is not
                            ' applied, so its text is never mistaken for a tag.
                            xmlReader.Read()
                            ' Value is taken from the node the reader now stands on, without
                            ' moving it. The loop's next Read then lands on the end tag, which the
                            ' EndElement test skips. If the element is written as an open and a
                            ' close tag with nothing between, the Read above lands straight on the
                            ' end tag. Its Value is an empty string and matches no language.
                            Dim strLanguage As String = xmlReader.Value
                            ' With the flag False the tag is still consumed and its text is
                            ' dropped. A caller can then load every other setting from a file
                            ' while keeping the language already in use.
                            If pblnReadLanguageSetting Then
                                ' The file stores the enum member name. A name that matches no
                                ' case, or any renamed member, leaves _language as it was.
                                Select Case strLanguage
                                    ' An enum's ToString gives the member name, so the stored text
                                    ' must be exactly "ENGLISH", "GERMAN" and so on. Spaces or a
                                    ' line break inside the element become part of Value and then
                                    ' match nothing.
                                    Case eLANGUAGE.ENGLISH.ToString
                                        _language = eLANGUAGE.ENGLISH
                                    Case eLANGUAGE.GERMAN.ToString
                                        _language = eLANGUAGE.GERMAN
                                    Case eLANGUAGE.JAPANESE.ToString
                                        _language = eLANGUAGE.JAPANESE
                                    Case eLANGUAGE.CHINESE_SIMPLIFIED.ToString
                                        _language = eLANGUAGE.CHINESE_SIMPLIFIED
                                    Case eLANGUAGE.CHINESE_TRADITIONAL.ToString
                                        _language = eLANGUAGE.CHINESE_TRADITIONAL
                                    Case eLANGUAGE.KOREAN.ToString
                                        _language = eLANGUAGE.KOREAN
                                End Select
                            End If
                        ' UNITS uses the same Value pattern as LANGUAGE. Unlike LANGUAGE it has no
                        ' flag, so it is applied on every call.
                        Case "UNITS"
                            xmlReader.Read()
                            ' The text is read with Value, so the reader stays on the text node
                            ' and the loop's next Read moves onto the end tag.
                            Dim strUNITS As String = xmlReader.Value
                            ' The unit in force before this tag is captured so the following call
                            ' receives both the old and the new unit.
                            Dim eOldUnits As Metrics.CUnits.eUNITS = _units
                            ' Each label is a member name from ToString. For example, the text
                            ' "MILS" sets _units to MILS. Text naming none of MM, MILS, MICRONS or
                            ' INCH leaves _units equal to eOldUnits, so the call below receives
                            ' the same unit twice.
                            Select Case strUNITS
                                Case Metrics.CUnits.eUNITS.MM.ToString
                                    _units = Metrics.CUnits.eUNITS.MM
                                Case Metrics.CUnits.eUNITS.MILS.ToString
                                    _units = Metrics.CUnits.eUNITS.MILS
                                Case Metrics.CUnits.eUNITS.MICRONS.ToString
                                    _units = Metrics.CUnits.eUNITS.MICRONS
                                Case Metrics.CUnits.eUNITS.INCH.ToString
                                    _units = Metrics.CUnits.eUNITS.INCH
                            End Select
                            ' This is called even when the unit is unchanged or unrecognised; old
                            ' and new are then equal. It runs only once, at this point in the
                            ' file, so it never touches values whose tags come after UNITS. Those
                            ' are stored exactly as written.
                            ConvertPropertyUnits(eOldUnits, _units)

                        ' The tag text must stay exactly as written here to match saved files.
                        Case "COUPON_SIZE_USER_DEFINIED_LENGTH"
                            ' The unprefixed size tags in this run fill the Legacy targets. Each
                            ' style further down has its own prefixed tags and targets, so a file
                            ' carrying both sets feeds both without one overwriting the other.
                            xmlReader.Read()
                            ' Read moves from the start tag onto its text node, and
                            ' ReadContentAsString returns that text. Every value case below
                            ' follows this two-step pattern.
                            strTemp = xmlReader.ReadContentAsString
                            ' ReadContentAsFloat accepts only the XML number format, which uses a
                            ' point. Sizes are therefore read as text and converted with the
                            ' divider list instead.
                            Coupon_Length_Legacy = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "COUPON_SIZE_USER_DEFINIED_WIDTH"
                            xmlReader.Read()
                            ' After ReadContentAsString the reader sits on the element's end tag.
                            ' The loop's next Read steps past it, so that end tag never reaches
                            ' the EndElement test. This is why no value case needs its own step
                            ' over the closing tag.
                            strTemp = xmlReader.ReadContentAsString
                            ' The width goes through the same divider list as the length, so both
                            ' accept the same number forms.
                            Coupon_Width_Legacy = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The auto-width flag is read with ReadContentAsBoolean, not through
                        ' ToSingle_Fixed_Decimal, so strDividers plays no part in it.
                        Case "COUPON_SIZE_USER_AUTO_WIDTH"
                            xmlReader.Read()
                            ' ReadContentAsBoolean accepts only the XML forms "true", "false", "1"
                            ' and "0". Anything else throws and ends the whole read.
                            Coupon_AutoWidthLegacy = xmlReader.ReadContentAsBoolean
                        ' The four pad and hole sizes go straight into their _sngLEGACY_ fields.
                        ' This method adds no sign or range check after the conversion, so zero
                        ' and negative results are kept.
                        Case "SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngLEGACY_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngLEGACY_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngLEGACY_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngLEGACY_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)

                        ' The user text is stored as the element's full text, spaces and line
                        ' breaks included, with no number parsing. Character and predefined entity
                        ' references such as &amp; arrive already expanded by the reader.
                        Case "USER_COUPON_TEXT"
                            xmlReader.Read()
                            _strUserCouponText = xmlReader.ReadContentAsString
                        ' Text size, stroke size and additional character spacing are three
                        ' independent values. Each keeps its current value only when its own tag
                        ' is absent.
                        Case "USER_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngUserCouponTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "USER_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngUserCouponTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "USER_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngUserCouponTextAdditionalCharacterSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)

                        ' SHOW_IMP_TOL_IN_TEXT and the two surface-layer text flags are separate
                        ' booleans, so a file can set any combination of them.
                        Case "SHOW_IMP_TOL_IN_TEXT"
                            xmlReader.Read()
                            _blnDisplayImpedanceTolerance = xmlReader.ReadContentAsBoolean
                        Case "ALL_TEXT_ON_UPPER_SURFACELAYER_ON"
                            xmlReader.Read()
                            _blnAllText_On_UpperSurfaceLayer_On = xmlReader.ReadContentAsBoolean
                        Case "ALL_TEXT_ON_LOWER_SURFACELAYER_ON"
                            xmlReader.Read()
                            _blnAllText_On_LowerSurfaceLayer_On = xmlReader.ReadContentAsBoolean
                        ' Of the enum settings in this method, the render mode is the only one
                        ' stored by number rather than by member name.
                        Case "TEXT_RENDER_MODE"
                            xmlReader.Read()
                            ' The render mode is stored as an integer, not as an enum name.
                            ' Non-numeric text throws here.
                            Dim intTextMode As Int32 = xmlReader.ReadContentAsInt
                            ' Only the numbers of COPPER and IDENT are mapped. Any other number leaves the
                            ' current render mode in place.
                            Select Case intTextMode
                                ' Matching is against each member's numeric value. Renumbering
                                ' COPPER or IDENT therefore changes which stored integers are
                                ' recognised, while renaming them leaves old files working. The
                                ' name-based cases elsewhere behave the other way round.
                                Case eIMPEDANCE_TEXT_RENDER_MODE.COPPER 'Default Value
                                    Me.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.COPPER
                                Case eIMPEDANCE_TEXT_RENDER_MODE.IDENT
                                    Me.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT
                            End Select

                        ' Like LANGUAGE, the shape is matched on the Value of the text node. The
                        ' text must equal "ROUND" or "SQUARE" exactly, with no surrounding
                        ' whitespace.
                        Case "COPPER_THIEVING_PADSHAPE"
                            xmlReader.Read()
                            ' Only ROUND and SQUARE are recognised. Any other text keeps the
                            ' current shape.
                            Select Case xmlReader.Value
                                Case eSHAPE.ROUND.ToString
                                    _eCopperThievingPadShape = eSHAPE.ROUND
                                Case eSHAPE.SQUARE.ToString
                                    _eCopperThievingPadShape = eSHAPE.SQUARE
                            End Select
                        ' The apply-to-all-layers flag is read on its own and does not depend on
                        ' COPPER_THIEVING_ON.
                        Case "COPPER_THIEVING_APPLY_TO_ALL_LAYERS"
                            xmlReader.Read()
                            _blnCopperThieving_Apply_All_Layers = xmlReader.ReadContentAsBoolean
                        ' sngTemp is declared inside this Case block and is local to it. That is
                        ' why the spacing case below can declare its own sngTemp.
                        Case "COPPER_THIEVING_PADSIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            ' The converted size is held in sngTemp, not written to the field at
                            ' once, so the test below can run before the field is touched.
                            Dim sngTemp As Single = ToSingle_Fixed_Decimal(strTemp, strDividers)
                            ' A pad size of zero or less is not applied, so the current size stays
                            ' in effect.
                            If sngTemp > 0 Then
                                ' For example, 0.5 replaces the stored size, while 0 or -0.2
                                ' leaves _sngCopperThievingPadSize at whatever it held before,
                                ' from an earlier tag or from before the call.
                                _sngCopperThievingPadSize = sngTemp
                            End If
                        Case "COPPER_THIEVING_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            Dim sngTemp As Single = ToSingle_Fixed_Decimal(strTemp, strDividers)
                            ' Unlike the pad size, the spacing is stored without a lower bound, so
                            ' zero or a negative value is accepted.
                            _sngCopperThievingSpacing = sngTemp
                        ' The minimum clearance is stored as converted, with no lower bound in
                        ' this method, the same as the spacing.
                        Case "COPPER_THIEVING_MIN_CLEARANCE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngCopperThievingMinClearance = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' COPPER_THIEVING_ON is read independently of the pad and spacing values.
                        ' Those values are loaded even when the file turns thieving off.
                        Case "COPPER_THIEVING_ON"
                            xmlReader.Read()
                            _blnCopperThievingOn = xmlReader.ReadContentAsBoolean
                        ' The tag text must stay as spelled here to match saved files.
                        Case "COPPER_THIEVING_ALTERNATING_PATTEN"
                            ' The alternating-pattern flag follows the strict XML boolean forms,
                            ' like the other thieving flags.
                            xmlReader.Read()
                            _blnCopperThieving_Alternating_Pattern = xmlReader.ReadContentAsBoolean

                        Case "COUPON_OUTLINE_THICKNESS"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            ' The value is written first and then read back for the zero test, so
                            ' the test sees whatever Me.CouponOutlineThickness returns after the
                            ' assignment. As a worked case, a zero with a conversion factor of
                            ' 25.4 becomes 0.0254, and with a factor of 1 it becomes 0.001.
                            Me.CouponOutlineThickness = ToSingle_Fixed_Decimal(strTemp, strDividers)
                            ' Only exactly zero is replaced. A negative thickness is kept as read.
                            If Me.CouponOutlineThickness = 0 Then
                                ' The replacement is 0.001 times the conversion factor of the
                                ' units in force at this moment; a factor of 1000 gives 1.0. If
                                ' the UNITS tag comes later in the file, the factor used here is
                                ' the one from before it.
                                Me.CouponOutlineThickness = 1 * 0.001F * GetCurrentUnitsConversionFactor()
                            End If

                        ' The edge cutback is stored as converted. This method applies no range
                        ' check, so a negative value is kept.
                        Case "POWER_PLANE_EDGE_CUTBACK"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            PowerPlane_Edge_Cutback = ToSingle_Fixed_Decimal(strTemp, strDividers)

                        ' The STYLE1 tags cover length, width, auto width, pads, hole, spacing,
                        ' coplanar values, offsets, trace length and impedance text. A file can
                        ' supply any subset, and each absent tag leaves only its own target
                        ' unchanged.
                        Case "STYLE1_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The STYLE1 auto-width flag is separate from the legacy
                        ' COUPON_SIZE_USER_AUTO_WIDTH above. Each is set only by its own tag.
                        Case "STYLE1_COUPON_AUTO_WIDTH"
                            xmlReader.Read()
                            STYLE1_Coupon_AutoWidth = xmlReader.ReadContentAsBoolean
                        ' The STYLE1 pad, anti-pad and hole sizes are separate from the
                        ' _sngLEGACY_ fields filled by the unprefixed tags above.
                        Case "STYLE1_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_SPACE_BETWEEN_STRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            ' The spacing between structures is stored as converted. This method
                            ' makes no check against pad or coupon sizes.
                            _sngStyle1_SpaceBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' Both the STYLE1_ tag and the older unprefixed tag fill the same field.
                        ' If a file contains both, the one that comes later wins. The same holds
                        ' for the next two cases.
                        Case "STYLE1_COPLANAR_WAVEGUIDE_WIDTH", "COPLANAR_WAVEGUIDE_WIDTH"
                            ' The aliases let files that use the unprefixed coplanar tags still
                            ' fill the STYLE1 values. No other style in this list reads the
                            ' unprefixed forms.
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1_CoplanarWaveguideWidth = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_COPLANAR_GROUND_PAD_SIZE", "COPLANAR_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_CoplanarGroundPadSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_COPLANAR_GROUND_HOLE_SIZE", "COPLANAR_GROUND_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1_CoplanarGroundHoleSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' X and Y of the offset come from two separate tags and are written
                        ' straight into the point's members. A file with only the X tag changes X
                        ' and leaves Y as it was.
                        Case "STYLE1_FIRST_STRUCTURE_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_FIRST_STRUCTURE_OFFSET_Y"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The trace length is one converted value, independent of the offsets and
                        ' spacing around it.
                        Case "STYLE1_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1_TraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The impedance text offset is split into X and Y tags in the same way as
                        ' the structure offset.
                        Case "STYLE1_IMPEDANCE_TEXT_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1_ImpedanceTextOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_IMPEDANCE_TEXT_OFFSET_Y"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1_ImpedanceTextOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' Text size, stroke and additional character spacing for STYLE1 are
                        ' separate from the user text values above.
                        Case "STYLE1_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The two inner-layer flags are read separately. The relevant-structures
                        ' flag is stored even when the main flag is False, and this method does
                        ' not tie one to the other.
                        Case "STYLE1_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS"
                            xmlReader.Read()
                            STYLE1_ShowImpedanceTextOnInnerLayers = xmlReader.ReadContentAsBoolean
                        Case "STYLE1_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY"
                            xmlReader.Read()
                            STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = xmlReader.ReadContentAsBoolean

                        ' No STYLE1M_COUPON_WIDTH or STYLE1M_COUPON_AUTO_WIDTH tag is listed, so
                        ' this method never changes a width setting under the STYLE1M prefix.
                        Case "STYLE1M_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1M_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The STYLE1M pad, anti-pad and hole sizes have their own targets, apart
                        ' from STYLE1's.
                        Case "STYLE1M_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1M_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1M_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1M_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1M_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' This style's spacing tag is SPACE_BETWEEN_COUPONS, not
                        ' SPACE_BETWEEN_STRUCTURES as in STYLE1. A file that uses the STYLE1
                        ' wording with the STYLE1M prefix matches nothing.
                        Case "STYLE1M_SPACE_BETWEEN_COUPONS"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1M_SpaceBetweenCoupons = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' Unlike STYLE1, the STYLE1M coplanar values have no unprefixed aliases.
                        Case "STYLE1M_COPLANAR_WAVEGUIDE_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1M_CoplanarWaveguideWidth = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_COPLANAR_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1M_CoplanarGroundPadSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_COPLANAR_GROUND_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE1M_CoplanarGroundHoleSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The first structure offset is split into X and Y tags, each written into
                        ' its own member of the point.
                        Case "STYLE1M_FIRST_STRUCTURE_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1M_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_FIRST_STRUCTURE_OFFSET_Y"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1M_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The STYLE1M trace length has its own field, apart from STYLE1's.
                        Case "STYLE1M_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1M_TraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The STYLE1M impedance text offset follows the same X and Y split.
                        Case "STYLE1M_IMPEDANCE_TEXT_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1M_ImpedanceTextOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_IMPEDANCE_TEXT_OFFSET_Y"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle1M_ImpedanceTextOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1M_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1M_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE1M_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle1M_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' These two inner-layer flags are stored independently, as in STYLE1.
                        Case "STYLE1M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS"
                            xmlReader.Read()
                            _blnStyle1M_ShowImpedanceTextOnInnerLayers = xmlReader.ReadContentAsBoolean
                        Case "STYLE1M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY"
                            xmlReader.Read()
                            _blnStyle1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = xmlReader.ReadContentAsBoolean

                        ' No tag with a plain STYLE2_ or STYLE3_ prefix is listed. Every value
                        ' under these names comes from STYLE2_3_ tags.
                        Case "STYLE2_3_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' Unlike STYLE1M, this group does read a width and an auto-width flag.
                        Case "STYLE2_3_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_COUPON_AUTO_WIDTH"
                            xmlReader.Read()
                            STYLE2_3_Coupon_AutoWidth = xmlReader.ReadContentAsBoolean
                        Case "STYLE2_3_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' STYLE2_3 reads text size, stroke and spacing but has no impedance text
                        ' offset tags, unlike STYLE1 and STYLE1M.
                        Case "STYLE2_3_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle2_3_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle2_3_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle2_3_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS"
                            xmlReader.Read()
                            STYLE2_3_ShowImpedanceTextOnInnerLayers = xmlReader.ReadContentAsBoolean
                        ' This older tag fills the same property as
                        ' STYLE2_3_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS. Whichever of the two comes
                        ' later wins.
                        Case "STYLE2_3_INCLUDE_IMPEDANCE_TEXT_ON_INNER_LAYERS" 'Supports legacy support for older config files (CHANGE NAME NOT SUPPORTED) 
                            xmlReader.Read()
                            STYLE2_3_ShowImpedanceTextOnInnerLayers = xmlReader.ReadContentAsBoolean
                        Case "STYLE2_3_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY"
                            xmlReader.Read()
                            STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = xmlReader.ReadContentAsBoolean

                            'Structure Placement
                        Case "STYLE2_3_PAD_TO_EDGE_OFFSET"
                            ' The pad-to-edge offset, the spacing, the Y offset from the pad and
                            ' the angled trace distance are each stored as converted, with no
                            ' range check in this method.
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle2_3_PadToEdgeOffset = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_SPACE_BETWEEN_STRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle2_3_SpaceBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The tag says STRUCTURE_Y_OFFSET_FROM_PAD but fills
                        ' STYLE2_3_AdditionalStructureYOffset. Renaming either side has to keep
                        ' this pairing.
                        Case "STYLE2_3_STRUCTURE_Y_OFFSET_FROM_PAD"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_AdditionalStructureYOffset = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_ANGLED_TRACE_DISTANCE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE2_3_AngledTraceDistance = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE2_3_STRUCTURE_PLACEMENT_PATTERN"
                            ' The placement pattern is stored as a boolean, not as a number or a
                            ' name, so the strict XML boolean forms apply.
                            xmlReader.Read()
                            STYLE2_3_StructurePlacementPattern = xmlReader.ReadContentAsBoolean
                        ' The double underscore is part of the stored tag and must be kept.
                        Case "STYLE2_3__IGNORE_MINIMUM_LIMITS"
                            ' The ignore-minimum-limits flag is read as a boolean like the others,
                            ' and a malformed value throws.
                            xmlReader.Read()
                            STYLE2_3_IgnoreMinimumLimits = xmlReader.ReadContentAsBoolean

                        ' STYLE4 reads its sizes, text values, launch pad offsets, spacing and
                        ' guard rail settings. It has no FIRST_STRUCTURE_OFFSET tags.
                        Case "STYLE4_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_COUPON_AUTO_WIDTH"
                            xmlReader.Read()
                            STYLE4_Coupon_AutoWidth = xmlReader.ReadContentAsBoolean
                        Case "STYLE4_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The launch pad position comes as two separate values, an X offset from
                        ' the edge and a Y offset from the center, each with its own tag.
                        Case "STYLE4_LAUNCHPAD_OFFSET_X_FROM_EDGE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_LaunchPadOffset_X_FromEdge = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE4_LAUNCHPAD_OFFSET_Y_FROM_CENTER"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_LaunchPadOffset_Y_FromCenter = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The STYLE4 spacing is stored as converted, with no range check in this
                        ' method.
                        Case "STYLE4_SPACE_BETWEEN_STRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_SpaceBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The tag text must stay as spelled here to match saved files, even though
                        ' the property name differs.
                        Case "STYLE4_GAURD_RAIL_SEPARATION"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE4_Guard_Trace_Separation = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' USE_GUARD_RAILS and the separation are independent. The separation is
                        ' loaded even when the flag is False.
                        Case "STYLE4_USE_GUARD_RAILS"
                            xmlReader.Read()
                            STYLE4_Use_Guard_Rails = xmlReader.ReadContentAsBoolean


                        ' SMA1 reads sizes, text values and placement tags, but no offsets or
                        ' trace length.
                        Case "STYLE_SMA1_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_COUPON_AUTO_WIDTH"
                            xmlReader.Read()
                            STYLE_SMA1_Coupon_AutoWidth = xmlReader.ReadContentAsBoolean
                        Case "STYLE_SMA1_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA1_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA1_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA1_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The SMA1 placement tags have the same endings as STYLE2_3's:
                        ' PAD_TO_EDGE_OFFSET, SPACE_BETWEEN_STRUCTURES,
                        ' STRUCTURE_Y_OFFSET_FROM_PAD and ANGLED_TRACE_DISTANCE. There is no
                        ' placement-pattern tag for SMA1.
                        Case "STYLE_SMA1_PAD_TO_EDGE_OFFSET"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA1_PadToEdgeOffset = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_SPACE_BETWEEN_STRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA1_SpaceBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' As in STYLE2_3, this tag fills the AdditionalStructureYOffset target.
                        Case "STYLE_SMA1_STRUCTURE_Y_OFFSET_FROM_PAD"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_AdditionalStructureYOffset = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA1_ANGLED_TRACE_DISTANCE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA1_AngledTraceDistance = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The intermediate-signal-pads flag is read with the strict XML boolean
                        ' forms.
                        Case "STYLE_SMA1_INTERMEDIATE_SIGNAL_PADS"
                            xmlReader.Read()
                            STYLE_SMA1_Intermediate_Signal_Pads = xmlReader.ReadContentAsBoolean

                        ' SMA2 has none of the placement tags SMA1 reads. It reads an impedance
                        ' text offset, a first structure offset and a trace length instead, as
                        ' STYLE1 does.
                        Case "STYLE_SMA2_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA2_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA2_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_COUPON_AUTO_WIDTH"
                            xmlReader.Read()
                            STYLE_SMA2_Coupon_AutoWidth = xmlReader.ReadContentAsBoolean
                        Case "STYLE_SMA2_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA2_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA2_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA2_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_SMA2_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA2_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA2_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA2_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The impedance text offset comes as separate X and Y tags, each written
                        ' into its own member.
                        Case "STYLE_SMA2_IMPEDANCE_TEXT_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_SMA2_ImpedanceTextOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_IMPEDANCE_TEXT_OFFSET_Y"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_SMA2_ImpedanceTextOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_FIRST_STRUCTURE_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_SMA2_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_SMA2_FIRST_STRUCTURE_OFFSET_Y"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_SMA2_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The SMA2 intermediate-pads flag has its own field, apart from SMA1's.
                        Case "STYLE_SMA2_INTERMEDIATE_SIGNAL_PADS"
                            xmlReader.Read()
                            _blnStyle_SMA2_Intermediate_Signal_Pads = xmlReader.ReadContentAsBoolean
                        Case "STYLE_SMA2_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_SMA2_TraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)

                        ' RIE reads separate test and reference trace lengths, a trace angle and
                        ' zig-zag settings, besides the usual sizes.
                        Case "STYLE_RIE_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_RIE_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_RIE_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_COUPON_AUTO_WIDTH"
                            xmlReader.Read()
                            STYLE_RIE_Coupon_AutoWidth = xmlReader.ReadContentAsBoolean
                        Case "STYLE_RIE_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_RIE_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_RIE_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_RIE_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_RIE_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_SPACE_BETWEEN_STRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_RIE_SpaceBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The RIE first structure offset has both X and Y tags.
                        Case "STYLE_RIE_FIRST_STRUCTURE_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_RIE_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_FIRST_STRUCTURE_OFFSET_Y"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_RIE_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The test and reference trace lengths are independent values. This method
                        ' does not relate one to the other.
                        Case "STYLE_RIE_TEST_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_RIE_TestTraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_REFERENCE_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_RIE_ReferenceTraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The angle is stored as the converted number. For example, the text "30"
                        ' gives 30.
                        Case "STYLE_RIE_TRACE_ANGLE_DEGREES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_RIE_TraceAngle_Degrees = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_RIE_ZIGZAG_ROUTING_ON"
                            xmlReader.Read()
                            _blnStyle_RIE_ZigZag_Routing_On = xmlReader.ReadContentAsBoolean
                        ' The segment length is loaded whether or not ZIGZAG_ROUTING_ON is True.
                        Case "STYLE_RIE_ZIGZAG_ROUTING_TRACE_SEGMENT_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_RIE_ZigZag_Routing_Trace_Segment_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)

                        ' INGUN has no width or auto-width tag in this list.
                        Case "STYLE_INGUN_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_INGUN_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                            strTemp = xmlReader.ReadContentAsString
                        Case "STYLE_INGUN_SIGNAL_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_INGUN_Signal_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_INGUN_GROUND_PAD_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_INGUN_Ground_Pad_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_INGUN_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_INGUN_VIA_HOLE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            STYLE_INGUN_Via_Hole_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' Only the X of the INGUN first structure offset has a tag. This method
                        ' never sets its Y.
                        Case "STYLE_INGUN_FIRST_STRUCTURE_OFFSET_X"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_INGUN_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' INGUN has a test trace length but, unlike RIE, no reference trace length
                        ' tag.
                        Case "STYLE_INGUN_TEST_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_INGUN_TestTraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_INGUN_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_INGUN_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_INGUN_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_INGUN_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_INGUN_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_INGUN_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The show-impedance and show-tolerance flags are separate, so either can
                        ' be on without the other.
                        Case "STYLE_INGUN_IMPEDANCE_TEXT_SHOW_IMPEDANCE"
                            xmlReader.Read()
                            _blnStyle_INGUN_ImpedanceText_ShowImpedance = xmlReader.ReadContentAsBoolean
                        Case "STYLE_INGUN_IMPEDANCE_TEXT_SHOW_TOLERANCE"
                            xmlReader.Read()
                            _blnStyle_INGUN_ImpedanceText_ShowTolerance = xmlReader.ReadContentAsBoolean
                        ' This enum case reads with ReadContentAsString rather than Value, so the
                        ' reader ends on the end tag rather than the text node. Either way the
                        ' loop's next Read leaves the element behind, and matching still needs the
                        ' exact member name.
                        Case "STYLE_INGUN_INSERTION_SEQUENCE_INDICATORS"
                            xmlReader.Read()
                            ' The file stores the enum member name. Text that matches no member
                            ' keeps the current setting.
                            Dim strTemp2 As String = xmlReader.ReadContentAsString
                            ' Three members are mapped: OFF, SYMBOLS and NUMBERS. Any other text
                            ' keeps the current indicator setting.
                            Select Case strTemp2
                                Case eINGUN_INSERTION_SEQ_INDICATORS.OFF.ToString
                                    _eStyle_INGUN_Insertion_Sequence_Indicators = eINGUN_INSERTION_SEQ_INDICATORS.OFF
                                Case eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS.ToString
                                    _eStyle_INGUN_Insertion_Sequence_Indicators = eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS
                                Case eINGUN_INSERTION_SEQ_INDICATORS.NUMBERS.ToString
                                    _eStyle_INGUN_Insertion_Sequence_Indicators = eINGUN_INSERTION_SEQ_INDICATORS.NUMBERS
                            End Select
                        ' The GGB tags fill their own fields. This style has no signal pad, ground
                        ' pad or hole size tags, only the anti-pad addition.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_AUTO_WIDTH"
                            xmlReader.Read()
                            _blnStyle_ATLAS_GGB_SET2DIL_REV3_CouponAutoWidth = xmlReader.ReadContentAsBoolean
                        ' The GGB offset tags run their words together, as FIRSTSTRUCTUREOFFSETX,
                        ' unlike the FIRST_STRUCTURE_OFFSET_X form used by earlier styles. Both
                        ' spellings must stay as written.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Addition_Size = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' Spacing between structures is read through the divider list like the
                        ' other sizes.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_SpaceBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The reference-to-test pad spacing is separate from the spacing between
                        ' structures.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_Test_Pads_Spacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' GGB reads a test trace length but no separate reference trace length
                        ' tag.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The GGB text size, stroke and spacing have their own fields.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The MODE2 tag fills the Mode_Inline field, so renaming either one must
                        ' keep this pairing.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_MODE2"
                            xmlReader.Read()
                            _blnStyle_ATLAS_GGB_SET2DIL_REV3_Mode_Inline = xmlReader.ReadContentAsBoolean
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_VIA_STUB_MODE"
                            xmlReader.Read()
                            ' Only MIN_LENGTH_STUB and MAX_LENGTH_STUB are mapped for this style.
                            ' A stored OFF matches no case and leaves the current mode unchanged.
                            Select Case xmlReader.Value
                                Case eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_GGB_SET2DIL_REV3_ViaStubMode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
                                Case eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_GGB_SET2DIL_REV3_ViaStubMode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
                            End Select
                        ' The fibre weave angle is read as a single through the divider list,
                        ' while the segment count below is a strict integer. A value such as
                        ' "10.0" works here but would throw for the segment count.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Angle = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_SEGMENTS"
                            xmlReader.Read()
                            ' Any Int32 is stored as read; no range is enforced here. Non-integer
                            ' text throws.
                            _intStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments = xmlReader.ReadContentAsInt
                        ' The tag names a REF_THRU_SHORT trace width, and the value goes to
                        ' _sngStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_SHORT_TRACE_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The dual-launch flag is read apart from the Mode_Inline flag filled by
                        ' the MODE2 tag.
                        Case "STYLE_ATLAS_GGB_SET2DIL_REV3_DUAL_LAUNCH_MODE"
                            xmlReader.Read()
                            _blnStyle_ATLAS_GGB_SET2DIL_REV3_DualLaunchMode = xmlReader.ReadContentAsBoolean
                        ' SPP reads sizes, offsets, four trace lengths, spacing, text values, an
                        ' inline mode flag and a via stub mode.
                        Case "STYLE_ATLAS_SPP_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The SPP auto-width tag is STYLE_ATLAS_SPP_AUTO_WIDTH, without the
                        ' COUPON_ word that the GGB tag has.
                        Case "STYLE_ATLAS_SPP_AUTO_WIDTH"
                            xmlReader.Read()
                            _blnStyle_ATLAS_SPP_CouponAutoWidth = xmlReader.ReadContentAsBoolean
                        ' As with GGB, the offset tags run their words together.
                        Case "STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_SPP_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_SPP_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_REFERENCE_TO_TEST_PADS_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_Reference_To_Test_Spacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' SPP keeps four trace lengths: single-ended test and reference, and
                        ' differential test and reference. Each has its own tag and field.
                        Case "STYLE_ATLAS_SPP_SE_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_SE_TestTraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_SE_REFERENCE_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_SE_Reference_TraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_DIFF_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_DIFF_TestTraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_DIFF_REFERENCE_TRACE_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_DIFF_Reference_TraceLength = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The SPP spacing is stored as converted, with no range check in this
                        ' method.
                        Case "STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_SpaceBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_IMPEDANCE_TEXT_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_IMPEDANCE_TEXT_STROKE_SIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_SPP_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The tag repeats the word STYLE, as STYLE_ATLAS_SPP_STYLE_MODE_INLINE,
                        ' and files must use it exactly so.
                        Case "STYLE_ATLAS_SPP_STYLE_MODE_INLINE"
                            xmlReader.Read()
                            _blnStyle_ATLAS_SPP_Mode_Inline = xmlReader.ReadContentAsBoolean
                        Case "STYLE_ATLAS_SPP_VIA_STUB_MODE"
                            xmlReader.Read()
                            ' For this style OFF is also recognised, along with the two stub
                            ' lengths.
                            Select Case xmlReader.Value
                                Case eLOSS_VIA_STUB_MODE.OFF.ToString
                                    _eStyle_ATLAS_SPP_ViaStubMode = eLOSS_VIA_STUB_MODE.OFF
                                Case eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_SPP_ViaStubMode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
                                Case eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_SPP_ViaStubMode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
                            End Select
                        ' The STYLE_ATLAS_DELTA_L_ tags carry no 3 in their names but fill the
                        ' DELTA_L3 fields. A rename has to keep both sides in step.
                        Case "STYLE_ATLAS_DELTA_L_COUPON_LENGTH"
                            ' The DELTA_L values fill the DELTA_L3 fields, which are separate from
                            ' the DELTA_L4 ones below.
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The DELTA_L auto-width tag drops the COUPON_ word, as in SPP.
                        Case "STYLE_ATLAS_DELTA_L_AUTO_WIDTH"
                            xmlReader.Read()
                            _blnStyle_ATLAS_DELTA_L3_CouponAutoWidth = xmlReader.ReadContentAsBoolean
                        Case "STYLE_ATLAS_DELTA_L_FIRSTSTRUCTUREOFFSETX"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_DELTA_L3_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_FIRSTSTRUCTUREOFFSETY"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_DELTA_L3_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_SPACEBETWEENSTRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_SpacingBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' For this style only the 2INCH, 5INCH and 10INCH tag forms are read. The
                        ' SHORT, MED and LONG forms accepted for DELTA_L4 below are not recognised
                        ' here.
                        Case "STYLE_ATLAS_DELTA_L_TEST_TRACE_LENGTH_2INCH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_TestTraceLength_2Inch = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_TEST_TRACE_LENGTH_5INCH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_TestTraceLength_5Inch = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_TEST_TRACE_LENGTH_10INCH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_TestTraceLength_10Inch = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The fibre weave settings come as three angle and segment pairs: long,
                        ' medium and short. Angles pass through the divider list, and segment
                        ' counts are strict integers, so "4.0" would throw.
                        Case "STYLE_ATLAS_DELTA_L_FIBREWEAVE_TRACEANGLE_LONG"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_FIBREWEAVE_SEGMENTS_LONG"
                            xmlReader.Read()
                            ' The segment count is stored as read, with no range check in this
                            ' method.
                            _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Long = xmlReader.ReadContentAsInt
                        Case "STYLE_ATLAS_DELTA_L_FIBREWEAVE_TRACEANGLE_MEDIUM"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_FIBREWEAVE_SEGMENTS_MEDIUM"
                            xmlReader.Read()
                            _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Medium = xmlReader.ReadContentAsInt
                        Case "STYLE_ATLAS_DELTA_L_FIBREWEAVE_TRACEANGLE_SHORT"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_FIBREWEAVE_SEGMENTS_SHORT"
                            xmlReader.Read()
                            _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Short = xmlReader.ReadContentAsInt
                        ' The text tags for this style run their words together, as
                        ' IMPEDANCETEXTSIZE, unlike the underscored form of earlier styles.
                        Case "STYLE_ATLAS_DELTA_L_IMPEDANCETEXTSIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_IMPEDANCETEXTSTROKESIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_IMPEDANCETEXTADDITIONALCHARSPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L_VIA_STUB_MODE"
                            xmlReader.Read()
                            ' Unlike GGB, OFF is recognised here along with the two stub lengths.
                            ' Any other text keeps the current mode.
                            Select Case xmlReader.Value
                                Case eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_DELTA_L3_ViaStubMode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
                                Case eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_DELTA_L3_ViaStubMode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
                                Case eLOSS_VIA_STUB_MODE.OFF.ToString
                                    _eStyle_ATLAS_DELTA_L3_ViaStubMode = eLOSS_VIA_STUB_MODE.OFF
                            End Select
                        Case "STYLE_ATLAS_DELTA_L_2_OR_3_LINE"
                            xmlReader.Read()
                            ' Stored as read, without checking whether it is 2 or 3.
                            _intStyle_ATLAS_DELTA_L3__2OR3_LINE = xmlReader.ReadContentAsInt
                        ' DELTA_L4 fills its own L4 targets, so DELTA_L and DELTA_L4 settings in
                        ' one file do not overwrite each other.
                        Case "STYLE_ATLAS_DELTA_L4_COUPON_LENGTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_Coupon_Length = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L4_COUPON_WIDTH"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_Coupon_Width = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The L4 auto-width flag follows the strict XML boolean forms.
                        Case "STYLE_ATLAS_DELTA_L4_AUTO_WIDTH"
                            xmlReader.Read()
                            _blnStyle_ATLAS_DELTA_L4_CouponAutoWidth = xmlReader.ReadContentAsBoolean
                        ' The L4 offset tags run their words together, as DELTA_L's do.
                        Case "STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_DELTA_L4_FirstStructureOffset.X = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _pntStyle_ATLAS_DELTA_L4_FirstStructureOffset.Y = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L4_SPACEBETWEENSTRUCTURES"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_SpacingBetweenStructures = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The 2INCH, 5INCH and 10INCH tags and the SHORT, MED and LONG tags fill
                        ' the same three fields. If a file contains both forms, the one that comes
                        ' later wins.
                        Case "STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_2INCH", "STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_SHORT"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Short = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_5INCH", "STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_MED"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Medium = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_10INCH", "STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_LONG"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Long = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The L4 text tags use the joined-word form, as DELTA_L's do.
                        Case "STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_ImpedanceTextSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        Case "STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            _sngStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing = ToSingle_Fixed_Decimal(strTemp, strDividers)
                        ' The same three via stub modes as DELTA_L are recognised.
                        Case "STYLE_ATLAS_DELTA_L4_VIA_STUB_MODE"
                            xmlReader.Read()
                            Select Case xmlReader.Value
                                Case eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
                                Case eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB.ToString
                                    _eStyle_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
                                Case eLOSS_VIA_STUB_MODE.OFF.ToString
                                    _eStyle_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.OFF
                            End Select
                        ' As with DELTA_L, the line count is stored as read, without checking it
                        ' against 2 or 3, and non-integer text throws.
                        Case "STYLE_ATLAS_DELTA_L4_2_OR_3_LINE"
                            xmlReader.Read()
                            _intStyle_ATLAS_DELTA_L4__2OR3_LINE = xmlReader.ReadContentAsInt

                        ' The export A suffixes are stored as the element's text, unchanged.
                        ' Whitespace inside the element stays part of the suffix.
                        Case "GERBER_FILE_LAYER_SUFFIX"
                            xmlReader.Read()
                            GerberExport_A_Layer_Suffix = xmlReader.ReadContentAsString
                        ' Top and bottom soldermask suffixes are separate strings, and each is set
                        ' only by its own tag.
                        Case "GERBER_FILE_SOLDERMASK_TOP_SUFFIX"
                            xmlReader.Read()
                            GerberExport_A_SoldermaskUpper_Suffix = xmlReader.ReadContentAsString
                        Case "GERBER_FILE_SOLDERMASK_BOTTOM_SUFFIX"
                            xmlReader.Read()
                            GerberExport_A_SoldermaskLower_Suffix = xmlReader.ReadContentAsString
                        ' The coverlay suffixes follow the same pattern as the soldermask ones.
                        Case "GERBER_FILE_COVERLAY_TOP_SUFFIX"
                            xmlReader.Read()
                            GerberExport_A_CoverlayUpper_Suffix = xmlReader.ReadContentAsString
                        Case "GERBER_FILE_COVERLAY_BOTTOM_SUFFIX"
                            xmlReader.Read()
                            GerberExport_A_CoverlayLower_Suffix = xmlReader.ReadContentAsString
                        ' These short tags do not follow the GERBER_FILE_ pattern. They must stay
                        ' as written to match saved files.
                        Case "_IDT"
                            ' The upper and lower ident suffixes for export A come from _IDT and
                            ' _IDB. The export B ident names further down use different tags.
                            xmlReader.Read()
                            GerberExport_A_IdentUpper_Suffix = xmlReader.ReadContentAsString
                        Case "_IDB"
                            xmlReader.Read()
                            GerberExport_A_IdentLower_Suffix = xmlReader.ReadContentAsString
                        ' The drill and outline suffixes are plain strings and go through no
                        ' number parsing.
                        Case "GERBER_FILE_DRILL_SUFFIX"
                            xmlReader.Read()
                            GerberExport_A_Drills_Suffix = xmlReader.ReadContentAsString
                        Case "GERBER_FILE_OUTLINE_SUFFIX"
                            xmlReader.Read()
                            GerberExport_A_CouponOutline_Suffix = xmlReader.ReadContentAsString
                        ' The extension is stored exactly as written. No dot is added or removed
                        ' here.
                        Case "GERBER_FILE_EXTENSION"
                            xmlReader.Read()
                            GerberExport_A_FileExtension = xmlReader.ReadContentAsString

                        ' The export B values are full file names rather than suffixes, and each
                        ' is stored as the element text.
                        Case "GERBER_EXPORT_B_TOP_LAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_TopLayer_Filename = xmlReader.ReadContentAsString
                        Case "GERBER_EXPORT_B_BOTTOM_LAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_BottomLayer_Filename = xmlReader.ReadContentAsString
                        ' Inner plane and inner signal layers have separate file names.
                        Case "GERBER_EXPORT_B_INNERPLANE_LAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_InnerPlaneLayer_Filename = xmlReader.ReadContentAsString
                        ' The lowercase letter is part of the stored tag text and must be kept.
                        Case "GERBER_EXPORT_B_INNERSIGNAL_lAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_InnerSignalLayer_Filename = xmlReader.ReadContentAsString

                        ' The soldermask file names for export B are separate from the export A
                        ' suffixes.
                        Case "GERBER_EXPORT_B_SOLDERMASK_UPPER_LAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_SoldermaskUpper_Filename = xmlReader.ReadContentAsString
                        Case "GERBER_EXPORT_B_SOLDERMASK_LOWER_LAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_SoldermaskLower_Filename = xmlReader.ReadContentAsString
                        ' The coverlay file names follow the soldermask pattern.
                        Case "GERBER_EXPORT_B_COVERLAY_UPPER_LAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_CoverlayUpper_Filename = xmlReader.ReadContentAsString
                        Case "GERBER_EXPORT_B_COVERLAY_LOWER_LAYER_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_CoverlayLower_Filename = xmlReader.ReadContentAsString
                        ' IDENT_TOP and IDENT_BOTTOM fill the export B ident file names. They are
                        ' distinct from the _IDT and _IDB tags used for export A.
                        Case "IDENT_TOP"
                            xmlReader.Read()
                            GerberExport_B_IdentUpper_Filename = xmlReader.ReadContentAsString
                        Case "IDENT_BOTTOM"
                            xmlReader.Read()
                            GerberExport_B_IdentLower_Filename = xmlReader.ReadContentAsString
                        ' The outline and drill file names are stored verbatim, like the other
                        ' export B names.
                        Case "GERBER_EXPORT_B_COUPON_OUTLINE_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_CouponOutline_Filename = xmlReader.ReadContentAsString
                        Case "GERBER_EXPORT_B_DRILLS_FILENAME"
                            xmlReader.Read()
                            GerberExport_B_Drills_Filename = xmlReader.ReadContentAsString
                        ' Strict XML boolean parsing applies here too. A malformed value ends the
                        ' read.
                        Case "GERBER_EXPORT_B_USE_FILE_EXTENSION"
                            xmlReader.Read()
                            GerberExport_B_UseFileExension = xmlReader.ReadContentAsBoolean
                        ' The extension is loaded whatever GERBER_EXPORT_B_USE_FILE_EXTENSION
                        ' holds.
                        Case "GERBER_EXPORT_B_FILE_EXTENSION"
                            xmlReader.Read()
                            GerberExport_B_FileExtension = xmlReader.ReadContentAsString
                        ' The soldermask pad oversize goes through the divider list and gets no
                        ' range check in this method.
                        Case "SOLDERMASK_PADS_OVERSIZE"
                            xmlReader.Read()
                            strTemp = xmlReader.ReadContentAsString
                            ' After this last case the loop goes on to the next node. If the
                            ' closing COUPON_PROPERTIES tag never comes, Read returns False at the
                            ' end of input and the loop ends there, followed by the same Close.
                            Soldermask_Pad_Oversize = ToSingle_Fixed_Decimal(strTemp, strDividers)
                    End Select
                Else
                    ' Reading stops at the section's own end tag. Nothing after it is read,
                    ' because the reader is closed next.
                    If xmlReader.Name = "COUPON_PROPERTIES" Then
                        'End of COUPON_PROPERTIES property section
                        Exit Do
                    End If
                End If

            Loop
            'close file
            xmlReader.Close()

        Catch ex As Exception
            ' The exception is shown to the user and is not rethrown. The caller continues with
            ' whatever was assigned before the failing element.
            MsgBox(_locStringResource.GetString("STR_ERROR_READING_CONFIG_FILE") & vbCrLf & ex.ToString)
            ' The reader is closed on the error path as well, so it is closed on every exit from
            ' this method.
            xmlReader.Close()
        End Try
    End Sub


End Class
