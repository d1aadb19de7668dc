Imports Metrics
Imports System.Drawing

''' <summary>
''' Both arrays are rebuilt on every Export_NCDrill call, so an instance holds only the data of the
''' last export.
''' </summary>
Public Class CExportEngine_NCDrill

    Private _CEngineRef As CCouponEngine

    Private Const STR_NC_FILE_EXTENSION As String = ".NC"

    Private Structure Aperture_TCode
        Dim TCode As String
        Dim ApertureSize As SizeF
        Dim Shape As MConstants_MISC.eGERBER_APERTURE_SHAPE
    End Structure
    ''' <summary>
    ''' Like _holesTCodeArray, this array always keeps one empty trailing slot, so UBound equals the
    ''' number of filled entries and loops over them stop at UBound - 1.
    ''' </summary>
    Private _apertures_TCode_Array(0) As Aperture_TCode


    Private Structure HolePositions_TCode
        Dim TCode As String
        Dim Position As PointF
        Dim StartLayer As Integer
        Dim EndLayer As Integer
    End Structure
    Private _holesTCodeArray(0) As HolePositions_TCode

    Private Const INT_STARTING_TCODE As Integer = 1

    Public Sub New(ByRef a_ce As CCouponEngine)

        _CEngineRef = a_ce
    End Sub
    ''' <summary>
    ''' Exports the NCDrill file at the specified location, as constructed from the settings on the Control Media Editor.
    ''' </summary>
    ''' <param name="strFilename">String containing the full name of the file to be written.</param>
    ''' <remarks>The .NC extension is added automatically.</remarks>
    Public Sub Export_NCDrill(ByVal strFilename As String)

        ' First, reset the arrays
        ReDim _apertures_TCode_Array(0)
        ReDim _holesTCodeArray(0)

        ' Generate apertures and TCodes
        Generate_Apertures_TCodes()

        ' Get multiplication factor for all numbers coming from the stack layers. They are in mm.
        Dim sngMultiplicationFactor As Single = GetUnits_Multiplier()

        Dim strApertureTCode As String = String.Empty
        Dim strHolePositionTCode As String = String.Empty

        ' The extension is always appended, so a name already ending in .NC becomes .NC.NC.
        strFilename += STR_NC_FILE_EXTENSION

        ' Create and open an existing file for writing. 
        Dim swStreamWrite As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(strFilename, False, System.Text.Encoding.ASCII)

        ' Start writing data to the record
        ' Write M48 string
        swStreamWrite.WriteLine("M48")
        ' Write M71 string (metric format)
        swStreamWrite.WriteLine("M71")

        ' Write aperture defs
        For i As Integer = 0 To UBound(_apertures_TCode_Array) - 1
            ' Each definition reads like T1C0.8000: tool code, C, then the scaled width only.
            strApertureTCode = Build_Aperture_TCode_String(i, sngMultiplicationFactor)
            swStreamWrite.WriteLine(strApertureTCode)
        Next i

        ' Write %
        swStreamWrite.WriteLine("%")
        ' Write G05
        swStreamWrite.WriteLine("G05")

        ' Now we describe the holes by their T-code and their position
        For i As Integer = 0 To UBound(_holesTCodeArray) - 1
            ' Each hole gives two lines, its tool code and then its coordinates, even when
            ' consecutive holes share a tool.
            strHolePositionTCode = Build_Holes_TCode_String(i, sngMultiplicationFactor)
            swStreamWrite.WriteLine(strHolePositionTCode)
        Next i

        ' Write T00
        swStreamWrite.WriteLine("T00")
        ' Write M30
        swStreamWrite.WriteLine("M30")

        swStreamWrite.Close()

    End Sub

    Private Sub Generate_Apertures_TCodes()

        Dim intTCode As Integer = INT_STARTING_TCODE
        ' Tool numbering starts at T1 and rises by one for each distinct hole size.
        Process_Holes_NCDRILL(intTCode)

    End Sub

    ''' <summary>
    ''' Calculates the aperture-tcode mapping for the holes
    ''' </summary>
    ''' <param name="a_intTCode"></param>
    Private Sub Process_Holes_NCDRILL(ByVal a_intTCode As Integer)

        Dim tHolesList As List(Of CCouponHole) = _CEngineRef.HoleList

        ' Variable to store the result of "aperture_tcode_already_added" function
        Dim boolIsTcodeAlreadyAdded As Boolean = False

        ' Sizes 0.5, 0.8, 0.5 produce tools T1 and T2, and holes T1, T2, T1.
        For intHole As Integer = 0 To tHolesList.Count - 1

            ' Sizes match only when width and height are exactly equal; the first match wins.
            Dim intIndex As Integer = Aperture_TCode_AlreadyAdded(tHolesList(intHole).HoleSize)
            ' Check if the aperture is already added to the array
            If intIndex = CInt(MConstants_MISC.eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then

                ' The new aperture goes into the empty trailing slot, which is then replaced by a
                ' fresh one.
                _apertures_TCode_Array(UBound(_apertures_TCode_Array)).TCode = "T" & a_intTCode
                _apertures_TCode_Array(UBound(_apertures_TCode_Array)).ApertureSize.Width = tHolesList(intHole).HoleSize.Width
                _apertures_TCode_Array(UBound(_apertures_TCode_Array)).ApertureSize.Height = tHolesList(intHole).HoleSize.Height

                ReDim Preserve _apertures_TCode_Array(UBound(_apertures_TCode_Array) + 1)

                ' True here means this hole's size was just added, not that it was already
                ' present.
                boolIsTcodeAlreadyAdded = True

            ElseIf intIndex > -1 Then
                boolIsTcodeAlreadyAdded = False
            End If

            ' Sort out all this garbage and funnel it into the _holesTCodeArray in a meaningful way
            If boolIsTcodeAlreadyAdded = True Then
                ' Next available TCode, after the highest part aperture TCode
                _holesTCodeArray(UBound(_holesTCodeArray)).TCode = "T" & a_intTCode
                ' The hole must take the code before the increment so it matches the aperture just
                ' added. The counter is passed ByVal, so this count is local to the call.
                a_intTCode += 1

            ElseIf boolIsTcodeAlreadyAdded = False Then
                ' This branch runs only when the size was found, so intIndex is a valid index
                ' here.
                _holesTCodeArray(UBound(_holesTCodeArray)).TCode = _apertures_TCode_Array(intIndex).TCode
            End If

            _holesTCodeArray(UBound(_holesTCodeArray)).Position = tHolesList(intHole).HoleCenterPoint
            _holesTCodeArray(UBound(_holesTCodeArray)).StartLayer = tHolesList(intHole).StartLayer
            _holesTCodeArray(UBound(_holesTCodeArray)).EndLayer = tHolesList(intHole).EndLayer


            ReDim Preserve _holesTCodeArray(UBound(_holesTCodeArray) + 1)

        Next intHole

    End Sub
    Private Function Build_Aperture_TCode_String(ByRef a_apertureIndex As Integer, ByVal sngMultiplicationFactor As Single) As String

        Dim ret_sbAperture_TCode_Def As New System.Text.StringBuilder(String.Empty)
        Dim str_C As String = "C"

        ' Get locale number format
        Dim m_myNumberFormat As System.Globalization.NumberFormatInfo = GetNumberFormat()

        ret_sbAperture_TCode_Def.Append(_apertures_TCode_Array(a_apertureIndex).TCode & str_C)

        ' Since the _apertures_TCode_Array stores apertures dimensions in mm, we must multiply them according to the units chosen.
        Dim newSize As New SizeF(_apertures_TCode_Array(a_apertureIndex).ApertureSize.Width * sngMultiplicationFactor, _
        _apertures_TCode_Array(a_apertureIndex).ApertureSize.Height * sngMultiplicationFactor)

        ' Only the width is written; the stored height is not output.
        ret_sbAperture_TCode_Def.Append(newSize.Width.ToString("N", m_myNumberFormat))

        Return ret_sbAperture_TCode_Def.ToString

    End Function
    Private Function Aperture_TCode_AlreadyAdded(ByVal a_aperturesize As SizeF) As Integer

        Dim ret_intIndex As Integer = CInt(MConstants_MISC.eGERBER_RETURN_CODES.NO_APERTURE_FOUND)
        For i As Integer = 0 To UBound(_apertures_TCode_Array)
            If _apertures_TCode_Array(i).ApertureSize.Width = a_aperturesize.Width AndAlso _
            _apertures_TCode_Array(i).ApertureSize.Height = a_aperturesize.Height Then
                ret_intIndex = i
                Exit For
            End If
        Next i

        Return ret_intIndex
    End Function
    Private Function Build_Holes_TCode_String(ByRef a_holesTCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String

        Dim ret_sbHoleTCode As New System.Text.StringBuilder(String.Empty)
        Dim m_myNumberFormat As System.Globalization.NumberFormatInfo = GetNumberFormat()

        ' Since the _holesTCodeArray stores sizes of holes in the internal units of metrics module (i.e. mm), 
        ' we now multiply them according to the selected units specified in the GUI 

        Dim posX As Single = _holesTCodeArray(a_holesTCodeIndex).Position.X * sngMultiplicationFactor
        Dim posY As Single = _holesTCodeArray(a_holesTCodeIndex).Position.Y * sngMultiplicationFactor

        ' With four fixed decimals, removing the point gives an implied-decimal integer: 12.5
        ' becomes 12.5000, then 125000.
        Dim m_strX As String = Replace(posX.ToString("F", m_myNumberFormat), ".", "")
        Dim m_strY As String = Replace(posY.ToString("F", m_myNumberFormat), ".", "")

        ret_sbHoleTCode.Append(_holesTCodeArray(a_holesTCodeIndex).TCode & Chr(13) & Chr(10))
        ret_sbHoleTCode.Append("X" & m_strX & "Y" & m_strY)

        Return ret_sbHoleTCode.ToString

    End Function

    Private Function GetUnits_Multiplier() As Single

        Dim ret_sngUnitsMultiplier As Single

        ' If Units matches none of these cases, the multiplier stays 0 and every size and position
        ' is written as zero.
        If _CEngineRef.Units = CUnits.eUNITS.INCH Then
            ret_sngUnitsMultiplier = 25.4F

        ElseIf _CEngineRef.Units = CUnits.eUNITS.MICRONS Then
            ret_sngUnitsMultiplier = 0.001F

        ElseIf _CEngineRef.Units = CUnits.eUNITS.MILS Then
            ret_sngUnitsMultiplier = 0.0254F

        ElseIf _CEngineRef.Units = CUnits.eUNITS.MM Then
            ret_sngUnitsMultiplier = 1.0F

        End If
        Return ret_sngUnitsMultiplier

    End Function

    Private Shared Function GetNumberFormat() As System.Globalization.NumberFormatInfo

        ' Clone gives a writable copy, so the separator and digit count can be set without
        ' touching the installed culture's own format.
        Dim ret_objMyNumberFormat As System.Globalization.NumberFormatInfo = CType(System.Globalization.CultureInfo.InstalledUICulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        ret_objMyNumberFormat.NumberDecimalSeparator = "."
        ' Hole coordinates depend on this fixed count of four digits once the point is removed.
        ret_objMyNumberFormat.NumberDecimalDigits = 4

        Return ret_objMyNumberFormat

    End Function

End Class
