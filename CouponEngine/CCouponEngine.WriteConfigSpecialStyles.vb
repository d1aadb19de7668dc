' Saves the settings of several coupon styles as XML, with one private routine per style. Each
' routine appends a flat run of leaf elements to a writer that the caller supplies. Every setting
' uses the same three calls: open an element named for the setting, write the current field or
' property value as its content, then close it with a full end tag. No routine writes a wrapper
' element or a document header, or flushes or closes the writer, so the caller owns the writer's
' state and decides where each style's block lands. Element order follows statement order, and a
' reader has to match the exact element names written here, which often differ from the names of
' the fields they come from.
Option Strict On
Option Explicit On

Imports System.io
Imports System.Xml
Imports System.text
Imports System.Math

Imports Metrics


Imports StringTools

Imports System.Drawing.Imaging

Imports StackLayerData

Partial Public Class CCouponEngine

#Region " Configuration data "


#Region " Methods "

    ''' <summary>
    ''' Writes the INGUN style block as sibling elements at the writer's current position. The
    ''' writer is taken ByRef but never reassigned, so every element goes to the caller's own
    ''' writer. Unlike the other styles here, this block stores no coupon width or auto-width flag,
    ''' and only one axis of its first-structure offset.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_INGUN(ByRef a_xmlwriter As XmlTextWriter)
        ' WriteFullEndElement always produces a separate closing tag rather than the short
        ' self-closing form, so every setting appears as an open and close pair.
        a_xmlwriter.WriteStartElement("STYLE_INGUN_COUPON_LENGTH")
        ' For numeric values, WriteValue formats through XmlConvert, so the text does not depend
        ' on the current culture. For example, one and a half is written as 1.5 even where the
        ' local decimal separator is a comma.
        a_xmlwriter.WriteValue(STYLE_INGUN_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_INGUN_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_INGUN_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_INGUN_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_INGUN_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE_INGUN_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_INGUN_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE_INGUN_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        'First Structure X Offset:
        a_xmlwriter.WriteStartElement("STYLE_INGUN_FIRST_STRUCTURE_OFFSET_X")
        ' Only the X component of this point is saved, so whatever its Y holds at call time is not
        ' persisted by this routine.
        a_xmlwriter.WriteValue(_pntStyle_INGUN_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        '_sngStyle_INGUN_TestTraceLength
        a_xmlwriter.WriteStartElement("STYLE_INGUN_TEST_TRACE_LENGTH")
        ' The value is the backing field itself rather than a property, so any logic a property
        ' getter might add does not apply here.
        a_xmlwriter.WriteValue(_sngStyle_INGUN_TestTraceLength)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Size:
        a_xmlwriter.WriteStartElement("STYLE_INGUN_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_INGUN_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Stroke Size:
        a_xmlwriter.WriteStartElement("STYLE_INGUN_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_INGUN_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Additional Char Spacing
        a_xmlwriter.WriteStartElement("STYLE_INGUN_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle_INGUN_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_INGUN_IMPEDANCE_TEXT_SHOW_IMPEDANCE")
        ' A Boolean passed to WriteValue becomes the lowercase XML text true or false, so a reader
        ' of this element and of every other flag element here must accept those forms.
        a_xmlwriter.WriteValue(_blnStyle_INGUN_ImpedanceText_ShowImpedance)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_INGUN_IMPEDANCE_TEXT_SHOW_TOLERANCE")
        ' The show-tolerance flag is stored separately from the show-impedance flag, so both
        ' states survive a round trip independently.
        a_xmlwriter.WriteValue(_blnStyle_INGUN_ImpedanceText_ShowTolerance)
        a_xmlwriter.WriteFullEndElement()

        'Insertion Sequence Indicators:
        a_xmlwriter.WriteStartElement("STYLE_INGUN_INSERTION_SEQUENCE_INDICATORS")
        ' The enum is written by its member name through ToString rather than by its number.
        ' Renaming a member therefore changes the text in newly written files, and a value with no
        ' named member comes out as digits.
        a_xmlwriter.WriteValue(_eStyle_INGUN_Insertion_Sequence_Indicators.ToString)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the SMA1 style block in the same flat form. It mixes STYLE_SMA1 properties and
    ''' underscore-prefixed backing fields, and serializes each one by whatever it holds when the
    ''' call is made.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_SMA1(ByRef a_xmlwriter As XmlTextWriter)

        'Coupon Length:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_COUPON_LENGTH")
        a_xmlwriter.WriteValue(STYLE_SMA1_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        'Coupon Width:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_COUPON_WIDTH")
        ' The explicit width is stored whatever the auto-width flag in the next element says, so
        ' both are always present together.
        a_xmlwriter.WriteValue(STYLE_SMA1_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        'Coupon Auto Width
        a_xmlwriter.WriteStartElement("STYLE_SMA1_COUPON_AUTO_WIDTH")
        ' The auto-width setting is written as true or false text, next to the width it may
        ' override.
        a_xmlwriter.WriteValue(STYLE_SMA1_Coupon_AutoWidth)
        a_xmlwriter.WriteFullEndElement()

        'Signal Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA1_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        'Ground Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA1_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        'Anti Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA1_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        'Via Hole Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA1_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_SMA1_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Stroke Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_SMA1_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Additional Char Spacing
        a_xmlwriter.WriteStartElement("STYLE_SMA1_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle_SMA1_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        'Pad To Edge Offset
        a_xmlwriter.WriteStartElement("STYLE_SMA1_PAD_TO_EDGE_OFFSET")
        ' The pad-to-edge offset and the space between structures are written only in the SMA1
        ' block. The SMA2 routine below has no elements for them.
        a_xmlwriter.WriteValue(_sngStyle_SMA1_PadToEdgeOffset)
        a_xmlwriter.WriteFullEndElement()

        'Space between structures..
        a_xmlwriter.WriteStartElement("STYLE_SMA1_SPACE_BETWEEN_STRUCTURES")
        a_xmlwriter.WriteValue(_sngStyle_SMA1_SpaceBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        'Additional Structure Y Offset..
        a_xmlwriter.WriteStartElement("STYLE_SMA1_STRUCTURE_Y_OFFSET_FROM_PAD")
        ' The element name speaks of an offset from the pad, while the value comes from the
        ' additional structure Y offset property, so a reader has to key on this exact element
        ' name.
        a_xmlwriter.WriteValue(STYLE_SMA1_AdditionalStructureYOffset)
        a_xmlwriter.WriteFullEndElement()

        'Angled Trace Distance:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_ANGLED_TRACE_DISTANCE")
        ' The angled trace distance is read from a property, unlike the neighbouring underscore
        ' fields, so it is serialized through that property's getter.
        a_xmlwriter.WriteValue(STYLE_SMA1_AngledTraceDistance)
        a_xmlwriter.WriteFullEndElement()

        'Intermediate Signal Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA1_INTERMEDIATE_SIGNAL_PADS")
        ' Whatever the comment above suggests, the value written here is a Boolean flag, so the
        ' element content is true or false rather than a size.
        a_xmlwriter.WriteValue(_blnStyle_SMA1_Intermediate_Signal_Pads)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the SMA2 style block. Its first part matches SMA1, then it adds an impedance text
    ''' offset and a first-structure offset as split X and Y pairs, and ends with a trace length.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_SMA2(ByRef a_xmlwriter As XmlTextWriter)

        'Coupon Length:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_COUPON_LENGTH")
        a_xmlwriter.WriteValue(STYLE_SMA2_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        'Coupon Width:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_COUPON_WIDTH")
        a_xmlwriter.WriteValue(STYLE_SMA2_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        'Coupon Auto Width
        a_xmlwriter.WriteStartElement("STYLE_SMA2_COUPON_AUTO_WIDTH")
        a_xmlwriter.WriteValue(STYLE_SMA2_Coupon_AutoWidth)
        a_xmlwriter.WriteFullEndElement()

        'Signal Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA2_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        'Ground Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA2_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        'Anti Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA2_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        'Via Hole Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE_SMA2_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_SMA2_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Stroke Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_SMA2_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Additional Char Spacing
        a_xmlwriter.WriteStartElement("STYLE_SMA2_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle_SMA2_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Offset X
        a_xmlwriter.WriteStartElement("STYLE_SMA2_IMPEDANCE_TEXT_OFFSET_X")
        ' The point is split into two elements, X first and then Y, so a reader must rebuild it
        ' from the pair. For an offset of (3, 4), this element holds 3 and the next holds 4.
        a_xmlwriter.WriteValue(_pntStyle_SMA2_ImpedanceTextOffset.X)
        a_xmlwriter.WriteFullEndElement()

        'Impedance Text Offset Y,
        a_xmlwriter.WriteStartElement("STYLE_SMA2_IMPEDANCE_TEXT_OFFSET_Y")
        a_xmlwriter.WriteValue(_pntStyle_SMA2_ImpedanceTextOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        'First Structure Offset X,
        a_xmlwriter.WriteStartElement("STYLE_SMA2_FIRST_STRUCTURE_OFFSET_X")
        ' The first-structure offset follows the same split, X before Y, right after the text
        ' offset pair.
        a_xmlwriter.WriteValue(_pntStyle_SMA2_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        'First Structure Offset Y,
        a_xmlwriter.WriteStartElement("STYLE_SMA2_FIRST_STRUCTURE_OFFSET_Y")
        a_xmlwriter.WriteValue(_pntStyle_SMA2_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()


        'Intermediate Signal Pad Size:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_INTERMEDIATE_SIGNAL_PADS")
        ' This is a true or false flag despite the size wording in the comment above, and it uses
        ' an element name of its own, separate from the SMA1 flag.
        a_xmlwriter.WriteValue(_blnStyle_SMA2_Intermediate_Signal_Pads)
        a_xmlwriter.WriteFullEndElement()

        'Trace Length:
        a_xmlwriter.WriteStartElement("STYLE_SMA2_TRACE_LENGTH")
        ' The trace length comes last in this block, so any reader that depends on element order
        ' sees it after the intermediate pads flag.
        a_xmlwriter.WriteValue(_sngStyle_SMA2_TraceLength)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the ATLAS_GGB_SET2DIL_REV3 block: coupon size and auto width, the first-structure
    ''' offset pair, spacing and trace settings, impedance text settings, mode flags, the via stub
    ''' mode, fibre weave parameters, a reference trace width and a dual launch flag.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_ATLAS_GGB_SET2DIL_REV3(ByRef a_xmlwriter As XmlTextWriter)

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_WIDTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_AUTO_WIDTH")
        ' The auto-width flag is stored next to the explicit width, and neither element depends on
        ' the other's value.
        a_xmlwriter.WriteValue(_blnStyle_ATLAS_GGB_SET2DIL_REV3_CouponAutoWidth)
        a_xmlwriter.WriteFullEndElement()

        ' These offset element names run the words together with no underscores, unlike most other
        ' elements in this block, so the exact spelling has to be kept when reading them back.
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING")
        ' Here the field and element names agree on the pads wording. In the SPP block below the
        ' field name drops it, but the element name keeps it.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_Test_Pads_Spacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_SpaceBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_MODE2")
        ' The element is named MODE2, but it holds the inline mode flag, so the element name is
        ' the only link between stored text and field.
        a_xmlwriter.WriteValue(_blnStyle_ATLAS_GGB_SET2DIL_REV3_Mode_Inline)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_VIA_STUB_MODE")
        ' The via stub mode is written by enum member name, the same as the INGUN indicator, so
        ' its text follows the enum's member names.
        a_xmlwriter.WriteValue(_eStyle_ATLAS_GGB_SET2DIL_REV3_ViaStubMode.ToString)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE")
        ' The fibre weave angle and the segment count that follows are written as two separate
        ' elements, angle first. Nothing here checks either one's range, so whatever the fields
        ' hold is stored.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Angle)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_SEGMENTS")
        ' The segment count is an integer field, so WriteValue writes it as whole-number text with
        ' no decimal part.
        a_xmlwriter.WriteValue(_intStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_SHORT_TRACE_WIDTH")
        ' The element name mentions a short trace width, while the value comes from the
        ' reference-through trace width field. A reader must use the element name as written.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_GGB_SET2DIL_REV3_DUAL_LAUNCH_MODE")
        ' The dual launch flag closes the block as true or false text.
        a_xmlwriter.WriteValue(_blnStyle_ATLAS_GGB_SET2DIL_REV3_DualLaunchMode)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the ATLAS_SPP block. Unlike the GGB block, it keeps separate test and reference trace
    ''' lengths for single-ended and differential structures, and it has no fibre weave or dual
    ''' launch settings.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_ATLAS_SPP(ByRef a_xmlwriter As XmlTextWriter)

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_COUPON_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_COUPON_WIDTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        ' This element name is AUTO_WIDTH without COUPON in it, unlike the GGB block's auto-width
        ' element, so the two styles do not share element naming.
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_AUTO_WIDTH")
        a_xmlwriter.WriteValue(_blnStyle_ATLAS_SPP_CouponAutoWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_SPP_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_SPP_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_REFERENCE_TO_TEST_PADS_SPACING")
        ' The element name says test pads spacing, while the field name drops the word pads. The
        ' stored name is the element's.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_Reference_To_Test_Spacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_SE_TRACE_LENGTH")
        ' The single-ended test and reference lengths come first, then the differential pair, so
        ' the four trace lengths sit in that fixed order.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_SE_TestTraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_SE_REFERENCE_TRACE_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_SE_Reference_TraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_DIFF_TRACE_LENGTH")
        ' The differential test trace length gets its own element, separate from the single-ended
        ' one above.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_DIFF_TestTraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_DIFF_REFERENCE_TRACE_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_DIFF_Reference_TraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_SpaceBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_STYLE_MODE_INLINE")
        ' Here the inline mode flag is stored under a name that includes STYLE_MODE_INLINE, not
        ' under MODE2 as in the GGB block.
        a_xmlwriter.WriteValue(_blnStyle_ATLAS_SPP_Mode_Inline)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_SPP_VIA_STUB_MODE")
        ' The via stub mode is again written as an enum member name through ToString.
        a_xmlwriter.WriteValue(_eStyle_ATLAS_SPP_ViaStubMode.ToString)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the ATLAS_DELTA_L3 block. Every element name uses the STYLE_ATLAS_DELTA_L prefix
    ''' without the 3 that the field names carry. The block stores three fixed-length test traces
    ''' and three fibre weave angle and segment pairs, one for each of long, medium and short.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_ATLAS_DELTA_L3(ByRef a_xmlwriter As XmlTextWriter)

        ' Element names drop the 3 from the field names, so the reader's names must match this
        ' prefix and not the field naming.
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_COUPON_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_COUPON_WIDTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_AUTO_WIDTH")
        a_xmlwriter.WriteValue(_blnStyle_ATLAS_DELTA_L3_CouponAutoWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIRSTSTRUCTUREOFFSETX")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_DELTA_L3_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIRSTSTRUCTUREOFFSETY")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_DELTA_L3_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_SPACEBETWEENSTRUCTURES")
        ' The field says spacing while the element says space between structures, matching the
        ' element naming used by the other ATLAS blocks.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_SpacingBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_TEST_TRACE_LENGTH_2INCH")
        ' Each of the three test trace lengths is stored in its own element, named for its length
        ' class, so all three are always present.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_TestTraceLength_2Inch)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_TEST_TRACE_LENGTH_5INCH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_TestTraceLength_5Inch)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_TEST_TRACE_LENGTH_10INCH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_TestTraceLength_10Inch)
        a_xmlwriter.WriteFullEndElement()

        'Fibreweave parameters for the long segments.
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIBREWEAVE_TRACEANGLE_LONG")
        ' Each fibre weave length class writes its angle and then its segment count, in the order
        ' long, medium, short.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIBREWEAVE_SEGMENTS_LONG")
        a_xmlwriter.WriteValue(_intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Long)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIBREWEAVE_TRACEANGLE_MEDIUM")
        ' The medium pair follows the same angle-then-segments order as the long pair.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIBREWEAVE_SEGMENTS_MEDIUM")
        a_xmlwriter.WriteValue(_intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Medium)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIBREWEAVE_TRACEANGLE_SHORT")
        ' The short pair comes last of the three, with its segment count written as an integer.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_FIBREWEAVE_SEGMENTS_SHORT")
        a_xmlwriter.WriteValue(_intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Short)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_IMPEDANCETEXTSIZE")
        ' The impedance text element names here join the words with no underscores, unlike the
        ' matching elements in the other style blocks.
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_IMPEDANCETEXTSTROKESIZE")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_IMPEDANCETEXTADDITIONALCHARSPACING")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        'Style Atlas: Via Stub Mode:
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_VIA_STUB_MODE")
        ' The via stub mode is written by enum member name, the same as in the other ATLAS blocks.
        a_xmlwriter.WriteValue(_eStyle_ATLAS_DELTA_L3_ViaStubMode.ToString)
        a_xmlwriter.WriteFullEndElement()

        'Style Atlas: Line Mode
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L_2_OR_3_LINE")
        ' This integer goes through ToString before WriteValue, so it is written as plain text. A
        ' value of 3 is stored as 3, and nothing here limits it to the two or three the element
        ' name suggests.
        a_xmlwriter.WriteValue(_intStyle_ATLAS_DELTA_L3__2OR3_LINE.ToString)
        a_xmlwriter.WriteFullEndElement()

    End Sub

#End Region

#End Region

End Class
