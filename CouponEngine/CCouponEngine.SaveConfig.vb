' Saves the coupon engine's configuration as an XML file, and holds a helper that parses numbers
' using decimal separators chosen by the caller. SaveConfigProperties opens an XmlTextWriter on
' the given path, writes the XML declaration and hands the writer to WriteConfigContent.
' WriteConfigContent opens a single COUPON_PROPERTIES root element and calls the section writers
' in a fixed order: global settings first, then one routine per coupon style, then the export
' section. Each section writer shown here adds one flat child element per setting, read from the
' class's fields and properties, so the element order in the file follows that call order. The
' section writers only add elements; SaveConfigProperties ends the document and closes the file.
Imports System.Xml
Imports System.Text
Imports System.Math
Imports Microsoft.VisualBasic.FileIO.FileSystem


Partial Public Class CCouponEngine


    ''' <summary>
    ''' Parses a Single using a decimal separator fixed by the caller rather than by the user's
    ''' culture. With no separators given, the current culture's number format is used unchanged.
    ''' Otherwise the first separator becomes the decimal mark, every later one is rewritten into it
    ''' in the input, and the parse uses the adjusted format. Example with separators "." and ",":
    ''' the input "1,5" becomes "1.5" and parses to 1.5. Text that cannot be read makes Single.Parse
    ''' throw, and nothing here catches it.
    ''' </summary>
    Private Function ToSingle_Fixed_Decimal(ByVal stringNum As String, ByVal ParamArray decimalSeparators As String()) As Single
        ' A newly constructed NumberFormatInfo starts with invariant defaults, "." for decimals
        ' and "," for groups, and only the separators assigned below change that.
        Dim numfi As New System.Globalization.NumberFormatInfo
        Dim intDecSepCnt As Integer

        ' A ParamArray called with no extra arguments arrives as an empty array, so this branch
        ' handles the plain one-argument call.
        If decimalSeparators.Length = 0 Then
            numfi = System.Globalization.CultureInfo.CurrentCulture.NumberFormat
        Else
            numfi.NumberDecimalSeparator = decimalSeparators(0)
            ' Each pass compares the group and currency separators with the current listed
            ' separator. A match keeps the separator and a mismatch replaces it with placeholder
            ' text, and the next pass compares against whatever the previous pass left. With "."
            ' and ",", the default "," group separator fails the first test and becomes the
            ' placeholder, so a comma is no longer accepted as a thousands mark.
            For intDecSepCnt = 0 To UBound(decimalSeparators)
                If numfi.NumberGroupSeparator = decimalSeparators(intDecSepCnt) Then
                    numfi.NumberGroupSeparator = decimalSeparators(intDecSepCnt)
                Else
                    numfi.NumberGroupSeparator = "N/A1"
                End If
                If numfi.CurrencyGroupSeparator = decimalSeparators(intDecSepCnt) Then
                    numfi.CurrencyGroupSeparator = decimalSeparators(intDecSepCnt)
                Else
                    numfi.CurrencyGroupSeparator = "N/A2"
                End If
                If numfi.CurrencyDecimalSeparator = decimalSeparators(intDecSepCnt) Then
                    numfi.CurrencyDecimalSeparator = decimalSeparators(intDecSepCnt)
                Else
                    numfi.CurrencyDecimalSeparator = "N/A3"
                End If


                ' Index 0 is already the decimal mark, so only the other separators are replaced.
                ' Input that uses an alternate separator both for thousands and for decimals, such
                ' as "1,234,5" with "." and ",", becomes "1.234.5" and then fails to parse.
                If intDecSepCnt > 0 Then
                    stringNum = stringNum.Replace(decimalSeparators(intDecSepCnt), decimalSeparators(0))
                End If
            Next
        End If

        ' Single.Parse with a format provider accepts surrounding white space, a sign, an exponent
        ' and the provider's group separator, and throws on Nothing or on text it cannot read.
        Return Single.Parse(stringNum, numfi)
    End Function

    ''' <summary>
    ''' Writes the whole configuration to a_strFileName and replaces any existing file. The writer
    ''' is created before the Try, so a path that cannot be opened sends its exception to the
    ''' caller. Failures during writing are instead reported with a message box and are not
    ''' rethrown.
    ''' </summary>
    Public Sub SaveConfigProperties(ByVal a_strFileName As String)

        '##### Open a stream writer and write XML-data.
        Dim xmlWriter As XmlTextWriter

        ' Passing Nothing as the encoding makes XmlTextWriter write UTF-8 and leave the encoding
        ' attribute out of the declaration.
        xmlWriter = New XmlTextWriter(a_strFileName, Nothing)

        Try
            ' The declaration has to come first, because WriteStartDocument is only valid before
            ' any other node has been written.
            xmlWriter.WriteStartDocument()

            xmlWriter.Formatting = Formatting.Indented

            ' All configuration elements come from WriteConfigContent; this method adds only the
            ' declaration, indentation and file handling around it.
            WriteConfigContent(xmlWriter)

            ' WriteEndDocument closes any element still open. Close then flushes the buffered text
            ' and releases the file, and until Close runs part of the output may exist only in
            ' memory.
            xmlWriter.WriteEndDocument()
            xmlWriter.Close()

        Catch exp As Exception
            ' The message comes from the localized string table and the exception details are not
            ' shown. Whatever was written before the failure stays in the file, because nothing
            ' here removes it.
            MsgBox(_locStringResource.GetString("STR_CONFIG_FILE_NOT_SAVED"))
            If xmlWriter Is Nothing = False Then
                ' The message above already reports the failure, so errors while flushing or
                ' closing are not passed on.
                Try
                    xmlWriter.Flush()
                Catch
                End Try
                Try
                    xmlWriter.Close()
                Catch
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the configuration as one COUPON_PROPERTIES element and returns with the writer just
    ''' after it, so the writer must be at a point where a new element may start. The calls below
    ''' run in a fixed order, and that order is the order of the elements in the file. The sections
    ''' in this file add only flat child elements and leave the root open for the next section.
    ''' </summary>
    Public Sub WriteConfigContent(ByRef a_xmlwriter As XmlTextWriter)

        a_xmlwriter.WriteStartElement("COUPON_PROPERTIES")

        WriteConfigContent_Global(a_xmlwriter)

        WriteConfigContent_STYLE1(a_xmlwriter)
        WriteConfigContent_STYLE1M(a_xmlwriter)
        WriteConfigContent_STYLE2_3(a_xmlwriter)
        WriteConfigContent_STYLE4(a_xmlwriter)

        WriteConfigContent_STYLE_SMA1(a_xmlwriter)
        WriteConfigContent_STYLE_SMA2(a_xmlwriter)
        WriteConfigContent_STYLE_RIE(a_xmlwriter)
        WriteConfigContent_STYLE_INGUN(a_xmlwriter)
        WriteConfigContent_STYLE_ATLAS_GGB_SET2DIL_REV3(a_xmlwriter)
        WriteConfigContent_STYLE_ATLAS_SPP(a_xmlwriter)
        WriteConfigContent_STYLE_ATLAS_DELTA_L3(a_xmlwriter)
        WriteConfigContent_STYLE_ATLAS_DELTA_L4(a_xmlwriter)
        WriteConfigContent_GerberExport(a_xmlwriter)

        ' This closes whatever element is currently open, so every section must balance its own
        ' start and end calls. Otherwise the root would stay open while a section's element was
        ' closed in its place.
        a_xmlwriter.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Writes the settings shared by all coupon styles, one element per value with no attributes.
    ''' WriteValue formats Single and Boolean values through XmlConvert, so numbers always use "."
    ''' as the decimal mark and flags appear as true or false, whatever the user's culture.
    ''' </summary>
    Private Sub WriteConfigContent_Global(ByRef a_xmlwriter As XmlTextWriter)

        ' Language and units are stored as the text their ToString returns, not as numbers, so a
        ' reader must convert that text back into the value.
        a_xmlwriter.WriteStartElement("LANGUAGE")
        a_xmlwriter.WriteValue(_language.ToString)
        ' WriteFullEndElement always writes a separate closing tag. An empty value, such as an
        ' empty user coupon text, therefore still gives an opening and closing tag pair instead of
        ' a self-closing element.
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("UNITS")
        a_xmlwriter.WriteValue(_units.ToString)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("USER_COUPON_TEXT")
        a_xmlwriter.WriteValue(_strUserCouponText)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("USER_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngUserCouponTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("USER_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngUserCouponTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("USER_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngUserCouponTextAdditionalCharacterSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("SHOW_IMP_TOL_IN_TEXT")
        a_xmlwriter.WriteValue(_blnDisplayImpedanceTolerance)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("ALL_TEXT_ON_UPPER_SURFACELAYER_ON")
        a_xmlwriter.WriteValue(_blnAllText_On_UpperSurfaceLayer_On)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("ALL_TEXT_ON_LOWER_SURFACELAYER_ON")
        a_xmlwriter.WriteValue(_blnAllText_On_LowerSurfaceLayer_On)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("TEXT_RENDER_MODE")
        ' This value is passed to WriteValue directly rather than through ToString, so its text
        ' follows from the field's type and need not match the form of LANGUAGE, UNITS or
        ' COPPER_THIEVING_PADSHAPE.
        a_xmlwriter.WriteValue(_eText_RenderMode)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("COPPER_THIEVING_PADSHAPE")
        a_xmlwriter.WriteValue(_eCopperThievingPadShape.ToString)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("COPPER_THIEVING_PADSIZE")
        a_xmlwriter.WriteValue(_sngCopperThievingPadSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("COPPER_THIEVING_SPACING")
        a_xmlwriter.WriteValue(_sngCopperThievingSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("COPPER_THIEVING_MIN_CLEARANCE")
        a_xmlwriter.WriteValue(_sngCopperThievingMinClearance)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("COPPER_THIEVING_ON")
        a_xmlwriter.WriteValue(_blnCopperThievingOn)
        a_xmlwriter.WriteFullEndElement()

        ' Element names are written exactly as spelled here, and the name is the key found in the
        ' file, so changing any spelling, this one included, changes what a reader has to look
        ' for.
        a_xmlwriter.WriteStartElement("COPPER_THIEVING_ALTERNATING_PATTEN")
        a_xmlwriter.WriteValue(_blnCopperThieving_Alternating_Pattern)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("COPPER_THIEVING_APPLY_TO_ALL_LAYERS")
        a_xmlwriter.WriteValue(_blnCopperThieving_Apply_All_Layers)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("COUPON_OUTLINE_THICKNESS")
        ' This value is read through the CouponOutlineThickness property rather than a field, so
        ' any logic in its getter runs during the save.
        a_xmlwriter.WriteValue(Me.CouponOutlineThickness)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("POWER_PLANE_EDGE_CUTBACK")
        a_xmlwriter.WriteValue(_sngPowerPlane_Edge_Cutback)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the STYLE1 settings, each element carrying a STYLE1_ prefix. Coupon size, pad and
    ''' hole values are read through properties, while spacing, coplanar, trace and text values come
    ''' directly from fields. Each point offset is split into an _X and a _Y element.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE1(ByRef a_xmlwriter As XmlTextWriter)
        a_xmlwriter.WriteStartElement("STYLE1_COUPON_LENGTH")
        a_xmlwriter.WriteValue(STYLE1_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_COUPON_WIDTH")
        a_xmlwriter.WriteValue(STYLE1_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_COUPON_AUTO_WIDTH")
        a_xmlwriter.WriteValue(STYLE1_Coupon_AutoWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE1_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE1_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE1_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE1_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_SPACE_BETWEEN_STRUCTURES")
        a_xmlwriter.WriteValue(_sngStyle1_SpaceBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_COPLANAR_WAVEGUIDE_WIDTH")
        a_xmlwriter.WriteValue(_sngStyle1_CoplanarWaveguideWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_COPLANAR_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1_CoplanarGroundPadSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_COPLANAR_GROUND_HOLE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1_CoplanarGroundHoleSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_FIRST_STRUCTURE_OFFSET_X")
        ' The offset point becomes two sibling elements, X first, and a reader has to rebuild the
        ' point from both.
        a_xmlwriter.WriteValue(_pntStyle1_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_FIRST_STRUCTURE_OFFSET_Y")
        a_xmlwriter.WriteValue(_pntStyle1_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_TRACE_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle1_TraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_IMPEDANCE_TEXT_OFFSET_X")
        a_xmlwriter.WriteValue(_pntStyle1_ImpedanceTextOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_IMPEDANCE_TEXT_OFFSET_Y")
        a_xmlwriter.WriteValue(_pntStyle1_ImpedanceTextOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle1_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS")
        ' Both inner-layer text flags are read through properties, so any getter logic applies to
        ' what gets saved.
        a_xmlwriter.WriteValue(Me.STYLE1_ShowImpedanceTextOnInnerLayers)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY")
        a_xmlwriter.WriteValue(Me.STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly)
        a_xmlwriter.WriteFullEndElement()
    End Sub

    ''' <summary>
    ''' Writes the STYLE1M settings under a STYLE1M_ prefix, using the same element pattern as the
    ''' STYLE1 section for pads, first-structure offset, trace length and impedance text. The
    ''' spacing element here is between coupons rather than between structures.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE1M(ByRef a_xmlwriter As XmlTextWriter)
        a_xmlwriter.WriteStartElement("STYLE1M_COUPON_LENGTH")
        a_xmlwriter.WriteValue(STYLE1M_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE1M_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE1M_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE1M_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE1M_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_SPACE_BETWEEN_COUPONS")
        a_xmlwriter.WriteValue(_sngStyle1M_SpaceBetweenCoupons)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_COPLANAR_WAVEGUIDE_WIDTH")
        a_xmlwriter.WriteValue(_sngStyle1_CoplanarWaveguideWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_COPLANAR_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1_CoplanarGroundPadSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_COPLANAR_GROUND_HOLE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1_CoplanarGroundHoleSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_FIRST_STRUCTURE_OFFSET_X")
        a_xmlwriter.WriteValue(_pntStyle1M_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_FIRST_STRUCTURE_OFFSET_Y")
        a_xmlwriter.WriteValue(_pntStyle1M_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_TRACE_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle1M_TraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_IMPEDANCE_TEXT_OFFSET_X")
        a_xmlwriter.WriteValue(_pntStyle1M_ImpedanceTextOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_IMPEDANCE_TEXT_OFFSET_Y")
        a_xmlwriter.WriteValue(_pntStyle1M_ImpedanceTextOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1M_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle1M_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle1M_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS")
        a_xmlwriter.WriteValue(Me.STYLE1M_ShowImpedanceTextOnInnerLayers)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE1M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY")
        a_xmlwriter.WriteValue(Me.STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly)
        a_xmlwriter.WriteFullEndElement()
    End Sub

    ''' <summary>
    ''' Writes the style 2/3 settings under a STYLE2_3_ prefix. Element names and source members do
    ''' not always match: STYLE2_3_STRUCTURE_Y_OFFSET_FROM_PAD holds
    ''' STYLE2_3_AdditionalStructureYOffset. When tracing a value to its reader, search by the
    ''' element name.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE2_3(ByRef a_xmlwriter As XmlTextWriter)
        a_xmlwriter.WriteStartElement("STYLE2_3_COUPON_LENGTH")
        a_xmlwriter.WriteValue(STYLE2_3_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_COUPON_WIDTH")
        a_xmlwriter.WriteValue(STYLE2_3_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_COUPON_AUTO_WIDTH")
        a_xmlwriter.WriteValue(STYLE2_3_Coupon_AutoWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE2_3_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE2_3_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE2_3_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE2_3_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(_sngStyle2_3_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(_sngStyle2_3_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS")
        a_xmlwriter.WriteValue(Me.STYLE2_3_ShowImpedanceTextOnInnerLayers)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY")
        a_xmlwriter.WriteValue(Me.STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(_sngStyle2_3_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_PAD_TO_EDGE_OFFSET")
        a_xmlwriter.WriteValue(_sngStyle2_3_PadToEdgeOffset)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_SPACE_BETWEEN_STRUCTURES")
        a_xmlwriter.WriteValue(_sngStyle2_3_SpaceBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_STRUCTURE_Y_OFFSET_FROM_PAD")
        a_xmlwriter.WriteValue(Me.STYLE2_3_AdditionalStructureYOffset)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_ANGLED_TRACE_DISTANCE")
        a_xmlwriter.WriteValue(Me.STYLE2_3_AngledTraceDistance)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE2_3_STRUCTURE_PLACEMENT_PATTERN")
        ' The placement pattern is passed as it is, so its text in the file depends on the
        ' property's type.
        a_xmlwriter.WriteValue(Me.STYLE2_3_StructurePlacementPattern)
        a_xmlwriter.WriteFullEndElement()

        ' This element name contains a double underscore and is written exactly that way, so a
        ' lookup by a single-underscore name would not find it.
        a_xmlwriter.WriteStartElement("STYLE2_3__IGNORE_MINIMUM_LIMITS")
        a_xmlwriter.WriteValue(Me.STYLE2_3_IgnoreMinimumLimits)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the STYLE4 settings, every one read through a STYLE4_ property rather than a field.
    ''' Launch-pad placement is saved as an X offset from the edge and a Y offset from the center,
    ''' each in its own element.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE4(ByRef a_xmlwriter As XmlTextWriter)
        a_xmlwriter.WriteStartElement("STYLE4_COUPON_LENGTH")
        a_xmlwriter.WriteValue(STYLE4_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_COUPON_WIDTH")
        a_xmlwriter.WriteValue(STYLE4_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_COUPON_AUTO_WIDTH")
        a_xmlwriter.WriteValue(STYLE4_Coupon_AutoWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE4_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE4_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE4_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE4_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_IMPEDANCE_TEXT_SIZE")
        a_xmlwriter.WriteValue(STYLE4_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_IMPEDANCE_TEXT_STROKE_SIZE")
        a_xmlwriter.WriteValue(STYLE4_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACING")
        a_xmlwriter.WriteValue(STYLE4_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_LAUNCHPAD_OFFSET_X_FROM_EDGE")
        a_xmlwriter.WriteValue(STYLE4_LaunchPadOffset_X_FromEdge)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_LAUNCHPAD_OFFSET_Y_FROM_CENTER")
        a_xmlwriter.WriteValue(STYLE4_LaunchPadOffset_Y_FromCenter)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_SPACE_BETWEEN_STRUCTURES")
        a_xmlwriter.WriteValue(STYLE4_SpaceBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_LAUNCH_PADS_BOTH_ENDS")
        a_xmlwriter.WriteValue(STYLE4_LaunchPadsBothEnds)
        a_xmlwriter.WriteFullEndElement()

        ' The element name and the source property differ here: the file records
        ' GAURD_RAIL_SEPARATION, taken from STYLE4_Guard_Trace_Separation.
        a_xmlwriter.WriteStartElement("STYLE4_GAURD_RAIL_SEPARATION")
        a_xmlwriter.WriteValue(STYLE4_Guard_Trace_Separation)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE4_USE_GUARD_RAILS")
        a_xmlwriter.WriteValue(STYLE4_Use_Guard_Rails)
        a_xmlwriter.WriteFullEndElement()

    End Sub

    ''' <summary>
    ''' Writes the STYLE_RIE settings. Dimensions and pads come from properties, and spacing,
    ''' first-structure offset, trace lengths, zigzag routing and trace angle come from fields.
    ''' WriteConfigContent calls it between the SMA2 and INGUN sections, which fixes where these
    ''' elements sit in the file.
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_RIE(ByRef a_xmlwriter As XmlTextWriter)

        a_xmlwriter.WriteStartElement("STYLE_RIE_COUPON_LENGTH")
        a_xmlwriter.WriteValue(STYLE_RIE_Coupon_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_COUPON_WIDTH")
        a_xmlwriter.WriteValue(STYLE_RIE_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_COUPON_AUTO_WIDTH")
        a_xmlwriter.WriteValue(STYLE_RIE_Coupon_AutoWidth)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_SIGNAL_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_RIE_Signal_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_GROUND_PAD_SIZE")
        a_xmlwriter.WriteValue(STYLE_RIE_Ground_Pad_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE")
        a_xmlwriter.WriteValue(STYLE_RIE_Anti_Pad_Addition_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_VIA_HOLE_SIZE")
        a_xmlwriter.WriteValue(STYLE_RIE_Via_Hole_Size)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_SPACE_BETWEEN_STRUCTURES")
        a_xmlwriter.WriteValue(_sngStyle_RIE_SpaceBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_FIRST_STRUCTURE_OFFSET_X")
        a_xmlwriter.WriteValue(_pntStyle_RIE_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_FIRST_STRUCTURE_OFFSET_Y")
        a_xmlwriter.WriteValue(_pntStyle_RIE_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_TEST_TRACE_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_RIE_TestTraceLength)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_ZIGZAG_ROUTING_ON")
        a_xmlwriter.WriteValue(_blnStyle_RIE_ZigZag_Routing_On)
        a_xmlwriter.WriteFullEndElement()

        ' The segment length is written whether or not the zigzag flag above is set, so both
        ' values are saved independently.
        a_xmlwriter.WriteStartElement("STYLE_RIE_ZIGZAG_ROUTING_TRACE_SEGMENT_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_RIE_ZigZag_Routing_Trace_Segment_Length)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_RIE_REFERENCE_TRACE_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_RIE_ReferenceTraceLength)
        a_xmlwriter.WriteFullEndElement()

        ' The element name gives degrees as the unit, and the value is written as stored, with no
        ' conversion.
        a_xmlwriter.WriteStartElement("STYLE_RIE_TRACE_ANGLE_DEGREES")
        a_xmlwriter.WriteValue(_sngStyle_RIE_TraceAngle_Degrees)
        a_xmlwriter.WriteFullEndElement()

    End Sub

End Class
