' Provides a stroke font and measures text drawn with it. The constructor fills a list of symbol
' and coordinate-string pairs. Generate_Lines_For_Character turns one symbol's string into
' CGerberCharFontLine segments in unscaled font units. Each string is a set of space-separated
' five-character tokens: a leading "1" starts a new stroke that ends at the next token, a leading
' "0" continues from the previous end, and the four digits after it give X and Y.
' Get_Gerber_String_Size scales those segments, shifts each character by a fixed pitch, and
' reports the largest X and Y reached. Symbol lookups scan the list in order and stop at the first
' match.
Imports CouponEngine.MConstants_MISC


Public NotInheritable Class CGerberCharFont
#Region "Class member variables..."
''' <summary>
''' Holds one structGERBER_CHARACTER_DATA per entry, in the order BuildCharacterArray adds them.
''' GetCoordinateStream relies on that order because it returns the first matching symbol.
''' </summary>
Private _charStreamArryLst As ArrayList
#End Region
#Region "Class property member variables..."
''' <summary>
''' Returns the live list rather than a copy, so anything a caller adds or removes changes what
''' every later lookup finds.
''' </summary>
Public ReadOnly Property CharacterArray() As ArrayList
    Get
        Return _charStreamArryLst
    End Get
End Property
#End Region

    Public Sub New()
        ' Must exist before BuildCharacterArray runs, because that method only appends to it.
        _charStreamArryLst = New ArrayList
        Call BuildCharacterArray()
    End Sub
    ''' <summary>
    ''' Tokens are walked by index i. For a "1" token the method also consumes the next token by
    ''' advancing i inside the loop, so that partner is never treated as its own command and its
    ''' leading digit is ignored. A "0" token draws from the previous end point to its own point,
    ''' which chains strokes into polylines. For the stream "10102 00304 00506" the result is
    ''' (1,2)-(3,4), then (3,4)-(5,6). A symbol that is missing from the table yields an empty
    ''' stream and so an empty list.
    ''' </summary>
    Public Function Generate_Lines_For_Character(a_strCharacterSymbol As String) As ArrayList
        Dim arrLinesForCharacter As New ArrayList
        Dim strCoordArry() As String
        Dim strCoordinateStream As String = GetCoordinateStream(a_strCharacterSymbol)
        ' Split with no delimiter breaks on spaces. An empty stream gives one empty token, whose
        ' parsed array has Nothing in slot 0, so it matches neither flag and adds no lines.
        Dim strLineEndpts() As String = Split(strCoordinateStream)
        Dim strPtData() As String
        Dim pntStartPt As PointF
        Dim pntEndPt As PointF, pntPriorEndPt As PointF
        ' The upper bound is read once at loop start; i advances here and also inside the "1"
        ' branch.
        For i As Integer = 0 To UBound(strLineEndpts)
            ' A token holds no spaces, so this yields a one-element array and the inner loop runs
            ' once with k = 0.
            strCoordArry = Split(strLineEndpts(i))
            For k As Integer = 0 To UBound(strCoordArry)
                strPtData = SplitCoodinateData(strCoordArry(k))
                ' Only the first character of a token decides the command; any token starting with
                ' another digit is skipped.
                If strPtData(0) = "1" Then
                    ' Digits 1-2 are joined to form X and digits 3-4 to form Y, so leading zeros
                    ' drop out: "11203" gives (12,3). Coordinates are therefore whole units from 0
                    ' to 99.
                    pntStartPt = New PointF(CInt(strPtData(1) & strPtData(2)), CInt(strPtData(3) & strPtData(4)))
                    ' Moving the index here makes the outer For skip the end-point token on its
                    ' next step. A "1" token therefore needs a following token; as the last token
                    ' it would index past the end of the array.
                    i = i + 1
                    strCoordArry = Split(strLineEndpts(i))
                    ' Reuses k, which is 0, on the one-element array of the partner token.
                    strPtData = SplitCoodinateData(strCoordArry(k))
                    pntEndPt = New PointF(CInt(strPtData(1) & strPtData(2)), CInt(strPtData(3) & strPtData(4)))
                    ' Remembered so that a following "0" token continues the stroke from this
                    ' point.
                    pntPriorEndPt = pntEndPt
                    ' Segments are appended in stream order, so each character's strokes come back
                    ' in the sequence they were defined.
                    arrLinesForCharacter.Add(New CGerberCharFontLine(pntStartPt, pntEndPt))
                ElseIf strPtData(0) = "0" Then
                    ' A "0" token with no earlier stroke starts from (0,0), the default value of
                    ' the unassigned PointF.
                    pntStartPt = pntPriorEndPt
                    pntEndPt = New PointF(CInt(strPtData(1) & strPtData(2)), CInt(strPtData(3) & strPtData(4)))
                    pntPriorEndPt = pntEndPt
                    arrLinesForCharacter.Add(New CGerberCharFontLine(pntStartPt, pntEndPt))
                End If
            Next
        Next
        Return arrLinesForCharacter
    End Function
    ''' <summary>
    ''' Adds the printable ASCII symbols from "!" to "~" in order, except space and "*", and then a
    ''' run of extra symbols. A single local variable is reassigned for every entry before each Add.
    ''' </summary>
    Private Sub BuildCharacterArray()
        Dim udtGerberCharData As structGERBER_CHARACTER_DATA

        udtGerberCharData.Symbol = "!"
        ' Each string follows the token format parsed by Generate_Lines_For_Character. The digit
        ' pairs are font units, scaled only in Get_Gerber_String_Size.
        udtGerberCharData.CoordinateStreamString = "10805 00806 10812 00824"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = """"
        udtGerberCharData.CoordinateStreamString = "10424 00420 11224 01220"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "#"
        udtGerberCharData.CoordinateStreamString = "10424 00405 11224 01205 10020 01620 10009 01609"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "$"
        udtGerberCharData.CoordinateStreamString = "10007 00205 01205 01407 01412 01214 00214 00016 00020 00222 01222 01420 10703 00724"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "%"
        udtGerberCharData.CoordinateStreamString = "10005 01624 10224 00624 00620 00220 00224 11205 01209 01609 01605 01205"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "&"
        udtGerberCharData.CoordinateStreamString = "11613 00805 00205 00007 00009 00820 00822 00624 00424 00222 00220 01605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "'"
        udtGerberCharData.CoordinateStreamString = "10824 00420"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "("
        udtGerberCharData.CoordinateStreamString = "10803 00609 00513 00516 00620 00824"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = ")"
        udtGerberCharData.CoordinateStreamString = "10803 01009 01113 01116 01020 00824"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "+"
        udtGerberCharData.CoordinateStreamString = "10215 01415 10809 00821"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = ","
        udtGerberCharData.CoordinateStreamString = "10605 00505 00506 00606 00605 00604 00402"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "-"
        udtGerberCharData.CoordinateStreamString = "10215 01415"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "."
        udtGerberCharData.CoordinateStreamString = "10605 00505 00506 00606 00605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "/"
        udtGerberCharData.CoordinateStreamString = "10005 01624"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "0"
        udtGerberCharData.CoordinateStreamString = "11407 01205 00205 00007 00022 00224 01224 01422 01407 10007 01422"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "1"
        udtGerberCharData.CoordinateStreamString = "10705 00724 00320"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "2"
        udtGerberCharData.CoordinateStreamString = "10022 00224 01224 01422 01418 01216 00005 01405"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "3"
        udtGerberCharData.CoordinateStreamString = "10022 00224 01224 01422 01417 01215 00615 01215 01413 01407 01205 00205 00007"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "4"
        udtGerberCharData.CoordinateStreamString = "11005 01024 00012 01412"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "5"
        udtGerberCharData.CoordinateStreamString = "10007 00205 01205 01407 01414 01216 00216 00014 00024 01424"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "6"
        udtGerberCharData.CoordinateStreamString = "10014 00216 01216 01414 01407 01205 00205 00007 00022 00224 01224 01422"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "7"
        udtGerberCharData.CoordinateStreamString = "10024 01424 00205"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "8"
        udtGerberCharData.CoordinateStreamString = "10007 00013 00215 01215 01417 01422 01224 00224 00022 00017 00215 01215 01413 01407 01205 00205 00007"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "9"
        udtGerberCharData.CoordinateStreamString = "11416 01214 00114 00016 00022 00224 01224 01422 01407 01205 00205 00007"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = ":"
        udtGerberCharData.CoordinateStreamString = "10605 00505 00506 00606 00605 10615 00515 00516 00616 00615"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = ";"
        udtGerberCharData.CoordinateStreamString = "10605 00505 00506 00606 00605 00604 00402 10615 00515 00516 00616 00615"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "<"
        udtGerberCharData.CoordinateStreamString = "10808 00015 00822"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "="
        udtGerberCharData.CoordinateStreamString = "10213 01413 10217 01417"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = ">"
        udtGerberCharData.CoordinateStreamString = "10808 01615 00822"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "?"
        udtGerberCharData.CoordinateStreamString = "10218 00220 00422 00724 00924 01222 01420 01417 00914 00811 00808 10705 00705 00706 00806 00805"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "@"
        udtGerberCharData.CoordinateStreamString = "11012 00911 00611 00512 00515 00616 00916 01015 01011 01211 01413 01417 01120 00520 00217 00113 00209 00506 01006"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "A"
        udtGerberCharData.CoordinateStreamString = "10005 00824 01605 10312 01312"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "B"
        udtGerberCharData.CoordinateStreamString = "10005 00024 01424 01622 01617 01415 10015 01415 01613 01607 01405 00005"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "C"
        udtGerberCharData.CoordinateStreamString = "11607 01405 00205 00007 00022 00224 01424 01622"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "D"
        udtGerberCharData.CoordinateStreamString = "10005 00024 01424 01621 01608 01405 00005"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "E"
        udtGerberCharData.CoordinateStreamString = "11405 00005 00024 01424 11415 00015"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "F"
        udtGerberCharData.CoordinateStreamString = "10005 00024 01424 11415 00015"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "G"
        udtGerberCharData.CoordinateStreamString = "10813 01613 01607 01405 00205 00007 00022 00224 01424 01622"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "H"
        udtGerberCharData.CoordinateStreamString = "10005 00024 10015 01615 11624 01605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "I"
        udtGerberCharData.CoordinateStreamString = "10805 00824 10405 01205 10424 01224"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "J"
        udtGerberCharData.CoordinateStreamString = "10007 00205 00805 01007 01024"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "K"
        udtGerberCharData.CoordinateStreamString = "10005 00024 10015 00115 01424 10115 01405"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "L"
        udtGerberCharData.CoordinateStreamString = "11405 00005 00024"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "M"
        udtGerberCharData.CoordinateStreamString = "10005 00024 00905 01824 01805"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "N"
        udtGerberCharData.CoordinateStreamString = "10005 00024 01605 01624"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "O"
        udtGerberCharData.CoordinateStreamString = "11607 01405 00205 00007 00022 00224 01424 01622 01607"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "P"
        udtGerberCharData.CoordinateStreamString = "10005 00024 01424 01622 01617 01415 00015"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "Q"
        udtGerberCharData.CoordinateStreamString = "11607 01405 00205 00007 00022 00224 01424 01622 01607 11207 01603"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "R"
        udtGerberCharData.CoordinateStreamString = "10005 00024 01424 01622 01617 01415 00015 11215 01415 01605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "S"
        udtGerberCharData.CoordinateStreamString = "10007 00205 01205 01407 01413 01215 00215 00017 00022 00224 01224 01422"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "T"
        udtGerberCharData.CoordinateStreamString = "10024 01624 10824 00805"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "U"
        udtGerberCharData.CoordinateStreamString = "10024 00007 00205 01405 01607 01624"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "V"
        udtGerberCharData.CoordinateStreamString = "10024 00805 01624"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "W"
        udtGerberCharData.CoordinateStreamString = "10024 00505 01024 01505 02024"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "X"
        udtGerberCharData.CoordinateStreamString = "10005 01624 10024 01605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "Y"
        udtGerberCharData.CoordinateStreamString = "10024 00815 01624 10815 00805"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "Z"
        udtGerberCharData.CoordinateStreamString = "10024 01624 00005 01605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "["
        udtGerberCharData.CoordinateStreamString = "11003 00603 00624 01024"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "\"
        udtGerberCharData.CoordinateStreamString = "11605 00024"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "]"
        udtGerberCharData.CoordinateStreamString = "10603 01003 01024 00624"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "^"
        udtGerberCharData.CoordinateStreamString = "10620 01024 01420"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "_"
        udtGerberCharData.CoordinateStreamString = "10005 01605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "`"
        udtGerberCharData.CoordinateStreamString = "10424 00820"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "a"
        udtGerberCharData.CoordinateStreamString = "10015 00217 01017 01215 01205 11207 01205 00205 00007 00009 00211 01211"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "b"
        udtGerberCharData.CoordinateStreamString = "10005 00024 10015 00217 01017 01215 01207 01005 00205 00007"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "c"
        udtGerberCharData.CoordinateStreamString = "11215 01017 00217 00015 00007 00205 01005 01207"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "d"
        udtGerberCharData.CoordinateStreamString = "11215 01017 00217 00015 00007 00205 01005 01207 11205 01224"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "e"
        udtGerberCharData.CoordinateStreamString = "10011 01211 01215 01017 00217 00015 00007 00205 01005 01207"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "f"
        udtGerberCharData.CoordinateStreamString = "10605 00622 00824 01024 10317 00917"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "g"
        udtGerberCharData.CoordinateStreamString = "11215 01017 00217 00015 00007 00205 01005 01207 11217 01202 01000 00200 00002"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "h"
        udtGerberCharData.CoordinateStreamString = "10005 00024 10015 00217 01017 01215 01205"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "i"
        udtGerberCharData.CoordinateStreamString = "10805 00817 10823 00824"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "j"
        udtGerberCharData.CoordinateStreamString = "10200 00600 00802 00817 10823 00824"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "k"
        udtGerberCharData.CoordinateStreamString = "10005 00024 10011 00111 01017 10111 01005"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "l"
        udtGerberCharData.CoordinateStreamString = "10705 00724"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "m"
        udtGerberCharData.CoordinateStreamString = "10005 00017 10015 00217 00617 00815 00805 10815 01017 01417 01615 01605"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "n"
        udtGerberCharData.CoordinateStreamString = "10005 00017 10015 00217 01017 01215 01205"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "o"
        udtGerberCharData.CoordinateStreamString = "11215 01017 00217 00015 00007 00205 01005 01207 01215"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "p"
        udtGerberCharData.CoordinateStreamString = "10017 00000 10015 00217 01017 01215 01207 01005 00205 00007"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "q"
        udtGerberCharData.CoordinateStreamString = "11215 01017 00217 00015 00007 00205 01005 01207 11217 01200"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "r"
        udtGerberCharData.CoordinateStreamString = "10005 00017 10015 00217 00817 01015"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "s"
        udtGerberCharData.CoordinateStreamString = "10007 00205 01005 01207 01209 01011 00211 00013 00015 00217 01017 01215"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "t"
        udtGerberCharData.CoordinateStreamString = "10724 00707 00905 01105 10417 01017"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "u"
        udtGerberCharData.CoordinateStreamString = "10017 00007 00205 01005 01207 11205 01217"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "v"
        udtGerberCharData.CoordinateStreamString = "10017 00605 01217"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "w"
        udtGerberCharData.CoordinateStreamString = "10017 00505 01017 01505 02017"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "x"
        udtGerberCharData.CoordinateStreamString = "10005 01217 10017 01205"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "y"
        udtGerberCharData.CoordinateStreamString = "10017 00705 11417 00400"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "z"
        udtGerberCharData.CoordinateStreamString = "10017 01217 00005 01205"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "{"
        udtGerberCharData.CoordinateStreamString = "10005 01405 10724 00711 10017 01417"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "|"
        udtGerberCharData.CoordinateStreamString = "10803 00824"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "}"
        udtGerberCharData.CoordinateStreamString = "10524 00924 00920 00520 00524"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "~"
        udtGerberCharData.CoordinateStreamString = "10618 00720 00920 01116 01316 01418"
        Me._charStreamArryLst.Add(udtGerberCharData)

        ' "S", "H", "E" and "J" were already added above, and GetCoordinateStream stops at the
        ' first match. These later strings are therefore never returned by a symbol lookup and are
        ' reachable only through CharacterArray.
        udtGerberCharData.Symbol = "S"
        udtGerberCharData.CoordinateStreamString = "10404 02020 12004 00420"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "H"
        udtGerberCharData.CoordinateStreamString = "10404 02020 12004 00420"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "E"
        udtGerberCharData.CoordinateStreamString = "11204 01220 10412 02012"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "J"
        udtGerberCharData.CoordinateStreamString = "10420 02020 02004 00404 00420"
        Me._charStreamArryLst.Add(udtGerberCharData)
        ' Character literals are turned into one-character strings so they can be compared with
        ' the String argument in GetCoordinateStream.
        udtGerberCharData.Symbol = "Ω"c.ToString
        udtGerberCharData.CoordinateStreamString = "10009 00005 00705 00709 00215 00217 00923 01023 01717 01715 01209 01205 01905 01909"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "µ"c.ToString
        udtGerberCharData.CoordinateStreamString = "10000 00017 10007 00205 01005 01207 01217"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "Δ"
        udtGerberCharData.CoordinateStreamString = "11223 00101 02301 01223"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "□"
        udtGerberCharData.CoordinateStreamString = "10101 02301 02323 00123 00101"
        Me._charStreamArryLst.Add(udtGerberCharData)
        udtGerberCharData.Symbol = "◊"
        udtGerberCharData.CoordinateStreamString = "11201 02312 01223 00112 01201"
        Me._charStreamArryLst.Add(udtGerberCharData)
        ' "*" is absent from the ASCII run above, so this entry is the one a lookup for it finds.
        udtGerberCharData.Symbol = "*"
        udtGerberCharData.CoordinateStreamString = "11201 01223 10112 02312 10404 02020 10420 02004"
        Me._charStreamArryLst.Add(udtGerberCharData)
    End Sub
    ''' <summary>
    ''' Splits a string into one-character strings using an array that grows after each store. The
    ''' result always has one more slot than there are characters, and the last slot is left
    ''' Nothing. For example, "11203" yields six slots, with indexes 0-4 holding the digits. An
    ''' empty string yields a single Nothing slot.
    ''' </summary>
    Private Function SplitCoodinateData(ByVal a_strData As String) As String()
        Dim strArray(0) As String
        Dim strChar As String
        For i As Integer = 1 To a_strData.Length
            strChar = Mid(a_strData, i, 1)
            strArray(UBound(strArray)) = strChar
            ' Growing after each store, rather than before, is what leaves the unused trailing
            ' slot.
            ReDim Preserve strArray(UBound(strArray) + 1)
        Next
        Return strArray
    End Function
    ''' <summary>
    ''' Does a linear scan and returns the first matching entry's string. When nothing matches it
    ''' returns an empty string; this includes a space or an argument longer than one character.
    ''' </summary>
    Private Function GetCoordinateStream(ByVal a_strCharacterSymbol As String) As String
        Dim strCoordinateStream As String = ""
        For i As Integer = 0 To Me._charStreamArryLst.Count - 1
            If a_strCharacterSymbol = Me._charStreamArryLst.Item(i).Symbol Then
                strCoordinateStream = Me._charStreamArryLst.Item(i).CoordinateStreamString
                Exit For
            End If
        Next
        Return strCoordinateStream
    End Function
    ''' <summary>
    ''' Measures text by laying out every character's segments. Each point is scaled by
    ''' a_sngTextSize / _intCHARACTER_RESOLUTION and shifted right by (a_sngTextSize +
    ''' a_sngAdditionalCharSpacing) * i. The size is the largest X and Y reached by any point,
    ''' measured from 0 rather than from the smallest coordinate, so blank space on the left or
    ''' bottom of the glyphs counts toward it. Empty text, or text whose symbols have no entries,
    ''' returns (0,0).
    ''' </summary>
    Public Function Get_Gerber_String_Size(ByVal a_strText As String, ByVal a_sngTextSize As Single, ByVal a_sngAdditionalCharSpacing As Single) As SizeF
        Dim sngCharacterWidth As Single, sngCharacterHeight As Single
        Dim arrLinesForCurrentChar As New ArrayList
        Dim chars() As Char = a_strText.ToCharArray
        Dim c As Char
        ' Font coordinates are whole units, and this factor maps them to the requested text size.
        Dim sngCharacterScaleFactor As Single = a_sngTextSize / _intCHARACTER_RESOLUTION
        Dim sngCurrentCharacterPosition As Single = 0.0!
        ' Each character is looked up on its own as a one-character string.
        For i As Integer = 0 To chars.Length - 1
            c = chars(i)
            arrLinesForCurrentChar = Generate_Lines_For_Character(CStr(c))
            ' The pitch is fixed per character and does not depend on glyph width. With size 10
            ' and spacing 2, the character at i = 2 is shifted by 24. Characters with no lines,
            ' such as a space, still take their slot, but trailing ones add nothing because the
            ' size comes only from points.
            sngCurrentCharacterPosition = (a_sngTextSize + a_sngAdditionalCharSpacing) * i
            For Each lineSeg As CGerberCharFontLine In arrLinesForCurrentChar
                ' These segments are new objects from Generate_Lines_For_Character, so overwriting
                ' their points here affects no other list.
                Dim sngStartPointX As Single = lineSeg.StartPoint.X * sngCharacterScaleFactor
                Dim sngStartPointY As Single = lineSeg.StartPoint.Y * sngCharacterScaleFactor
                Dim sngEndPointX As Single = lineSeg.EndPoint.X * sngCharacterScaleFactor
                Dim sngEndPointY As Single = lineSeg.EndPoint.Y * sngCharacterScaleFactor
                ' First pass scales into output units; the second assignment below adds the
                ' horizontal offset.
                lineSeg.StartPoint = New PointF(sngStartPointX, sngStartPointY)
                lineSeg.EndPoint = New PointF(sngEndPointX, sngEndPointY)
                Dim sngNewStartPntX As Single
                ' For i = 0 the offset is already 0, so both branches would give the same value.
                If i > 0 Then
                    sngNewStartPntX = lineSeg.StartPoint.X + sngCurrentCharacterPosition
                Else
                    sngNewStartPntX = lineSeg.StartPoint.X
                End If
                ' Y is never offset, so every character shares the same vertical placement.
                Dim sngNewStartPntY As Single = lineSeg.StartPoint.Y
                Dim sngNewEndPntX As Single
                If i > 0 Then
                    sngNewEndPntX = lineSeg.EndPoint.X + sngCurrentCharacterPosition
                Else
                    sngNewEndPntX = lineSeg.EndPoint.X
                End If
                Dim sngNewEndPntY As Single = lineSeg.EndPoint.Y
                lineSeg.StartPoint = New PointF(sngNewStartPntX, sngNewStartPntY)
                lineSeg.EndPoint = New PointF(sngNewEndPntX, sngNewEndPntY)
                ' Both running maxima start at 0 and only grow, so the reported size can never be
                ' negative.
                If sngNewEndPntX >= sngCharacterWidth Then sngCharacterWidth = sngNewEndPntX
                If sngNewStartPntX >= sngCharacterWidth Then sngCharacterWidth = sngNewStartPntX
                If sngNewEndPntY >= sngCharacterHeight Then sngCharacterHeight = sngNewEndPntY
                If sngNewStartPntY >= sngCharacterHeight Then sngCharacterHeight = sngNewStartPntY
            Next
        Next
        ' Width is the rightmost scaled point of any character, not the character count times the
        ' pitch; height is the highest scaled Y.
        Return New SizeF(sngCharacterWidth, sngCharacterHeight)
    End Function
End Class
