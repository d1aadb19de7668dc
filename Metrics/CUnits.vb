''' <summary>
''' The length units of the coupon, the stack-up and the structures. Conversion factors are kept by
''' their users (CStructuresMain's units-per-inch multipliers, CCouponEngine.GetUnitsConversionFactor).
''' </summary>
Public Class CUnits

    ''' <summary>
    ''' One value per unit; every name on a line is a spelling of the same unit and compares equal.
    ''' The values rise line by line, so ToString (a binary search over the names in declared order)
    ''' picks the name at a fixed place on each line; the main names (UNKNOWN, MILS, MM, MICRONS,
    ''' INCH, CENTIMETRES, PIXEL) stand there. 002 writes INCH.ToString into structures.svf and reads
    ''' "INCH" back, so adding or moving a name must keep INCH.ToString = "INCH".
    ''' </summary>
    Public Enum eUNITS
        NONE = 0 : NOT_SET = 0 : UNKNOWN = 0
        THOU = 1 : eMILS = 1 : MIL = 1 : MILLS = 1 : ENGLISH = 1 : ENGLISH_MILS = 1 : ENGLISH_1DIV2500 = 1 : UNITS_MILS = 1 : unitEnglish_mil = 1 : MILS = 1 : eUNITS_THOUSANDTHS_OF_INCH = 1
        MILLIMETER = 2 : MILLIMETERS = 2 : MILLIMETRES = 2 : MMS = 2 : Milli = 2 : METRIC = 2 : METRIC_1DIV2500 = 2 : eMILLIMETERS = 2 : eMETRIC_MM = 2 : UNITS_MM = 2 : unitMetric_mm = 2 : eUNITS_MILLIMETERS = 2 : MM = 2
        MICRON = 3 : UM = 3 : eMICRONS = 3 : eMETRIC_UM = 3 : UNITS_MICRONS = 3 : MICRONS = 3 : unitMetric_um = 3 : eUNITS_MICRONS = 3
        INCHES = 4 : eINCHES = 4 : UNITS_INCHES = 4 : unitEnglish_inch = 4 : INCH = 4 : eUNITS_INCHES = 4
        CMS = 5 : CENTIMETRES = 5 : eMETRIC_CM = 5 : unitMetric_cm = 5
        PIXELS = 6 : PIXEL = 6 : eUNITS_PIXELS = 6
        METERS = 7
        NANOMETER = 8 : NANOMETERS = 8
        MICROINCHES = 9
        IDF = 10
    End Enum

    ''' <summary>
    ''' Maps an index of frmMain's units combo box (mil, mm, um, inch) to its unit; any other
    ''' index gives UNKNOWN.
    ''' </summary>
    Public Shared Function GetUnitEnum(ByVal a_intIndex As Integer) As eUNITS
        Select Case a_intIndex
            Case 0 : Return eUNITS.MILS
            Case 1 : Return eUNITS.MM
            Case 2 : Return eUNITS.MICRONS
            Case 3 : Return eUNITS.INCH
            Case Else : Return eUNITS.UNKNOWN
        End Select
    End Function

End Class
