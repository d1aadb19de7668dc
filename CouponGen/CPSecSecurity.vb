Imports System.Runtime.InteropServices
''' <summary>
''' Thin wrapper over the native PSec.dll licensing functions. Declare binds on first use, so a
''' missing DLL or entry point only throws on the first call that needs it. Declare without Ansi or
''' Unicode marshals strings as ANSI, and each import returns a one-byte bool (I1).
''' </summary>
Public Class CPSecSecurity

    ''' <summary>
    ''' Buffers are declared as (glngFLXSTRSIZEMAX), which gives 256 bytes (0 to 255), while 255 is
    ''' passed as the maximum. The last byte therefore always stays zero as a terminator.
    ''' </summary>
    Private Const glngFLXSTRSIZEMAX As Long = 255&

    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXIm
    ' Windows DLL called functions

    ' WBRef: PSecGetDllVersionString()
    ' Purpose:  Return the DLL version
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Declare Function PSecGetDllVersionString Lib "PSec.dll" Alias "PSecGetDllVersionString" (ByRef strTarget As Byte, ByVal nTargetSizeMax As Integer) As <MarshalAs(UnmanagedType.I1)> Boolean


    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXIm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''

    ' WBRef: PSecGetFlexVer()
    ' Purpose:  Returns version of FLEXim
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Declare Function PSecGetFlexVer Lib "PSec.dll" Alias "PSecGetFlexVer" (ByRef pStrOut As Byte, ByVal nStrOutMax As Integer) As <MarshalAs(UnmanagedType.I1)> Boolean

    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXIm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''

    ' WBRef: PSecGetFlexLicence()
    ' Purpose:  This function obtains a FLEXlm license (lockword) for the calling
    '           application.  The "strFeature" argument specifies the feature 
    '           that the application wants to lock on.  This license will
    '           typically be one you requested from the supplier, and
    '           will be keyed to your current FLEXlm server hostid hash value,
    '           which you can get with lm_hostid.exe. The FLEXlm license file that specifies
    '           each of your feature licenses typically has a .lic extension
    '           and will be read via the FLEXIm LM_PROJECT environment variable or from the Windows %PSec%'ReadMe.txt
    '           file. Thus the vendor daemon must be communicating with the application.
    ' Arguments:
    '   "strFeature" -- name of feature
    '   "strFeatureMinVer" -- minimum version of feature
    '   "strLicFileList" -- usually zero length ordinary string (which means use %PSec%'ReadMe.txt")
    '   "bQuietOnError" -- if true a system message pop up will occur in the event
    '                      that the FLEXlm call fails, else no system pop-up message will occur.
    ' Returns: Boolean value - True if successful, else False
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Declare Function PSecGetFlexLicence Lib "PSec.dll" Alias "PSecGetFlexLicence" (<MarshalAs(UnmanagedType.LPStr)> ByRef strFeature As String, _
                             <MarshalAs(UnmanagedType.LPStr)> ByRef strFeatureMinVer As String, _
                             <MarshalAs(UnmanagedType.LPStr)> ByRef strLicenceFileList As String, _
                             ByVal bQuietOnError As Boolean) As <MarshalAs(UnmanagedType.I1)> Boolean

    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXIm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''
    ' WBRef: PSecReleaseFlexLicence()
    ' Purpose: This function releases a feature license previously obtained to
    '          the FLEXlm server.
    ' Arguments:
    '   "strFeature" -- of type ordinary string -- name of feature to be released
    ' Returns: Boolean value - True if successful, else False
    '''''''''''''''''''''''''''''''''''''''''''''

    Private Declare Function PSecReleaseFlexLicence Lib "PSec.dll" Alias "PSecReleaseFlexLicence" (<MarshalAs(UnmanagedType.LPStr)> ByRef strFeature As String) As <MarshalAs(UnmanagedType.I1)> Boolean


    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXIm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''

    ' WBRef: PSecHasClaimedFlexLicence()
    ' Purpose: This function verifies whether a license for a particular feature
    ' has been obtained.
    ' Arguments:
    '   "strFeature" -- ordinary strings
    ' Returns: Boolean value - True if license for named feature has been
    '          previously obtained, else False.
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Declare Function PSecHasClaimedFlexLicence Lib "PSec.dll" Alias "PSecHasClaimedFlexLicence" (<MarshalAs(UnmanagedType.LPStr)> ByRef strFeature As String) As <MarshalAs(UnmanagedType.I1)> Boolean

    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXlm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''

    ' WBRef: PSecGetFlexLicenceeName()
    ' Purpose: This function obtains the Licencee name retrieved from the 
    '          current license of the named feature obtained.
    ' Arguments:
    '   "strFeature" -- of type ordinary string (name of feature)
    '   "pStrTarget" -- output parameter of type Byte*
    '       which is allocated within the calling class (CPSecSecurity)

    '   "nStrTargetSizeMax" --  maximum number of characters that can be stored at
    '       the address pStrTarget for output -- hence buffer size
    '       is equal to this nStrTargetSizeMax  parameter
    ' Returns: Boolean value - True if parameters are non-zero else false
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Declare Function PSecGetFlexLicenceeName Lib "PSec.dll" Alias "PSecGetFlexLicenceeName" (<MarshalAs(UnmanagedType.LPStr)> ByRef strFeature As String, ByRef pStrTarget As Byte, ByVal nStrTargetSizeMax As Integer) As <MarshalAs(UnmanagedType.I1)> Boolean
    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXlm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''

    ' WBRef: PSecGetFlexLicenceData()
    ' Purpose: This function obtains the internal license data (flex lm parameter comment value)
    '  retrieved from current license for feature
    ' Arguments:
    '   "strFeature" -- of type character (name of feature)
    '   "pStrTarget" -- output parameter of type Byte* which is allocated within the
    '       calling class (CPSecSecurity).
    '   "nStrTargetSizeMax" --  maximum number of characters that can be stored at
    '       the address pStrTarget for output -- hence buffer size
    '       is equal to this nStrTargetSizeMax  parameter
    ' Returns: Boolean value - True if parameters are non-zero else false
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Declare Function PSecGetFlexLicenceData Lib "PSec.dll" Alias "PSecGetFlexLicenceData" (<MarshalAs(UnmanagedType.LPStr)> ByRef strFeature As String, ByRef pStrTarget As Byte, ByVal nStrTargetSizeMax As Integer) As <MarshalAs(UnmanagedType.I1)> Boolean


    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXlm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''

    ' WBRef: PSecGetFlexLicenceDaysRemaining()
    ' Purpose: This function obtains the integer number of days remaining in the
    '   lockword's expiration date. A value of zero indicates the
    '   license is permanent/forever.
    ' Arguments:
    '   "strFeature" -- name of feature
    '   "nDays" -- "nDays" is a pointer to an integer which cannot be zero
    '   to return the result.
    ' Returns: Boolean value - True if parameters are non-zero else false
    ' No pop-up error occurs.
    '''''''''''''''''''''''''''''''''''''''''''''

    Private Declare Function PSecGetFlexLicenceDaysRemaining Lib "PSec.dll" Alias "PSecGetFlexLicenceDaysRemaining" (<MarshalAs(UnmanagedType.LPStr)> ByRef strFeature As String, ByRef pnDays As Integer) As <MarshalAs(UnmanagedType.I1)> Boolean


    Private Declare Function PSecIsFlexDemonstrationLicence Lib "PSec.dll" Alias "PSecIsFlexDemonstrationLicence" (<MarshalAs(UnmanagedType.LPStr)> ByRef strFeature As String, ByRef pnDemoFlag As Integer) As <MarshalAs(UnmanagedType.I1)> Boolean


    ' WBRef: PSecResetFlexLicenceSearchPathList()
    ' Purpose: Resets to the default licence search file ReadMe.txt.
    ' Arguments: <None> strings
    ' Returns: True if successful, else False
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Declare Function PSecResetFlexLicenceSearchPathList Lib "PSec.dll" Alias "PSecResetFlexLicenceSearchPathList" () As <MarshalAs(UnmanagedType.I1)> Boolean


    ''' <summary>
    ''' Nothing is loaded or claimed here, and each method calls into the DLL on its own.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Expects the licence data as "name=value" pairs separated by ";". Names compare without case,
    ''' parts without "=" are skipped, and the last match wins if a name repeats. For
    ''' "TYPE=full;SEATS=5" and "seats" the result is "5", and an absent field gives "".
    ''' </summary>
    Public Function FLXGetFlexVendorStringFieldValue(ByVal strFeature As String, ByVal strFieldID As String) As String
        Dim strArray() As String, strTemp() As String
        Dim i As Integer, strVal As String

        strVal = ""
        strArray = Split(FLXGetFlexLicenceData(strFeature), ";")

        For i = 0 To UBound(strArray)
            If InStr(strArray(i), "=") > 0 Then
                'now look for fld id
                strTemp = Split(strArray(i), "=")
                If UCase(strTemp(0)) = UCase(strFieldID) Then
                    ' Only the text between the first and second "=" is kept, so "A=x=y" yields
                    ' "x".
                    strVal = strTemp(1)
                End If
            End If
        Next i
        FLXGetFlexVendorStringFieldValue = strVal
    End Function
    ''' <summary>
    ''' Removes every zero byte, not only trailing ones, and converts each remaining byte with Chr
    ''' under the current ANSI code page. Spaces are then trimmed at both ends.
    ''' </summary>
    Private Function FLXByteArrayToString(ByVal bytString() As Byte) As String
        Dim i As Integer
        Dim strRet As String = ""

        For i = LBound(bytString) To UBound(bytString)
            If Not (bytString(i) = 0&) Then
                strRet += Chr(bytString(i))
            End If

        Next i
        FLXByteArrayToString = Trim$(strRet)
    End Function

    ' WBRef: FLXGetFlexLicence()
    ' Purpose: This function obtains a FLEXlm license (lockword) for the calling
    '           application.  The "strFeature" argument specifies the feature 
    '           that the application wants to lock on.  This license will
    '           typically be one you requested from the supplier, and
    '           will be keyed to your current FLEXlm server hostid hash value,
    '           which you can get with lm_hostid.exe. The FLEXlm license file that specifies
    '           each of your feature licenses typically has a .lic extension
    '           and will be read from the environment variable LM_LICENSE_FILE
    '           key value under the local machine. Thus the vendor daemon must be communicating with the application.

    '   "strFeature" -- name of feature
    '   "strFeatureMinVer" -- minimum version of feature
    '   "strLicFileList" -- usually zero length string (which means use default licence
    '       search path list or "ReadMe.txt" typically expected in the installation directory
    '   "bQuietOnError" -- if true a system message pop up will occur in the event
    '                      that the FLEXlm call fails, else no system pop-up message will occur.
    Public Function FLXGetFlexLicence(ByVal strFeature As String, _
                                       ByVal strFeatureMinVer As String, _
                                       ByVal strLicenceFileList As String, _
                                       ByVal bQuietOnError As Boolean) As Boolean

        ' The arguments arrive ByVal, so anything the native side writes back through its ByRef
        ' strings never reaches the caller.
        FLXGetFlexLicence = PSecGetFlexLicence(strFeature, strFeatureMinVer, _
                                               strLicenceFileList, bQuietOnError)
    End Function


    Public Function FLXReleaseFlexLicence(ByVal strFeature As String) As Boolean

        FLXReleaseFlexLicence = PSecReleaseFlexLicence(strFeature)

    End Function


    Public Function FLXHasClaimedFlexLicence(ByVal strFeature As String) As Boolean

        FLXHasClaimedFlexLicence = PSecHasClaimedFlexLicence(strFeature)

    End Function


    Public Function FLXGetFlexLicenceeName(ByVal strFeature As String) As String

        ' Passing bytName(0) ByRef gives the native side the address of the first byte, so it
        ' writes straight into this array. The array is all zeros beforehand, so a call that
        ' writes nothing yields "".
        Dim bytName(glngFLXSTRSIZEMAX) As Byte

        ' The Boolean result is ignored, so a failure shows only as an empty string.
        Call PSecGetFlexLicenceeName(strFeature, bytName(0), glngFLXSTRSIZEMAX)
        FLXGetFlexLicenceeName = FLXByteArrayToString(bytName)
    End Function


    Public Function FLXGetFlexLicenceData(ByVal strFeature As String) As String

        Dim bytData(glngFLXSTRSIZEMAX) As Byte

        Call PSecGetFlexLicenceData(strFeature, bytData(0), glngFLXSTRSIZEMAX)
        FLXGetFlexLicenceData = FLXByteArrayToString(bytData)


    End Function

    Public Function FLXGetFlexLicenceDaysRemaining(ByVal strFeature As String) As Integer

        Dim lngDays As Integer = 0

        ' The result is ignored and lngDays starts at 0, so a failed call returns 0, the same
        ' value the library uses for a permanent licence.
        PSecGetFlexLicenceDaysRemaining(strFeature, lngDays)
        FLXGetFlexLicenceDaysRemaining = lngDays

    End Function

    ' WBRef: FLXGetFlexLicenceEndDate()
    ' Purpose: This function obtains the license end date retrieved from the
    '          current license of the named feature obtained.
    ' Arguments:
    '   "strFeature" -- name of feature
    ' Returns: Date value - equal to current date plus number of days remaining on
    ' license for this feature.
    '''''''''''''''''''''''''''''''''''''''''''''
    Public Function FLXGetFlexLicenceEndDate(ByVal strFeature As String) As Date

        Dim lngDays As Integer = 0

        PSecGetFlexLicenceDaysRemaining(strFeature, lngDays)
        ' Counts from Now, so the time of day is kept. With 30 days remaining the result is this
        ' time 30 days ahead, and 0 gives Now.
        FLXGetFlexLicenceEndDate = DateAdd("d", lngDays, Now)

    End Function

    Public Function FLXIsFlexDemonstrationLicence(ByVal strFeature As String) As Boolean

        Dim intLicenceType As Integer = 0

        PSecIsFlexDemonstrationLicence(strFeature, intLicenceType)
        ' Only a flag of exactly 1 counts as a demonstration licence. Any other value, including
        ' the 0 left by a failed call, returns False.
        If intLicenceType = 1 Then
            FLXIsFlexDemonstrationLicence = True
        Else
            FLXIsFlexDemonstrationLicence = False
        End If

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''
    ' FLEXIm
    ' Windows DLL called functions
    '''''''''''''''''''''''''''''''''''''''''''''
    ' WBRef: FLXResetFlexLicenceSearchPathList()
    ' Purpose: Resets to the default licence search file ReadMe.txt.
    ' Arguments: <None>
    ' Returns: True if successful, else False
    '''''''''''''''''''''''''''''''''''''''''''''
    Public Function FLXResetFlexLicenceSearchPathList() As Boolean

        'just call this function in startup progrom so always ignores %LM_LICENSE_FILE% environment variable when
        'searching for licence file in first position in default search list.
        FLXResetFlexLicenceSearchPathList = PSecResetFlexLicenceSearchPathList()
    End Function

    Public Function FLXGetDLLVersionString() As String
        Dim bytName(glngFLXSTRSIZEMAX) As Byte
        Call PSecGetDllVersionString(bytName(0), glngFLXSTRSIZEMAX)
        FLXGetDLLVersionString = FLXByteArrayToString(bytName)
    End Function

    Public Function FLXGetFlexVer() As String

        Dim bytName(glngFLXSTRSIZEMAX) As Byte
        Call PSecGetFlexVer(bytName(0), glngFLXSTRSIZEMAX)
        FLXGetFlexVer = FLXByteArrayToString(bytName)

    End Function

End Class
