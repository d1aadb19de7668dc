''' <summary>
''' The length units of the coupon, the stack-up and the structures. Conversion factors are kept by
''' their users (CStructuresMain's units-per-inch multipliers, CCouponEngine.GetUnitsConversionFactor).
''' </summary>
Public Class CUnits

    ''' <summary>
    ''' One value per unit. ControlledImpedanceStructures writes INCH.ToString into structures.svf and reads "INCH" back.
    ''' </summary>
    Public Enum eUNITS
        UNKNOWN = 0
        MILS = 1
        MM = 2
        MICRONS = 3
        INCH = 4
        CENTIMETRES = 5
        PIXEL = 6
        METERS = 7
        NANOMETER = 8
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
