Option Strict On

Imports System.Drawing.Imaging
Imports System.Windows.Forms

Partial Public Class SI_ImageControl
    Inherits UserControl

#Region "Functions"

    ''' <summary>
    ''' Builds the preset layout for one structure code, stores it as the structure to draw, and
    ''' queues a repaint. The name, the inversion flag and both hatching flags are passed on
    ''' unchanged. Every other constructor value is fixed by the code. Any code without its own
    ''' Case, including zero and negative numbers, leaves no structure and clears the control to
    ''' DarkSlateGray. VB runs only the first Case that matches, so a second Case for a code that
    ''' already has one would never be reached.
    ''' </summary>
    Public Sub CreateStructure_ByNumber(pint_StructureNumber As Integer, _
                                               pstr_StructureName As String, _
                                               pbln_StructureIsInverted As Boolean, _
                                               pblnLowerGNDHatching As Boolean, _
                                               pblnUpperGNDHatching As Boolean)

        ' This is stored before the Select, so it records the requested inversion even when the
        ' code is unknown and no structure is built. Each constructor below also receives the same
        ' value directly.
        _blnCurrentStructureMirrorState = pbln_StructureIsInverted

        ' Every new structure starts solid. A wireframe setting left over from the previous
        ' structure is dropped here, and each constructor below reads this False from the field.
        _blnCurrentStructureWireframeState = False

        ' Parameters are switched back on for every new structure. The cases read this field, so
        ' this assignment must stay ahead of the Select.
        _blnCurrentStructureShowParameterState = True

        ' This is cleared before any constructor runs. If a CStructure constructor throws, the
        ' field is left as Nothing instead of keeping the structure built for the previous code.
        _CurrentDrawnStructure = Nothing

        ' Neither local is ever reassigned in this method. Every NG client case passes True and
        ' every NS client case passes False.
        Dim blnNGClient As Boolean = True, blnNSClient As Boolean = False
        ' As with the client pair, an NG component case always passes True and an NS component
        ' case always passes False. NG and NS values appear only in the coil codes, where they are
        ' the eighth value.
        Dim blnNGComponent As Boolean = True, blnNSComponent As Boolean = False

        ' The cases below use four argument shapes. Positions count the values after the name.
        ' Two-digit codes pass 14 arguments, with 0 first and the integer 1 sixth. Codes 111 to
        ' 194 and 1111 to 1125 pass 16, with 1 first, 2 sixth, a Boolean seventh, and
        ' blnNGComponent or blnNSComponent eighth. Codes 1132 to 1136 pass 14, with 1 first, 5
        ' second, and a Boolean sixth where the two-digit codes have the integer 1. The
        ' three-digit codes from 2xx to 9xx pass 16, with blnNGClient or blnNSClient seventh and
        ' the integer 0 or 1 eighth, where the coil codes have a Boolean. Under Option Strict On,
        ' a value of the wrong type in any slot either fails to compile or binds to a different
        ' constructor. Copy a new case from one that has the same shape.
        Select Case pint_StructureNumber
                'Fully Numbered!
                'UG - alone - NC
            Case 11
                ' Two-digit codes: the tens digit picks the second value. Tens 1 gives 0. Tens 5
                ' gives 1 with units 1 or 2, and 2 with units 5 or 6. Tens 2 and 6 give 3, and
                ' tens 3 gives 4. The units digit then picks the fourth and fifth values. For tens
                ' 1 and 5, units 1 or 5 give 1,0 and units 2 or 6 give 2,0. For tens 2 and 3, 2
                ' gives 1,1, 3 gives 2,1, 4 gives 2,2 and 5 gives 1,2. For example, 24 gives
                ' 0,3,False,2,2,1. Me.Size and a Graphics from Me.CreateGraphics are taken at this
                ' moment, so the structure is built for the control as it is during this call.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName, _
                                                        0, _
                                                        0, _
                                                        False, _
                                                        1, _
                                                        0, _
                                                        1, _
                                                        pbln_StructureIsInverted, _
                                                        pblnLowerGNDHatching, _
                                                        pblnUpperGNDHatching, _
                                                        _blnCurrentStructureWireframeState, _
                                                        _blnCurrentStructureShowParameterState, _
                                                        Me.CreateGraphics, _
                                                        Me.Size)
                'UG - const Diff - NC
            Case 12
                ' Code 12 matches 11 except for a fourth value of 2 instead of 1. This is the same
                ' step that separates 52 from 51 and 56 from 55. Explicit underscores and bare
                ' line breaks after commas are both valid continuations, so either style compiles
                ' the same.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


            ' Tens 5 with units 1 gives a second value of 1. Everything else matches 11.
            Case 51
                ' Traced in full, this call passes the name, then 0,1,False,1,0,1, then the
                ' inversion flag and both hatching flags, then False and True from the two state
                ' fields, a new Graphics and the current size. The second value 1 follows the
                ' endings 51 and 52 in every family: 51 and 52 give 0,1, 151 and 152 give 1,1, 851
                ' gives 2,1 and 951 gives 3,1. So the first value marks the family and the second
                ' follows the last two digits. A new code's second value can be read off any
                ' sibling that has the same ending.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName, _
                                                        0, _
                                                        1, _
                                                        False, _
                                                        1, _
                                                        0, _
                                                        1, _
                                                        pbln_StructureIsInverted, _
                                                        pblnLowerGNDHatching, _
                                                        pblnUpperGNDHatching, _
                                                        _blnCurrentStructureWireframeState, _
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 52 matches 51 except for a fourth value of 2.
            Case 52
                ' For 52 the values are 0,1,False,2,0,1. The tens-5 two-digit group holds only
                ' units 1, 2, 5 and 6, so 53, 54, 57 and the rest reach Case Else and the control
                ' is cleared to DarkSlateGray. In the tens-1 and tens-5 groups of every family, a
                ' final digit of 2 or 6 gives a fourth value of 2: 12, 52, 56, 112, 156, 812 and
                ' 556 all pass 2 there. Their partners ending in 1 or 5 pass 1. The fifth value
                ' stays 0 throughout these groups, in every family.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'UG - alone - client
            Case 55
                ' Tens 5 with units 5 moves the second value to 2. The fourth and fifth values
                ' stay 1 and 0, as in 51.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'UG - const Diff - NC
            Case 56
                ' Code 56 matches 55 except for a fourth value of 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


                'UG - const Diff - client
            Case 22
                ' Code 22 is the first two-digit code with a nonzero fifth value. The second value
                ' is 3, and the fourth and fifth are 1 and 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
            ' Code 25 matches 22 except for a fifth value of 2. Units 5 here means 1,2, not the
            ' 1,0 it means after tens 5.
            Case 25
                ' The values here are 0,3,False,1,2,1. No code from 2xx to 9xx ends in 24 or 25,
                ' so a request such as 425 or 825 finds no Case and clears the control. Among the
                ' coil codes, 125, 165, 1125 and the NG code 127 all carry the same 1,2 pair in
                ' fourth and fifth place, so 25 is the case to compare with when any of them
                ' changes. Each Case label here is a distinct constant, so listing this case ahead
                ' of 23 and 24 has no effect on which branch runs.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        3,
                                                        False,
                                                        1,
                                                        2,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 23 matches 22 except for a fourth value of 2.
            Case 23
                ' Traced, 23 gives 0,3,False,2,1,1. The ending 3 has the steadiest pair in the
                ' method. Every code ending in 23 or 33 passes 2 then 1 in fourth and fifth place,
                ' across the two-digit, coil and 2xx to 9xx families alike: 123, 1123, 823, 323,
                ' 133, 433 and 333 are examples. The NG codes 129 and 138, which repeat 123 and
                ' 133, pass the same pair. The one exception is 1133, a switch code in the shorter
                ' shape, which passes 3 then 2. A new code ending in 23 in any integer-sixth
                ' family takes this pair.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
            ' Code 24 has 2 in both the fourth and fifth values. It is the only tens-2 code that
            ' changes both from 22.
            Case 24
                ' With 24 the values are 0,3,False,2,2,1. The pair 2,2 recurs in 34, in the coil
                ' codes 124 and 134, and in the NG code 194, which repeats 124. There is no Case
                ' for 1124, and no code from 2xx to 9xx ends in 24. So a final 4 after tens 2
                ' means 2,2 only in the two-digit and coil families. In the two-digit group, tens
                ' 2 covers units 2 to 5 only, so 21 and 26 reach Case Else, as does any other
                ' tens-2 code outside that run.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        3,
                                                        False,
                                                        2,
                                                        2,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 64 matches 22 in every value except the third, which is True. Tens 6 is the
            ' only two-digit group that passes True there.
            Case 64
                ' Traced, 64 gives 0,3,True,1,1,1. A True third value appears in six cases only:
                ' 64, 65, 164, 165, 1134 and 1135. In the tens-6 group the units digit does not
                ' carry its tens-2 meaning. Code 64 takes the 1,1 pair that 22 uses, not the 2,2
                ' of 24, and 65 takes the 1,2 of 25. So a new tens-6 code should start from 22 or
                ' 25 and change only the third value. Reusing the units digit as tens 2 reads it
                ' would give the wrong pair.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        3,
                                                        True,
                                                        1,
                                                        1,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 65 matches 25 except for True in the third value. It pairs with 64 the same way
            ' 25 pairs with 22.
            Case 65
                ' Code 65 passes 0,3,True,1,2,1. Codes 61 to 63 and 66 to 69 have no Case and
                ' reach Case Else. The True-third pattern has a coil counterpart in 165, but there
                ' is no NG counterpart and no 11xx counterpart, so 1165 also clears the control.
                ' Every True-third case keeps a second value of 3 except the switch codes 1134 and
                ' 1135. Those pass 5, because the whole 1132 to 1136 range uses 5 in that slot.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        3,
                                                        True,
                                                        1,
                                                        2,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


            ' Tens 3 gives a second value of 4. The units follow tens 2, so 32 matches 22 except
            ' for 4 in second place.
            Case 32
                ' Code 32 passes 0,4,False,1,1,1. Tens 3 gives a second value of 4 in the
                ' two-digit, coil and 2xx to 9xx families: 32 to 35, 132 to 135, 137 to 139 and
                ' codes such as 432 or 335 all pass 4. The 11xx range breaks this. Codes 1132 to
                ' 1136 pass 5 and use the shorter argument shape. They are not False-seventh
                ' copies of 132 to 135 in the way that 1122, 1123 and 1125 copy 122, 123 and 125.
                ' Codes 31 and 36 have no Case.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 35 matches 25 except for the second value of 4. Its fourth and fifth values are
            ' 1 and 2.
            Case 35
                ' Code 35 passes 0,4,False,1,2,1. In the two-digit and coil families, a final 5
                ' after tens 2 or 3 means 1,2 and a final 4 means 2,2. The 2xx to 9xx codes shift
                ' this by one, so the pair in 35 is the pair passed by 434, 534, 234 and 334, not
                ' the one passed by 435. Before adding a code that ends in 35, settle which family
                ' it joins. The same last digits give a different fourth value under the two
                ' conventions.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 33 matches 23 except for the second value of 4.
            Case 33
                ' Code 33 passes 0,4,False,2,1,1. Its coil copy is 133 and its NG coil copy is
                ' 138. The codes 433, 233, 533 and 333 carry the same last-two-digit values
                ' together with their own hundreds-digit settings. None of 833, 633, 933 or 733
                ' has a Case. Codes ending in 32 to 35 exist only where the hundreds digit is 2,
                ' 3, 4 or 5, so a request for 633 reaches Case Else and clears the control.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


            ' Code 34 passes 2 and 2 in the fourth and fifth values, the same pair as 24. The
            ' three-digit codes ending in 34 use a different pair, so don't copy across families
            ' by units digit alone.
            Case 34
                ' Code 34 passes 0,4,False,2,2,1 and is the last two-digit case. Sixteen two-digit
                ' codes have a Case: 11, 12, 22 to 25, 32 to 35, 51, 52, 55, 56, 64 and 65. Any
                ' other value from 1 to 99, such as 13, 21 or 99, reaches Case Else. A code is
                ' recognised only by its exact number, and nothing computes values from the
                ' digits. The digit patterns traced in these comments hold only because each case
                ' writes out its values by hand, so a new case has to be checked against them.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


            ' The coil codes take the two-digit pattern with 1 first and 2 sixth. The seventh
            ' value is True for the three-digit codes and False for the four-digit 11xx codes,
            ' which otherwise repeat them. Code 111 follows 11: second 0, fourth 1, fifth 0.
            Case 111
                'single Coil     
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 112 matches 111 except for a fourth value of 2.
            Case 112
                'const Diff Coil? '72 Chart
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


                '48 Chart
                'single Coil     
            Case 1111
                ' Code 1111 matches 111 in every value except the seventh, which is False.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        False,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

                'const Diff Coil
            Case 1112
                ' Code 1112 matches 112 except for False in the seventh value. It relates to 1111
                ' as 112 relates to 111.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        False,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 151 follows 51. The second value is 1, and the fourth and fifth are 1 and 0.
            Case 151
                'slot/Bar
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)


            ' Code 152 matches 151 except for a fourth value of 2.
            Case 152
                'const Diff Coil
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


            ' Code 1151 matches 151 except for False in the seventh value.
            Case 1151
                'slot/Bar Below Coil
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        False,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 1152 matches 152 except for False in the seventh value.
            Case 1152
                'const Diff Coil
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        False,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 155 follows 55. The second value is 2, and the fourth and fifth are 1 and 0.
            Case 155
                'single Coil
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 156 matches 155 except for a fourth value of 2.
            Case 156 '72 Chart
                'const Diff Coil
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


            ' Code 122 follows 22. The second value is 3, and the fourth and fifth are 1 and 1,
            ' with the NS component.
            Case 122
                'Comp...Terminal
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
            ' Code 125 matches 122 except for a fifth value of 2.
            Case 125
                'Coil /Comp...Terminal
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 164 matches 122 except for True in the third value. This repeats the step from
            ' 22 to 64.
            Case 164
                'Coil \Comp...Terminal
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        True,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'Coil \and/ Comp...Terminal
            Case 165
                ' Code 165 matches 125 except for True in the third value.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        True,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


            ' Code 123 matches 122 except for a fourth value of 2.
            Case 123
                'Comp /and\ Terminal
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'Coil /and\ Terminal
            Case 124
                ' Code 124 has 2 in both the fourth and fifth values, the same pair as 24.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

                'Coil
            Case 127
                ' Codes 127, 128, 129, 194, 137, 138 and 139 do not follow the units pattern. Each
                ' repeats an NS case but passes blnNGComponent instead. Code 127 equals 125 in
                ' every value except that component.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNGComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'const Diff Coil
            Case 128
                ' Code 128 equals 122 except for blnNGComponent. Note that it passes 1,1, while
                ' 127 passes 1,2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNGComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 129 equals 123 except for blnNGComponent.
            Case 129
                ' Code 129 passes 1,3,False,2,1,2,True and blnNGComponent. Seven cases pass
                ' blnNGComponent: 127, 128, 129, 194, 137, 138 and 139. All seven pass True
                ' seventh, and no 11xx code passes it. Their NS partners are 125, 122, 123 and 124
                ' for the first four, and 132, 133 and 135 for the last three. So 134, 164, 165
                ' and the tens-1 and tens-5 coil codes have no NG form. The last digit of an NG
                ' code says nothing about its values, so each one has to be matched to its partner
                ' by reading the numbers.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNGComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'const Diff Coil\ out then back to gnd
            Case 194
                ' Code 194 equals 124 except for blnNGComponent. It is the only code in the 190s.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNGComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 132 follows 32. The second value is 4, and the fourth and fifth are 1 and 1,
            ' with the NS component.
            Case 132
                'Comp. terminal, and Open Coil  
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 135 matches 132 except for a fifth value of 2. This matches the step from 32 to
            ' 35.
            Case 135
                ' Code 135 passes 1,4,False,1,2,2,True and blnNSComponent. The coil codes keep the
                ' two-digit convention for units 4 and 5. So 135 has the same fourth and fifth
                ' values as 35 and 125, not those of the 2xx to 9xx code 535, which passes 2,2.
                ' Worked from 35: put 1 first and keep 4,False,1,2. Then change the sixth value
                ' from 1 to 2, and add True and blnNSComponent. The same steps turn 32, 33 and 34
                ' into 132, 133 and 134.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'const Diff term out\ open\ and Coil out
            Case 133
                ' Code 133 matches 132 except for a fourth value of 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 134 has 2 in both the fourth and fifth values, like 34.
            Case 134
                ' Code 134 passes 1,4,False,2,2,2,True and blnNSComponent. It is the one tens-3
                ' coil code with no NG copy, since 137, 138 and 139 repeat 132, 133 and 135. Code
                ' 1134 is not its False-seventh copy either. It belongs to the shorter switch
                ' shape, passes 5 second and True third, and so binds to a different constructor
                ' overload. Code 136 has no Case, so the tens-3 coil group is 132 to 135 plus 137
                ' to 139.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

                'Coil
            Case 137
                ' Code 137 equals 132 except for blnNGComponent.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNGComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 138 equals 133 except for blnNGComponent.
            Case 138
                ' Code 138 passes 1,4,False,2,1,2,True and blnNGComponent. The last digits of the
                ' NG codes do not line up the same way in the two groups. Code 127 repeats 125 and
                ' passes 1,2, but 137 repeats 132 and passes 1,1. Likewise 128 repeats 122, while
                ' 138 repeats 133. Worked: to find the NS partner of an NG code, compare the
                ' second, fourth and fifth values. Here 4,2,1 matches 133 and no other code in the
                ' tens-3 coil group.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnNGComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
                'const Diff open out\
                'Ground
            Case 139
                ' Code 139 equals 135 except for blnNGComponent. It also equals 127 except for the
                ' second value of 4.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnNGComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 1122 matches 122 except for False in the seventh value. The same relation holds
            ' for 1123 with 123 and 1125 with 125.
            Case 1122
                'Single Passive Closed Coil - neutral client!
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        False,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
            ' Code 1123 matches 123 except for False in the seventh value.
            Case 1123
                'Single Passive Closed Coil - neutral client!
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        False,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
            ' Code 1125 matches 125 except for False in the seventh value.
            Case 1125
                'Single Passive Closed Coil - neutral client!
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        False,
                                                        blnNSComponent,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Codes 1132 to 1136 use the shorter shape. The sixth value is a Boolean, and there is
            ' no component value. Here the second value is always 5 and the fifth is always 2.
            ' Code 1132 passes 2 fourth and True sixth.
            Case 1132
                'Vertical Open switch spec
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        5,
                                                        False,
                                                        2,
                                                        2,
                                                        True,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
            ' Code 1133 matches 1132 except for a fourth value of 3. Only 1133 and 1135 pass 3 in
            ' that slot.
            Case 1133
                ' Code 1133 passes 1,5,False,3,2,True. Then come the inversion and hatching flags,
                ' the two state fields, the Graphics and the size, for fourteen arguments counting
                ' the name. No case outside 1132 to 1136 passes 5 second. Code 1133 shares its
                ' last digits with 33 and 133 but not their values: those pass 2,1 in fourth and
                ' fifth place, while 1133 passes 3,2. The sixth value is the Boolean True, and
                ' Option Strict On allows no implicit narrowing from Boolean to Integer. So this
                ' call cannot reach the integer-sixth constructor that 33 uses.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        5,
                                                        False,
                                                        3,
                                                        2,
                                                        True,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 1134 matches 1132 except for True in the third value.
            Case 1134
                'Vertical open switch WF on value-- (Client)
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        5,
                                                        True,
                                                        2,
                                                        2,
                                                        True,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)
            ' Code 1135 matches 1133 except for True in the third value.
            Case 1135
                ' Code 1135 passes 1,5,True,3,2,True. The five switch codes differ in three places
                ' only: the third value, the fourth value and the Boolean sixth. Code 1132 is
                ' False,2,True, 1133 is False,3,True, 1134 is True,2,True, 1135 is True,3,True and
                ' 1136 is False,2,False. The first four fill a two-by-two grid over the third and
                ' fourth values, and 1136 alone turns the sixth off. Codes 1131 and 1137 to 1139
                ' have no Case, so any other combination clears the control.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        5,
                                                        True,
                                                        3,
                                                        2,
                                                        True,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)

            ' Code 1136 matches 1132 except for False in the sixth value. It is the only case in
            ' this shape that passes False there.
            Case 1136
                'Vertical Open switch
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        5,
                                                        False,
                                                        2,
                                                        2,
                                                        False,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics,
                                                        Me.Size)


                'Empty
                '2 Term (Mirror/NonMirror)
            Case 811
                ' For the 2xx to 9xx codes, the hundreds digit fixes the first, sixth, seventh and
                ' eighth values. 8 gives 2,1,NS,0. 4 gives 2,1,NG,0. 6 gives 2,1,NS,1. 2 gives
                ' 2,1,NG,1. 9 gives 3,2,NS,0. 5 gives 3,2,NG,0. 7 gives 3,2,NS,1. 3 gives
                ' 3,2,NG,1. The last two digits follow the two-digit pattern, so 811 gives
                ' 2,0,False,1,0,1,False,0.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 812 matches 811 except for a fourth value of 2.
            Case 812
                ' Traced, 812 gives 2,0,False,2,0,1,False,0. The hundreds digit decodes by three
                ' tests. An odd digit gives 3 first and 2 sixth, and an even one gives 2 and 1. A
                ' digit of 6 or more passes blnNSClient, and a smaller one passes blnNGClient. The
                ' digits 2, 3, 6 and 7 pass 1 eighth, while 4, 5, 8 and 9 pass 0. For 8: even, so
                ' 2 and 1; at least 6, so NS; in the second set, so 0. The ending 12 then supplies
                ' 0 second, 2 fourth and 0 fifth.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Hundreds digit 4 switches the seventh value to blnNGClient and keeps the eighth at
            ' 0. Otherwise 411 matches 811.
            Case 411
                '2 Term Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 412 matches 411 except for a fourth value of 2.
            Case 412
                '2 Term Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

                'Empty almost flip!
            Case 611
                ' Hundreds digit 6 keeps blnNSClient and sets the eighth value to 1. Otherwise 611
                ' matches 811.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 612 matches 611 except for a fourth value of 2.
            Case 612
                ' Code 612 passes 2,0,False,2,0,1,False,1. Each hundreds digit that passes
                ' blnNSClient, that is 6, 7, 8 and 9, has exactly six codes, ending in 11, 12, 51,
                ' 52, 22 and 23. The digits 2, 3, 4 and 5 have twelve each, adding 55, 56 and 32
                ' to 35. So 655 or 632 reaches Case Else even though 255 and 232 build a
                ' structure. To add such a code, copy the case whose hundreds digit is four lower
                ' and switch its seventh value to blnNSClient.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)


                'Empty Almost Flip
            Case 211
                ' Hundreds digit 2 combines blnNGClient with an eighth value of 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 212 matches 211 except for a fourth value of 2.
            Case 212
                ' Code 212 passes 2,0,False,2,0,1,True,1. Hundreds digits four apart differ only
                ' in the client flag. So 212 and 612 match in every value but the seventh, and so
                ' do 411 and 811. The pairs 2 and 4, 3 and 5, 6 and 8, and 7 and 9 differ only in
                ' the eighth value, so 212 and 412 differ there alone. An even digit and the odd
                ' digit after it, such as 2 and 3, differ only in the first and sixth values.
                ' These steps let any 2xx to 9xx case be checked against a neighbour.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Units 51 give a second value of 1. Otherwise 851 matches 811.
            Case 851
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 852 matches 851 except for a fourth value of 2.
            Case 852
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 451 matches 851 except for blnNGClient.
            Case 451
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 452 matches 451 except for a fourth value of 2.
            Case 452
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)


            ' Units 55 give a second value of 2. Code 455 matches 451 except for that.
            Case 455
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 456 matches 455 except for a fourth value of 2.
            Case 456
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 651 matches 851 except for an eighth value of 1.
            Case 651
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 652 matches 651 except for a fourth value of 2.
            Case 652
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)



            ' Code 251 matches 451 except for an eighth value of 1.
            Case 251
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 252 matches 251 except for a fourth value of 2.
            Case 252
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 255 matches 455 except for an eighth value of 1.
            Case 255
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 256 matches 255 except for a fourth value of 2.
            Case 256
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

                'Passive Closed Coil with bar?
                'Mirror / NonMirror's
            Case 822
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 823 passes 2,3,False,2,1,1 with blnNSClient and 0. Its units 23 give the same
            ' 2,1 pair as the two-digit 23.
            Case 823
                'Bar Passive Closed Post
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 422 passes 3 second and 1,1 fourth and fifth, with blnNGClient and 0.
            Case 422
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 423 matches 422 except for a fourth value of 2.
            Case 423
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 622 matches 422 except for blnNSClient and an eighth value of 1.
            Case 622
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 623 matches 622 except for a fourth value of 2.
            Case 623
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 222 matches 422 except for an eighth value of 1.
            Case 222
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 223 matches 222 except for a fourth value of 2.
            Case 223
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Units 32 give a second value of 4 with 1,1 after it. Otherwise 432 matches 422.
            Case 432
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 433 matches 432 except for a fourth value of 2.
            Case 433
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 434 passes 1 then 2 in the fourth and fifth values, but the two-digit 34 and
            ' the coil 134 pass 2 then 2. In the 2xx to 9xx codes, units 4 gives 1,2 and units 5
            ' gives 2,2. This holds for 234/235, 534/535 and 334/335 as well.
            Case 434
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 435 passes 2 and 2, the pair that 34 and 134 use in the other families.
            Case 435
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        1,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 232 matches 432 except for an eighth value of 1.
            Case 232
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 233 matches 232 except for a fourth value of 2.
            Case 233
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 234 follows 434, giving 1,2 in the fourth and fifth values, with an eighth
            ' value of 1.
            Case 234
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 235 follows 435, giving 2,2, with an eighth value of 1.
            Case 235
                'Bar Passive Closed Post Client
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        1,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
                '3-Term Circuit
            Case 911
                ' Hundreds digit 9 gives a first value of 3 and a sixth value of 2, with
                ' blnNSClient and 0. Code 911 otherwise matches 811.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 912 matches 911 except for a fourth value of 2.
            Case 912
                ' Code 912 passes 3,0,False,2,0,2,False,0. In the 2xx to 9xx codes the first and
                ' sixth values always move together. Each case passes either 2 and 1 or 3 and 2,
                ' and never 2 and 2 or 3 and 1. Worked: 812 and 912 share every value except these
                ' two, which are 2 and 1 for the even digit 8 and 3 and 2 for the odd digit 9. A
                ' new odd-digit code must change both values, or it will pass a pair that no
                ' existing case uses.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 511 matches 911 except for blnNGClient.
            Case 511
                ' Code 511 passes 3,0,False,1,0,2,True,0. It is also 411 with the first and sixth
                ' values raised from 2 and 1 to 3 and 2, since 4 and 5 share the client flag and
                ' the eighth value. Worked from the digits: 5 is odd, so 3 and 2. It is below 6,
                ' so blnNGClient. It is in the set 4, 5, 8, 9, so 0. The ending 11 then gives 0
                ' second, 1 fourth and 0 fifth.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 512 matches 511 except for a fourth value of 2.
            Case 512
                ' Code 512 passes 3,0,False,2,0,2,True,0. Every code from 2xx to 9xx passes False
                ' third, so the True-third forms of 64, 65, 164 and 165 have no counterpart in
                ' these families. blnNGClient starts True and is the same local in all 48 NG
                ' client cases, twelve for each of the digits 2, 3, 4 and 5. Changing its initial
                ' value would flip the seventh value of every one of those cases at once, and
                ' would leave the NS client cases unchanged.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 711 matches 911 except for an eighth value of 1.
            Case 711
                ' Code 711 passes 3,0,False,1,0,2,False,1. Worked from the digits: 7 is odd, so 3
                ' and 2. It is 6 or more, so blnNSClient. It is in the set 2, 3, 6, 7, so 1
                ' eighth. Its NG twin four digits down is 311, which differs only in the seventh
                ' value. Its neighbour 911 differs only in the eighth value, passing 0 where 711
                ' passes 1. The ending 11 supplies the same 0 second, 1 fourth and 0 fifth in all
                ' of them.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 712 matches 711 except for a fourth value of 2.
            Case 712
                ' Code 712 passes 3,0,False,2,0,2,False,1. The 7xx group is 711, 712, 751, 752,
                ' 722 and 723. blnNSClient starts False and is the only value any NS client case
                ' passes seventh, in 24 cases in all, so each of them depends on that one initial
                ' value. The eighth value is written on the same source line as the seventh, after
                ' a comma. Both have to be read together when two cases are compared, or a
                ' difference in the eighth is easy to miss.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 311 combines blnNGClient with an eighth value of 1, with 3 first.
            Case 311
                ' Code 311 passes 3,0,False,1,0,2,True,1. Its first seven values read almost like
                ' coil 111, which passes 1,0,False,1,0,2,True. What separates the two calls is the
                ' eighth slot. Here it holds the Integer literal 1, while 111 passes the Boolean
                ' blnNSComponent. Under Option Strict On neither type converts implicitly to the
                ' other, so the type of that eighth slot, not how the row looks, decides which
                ' 16-argument constructor receives the call.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 312 matches 311 except for a fourth value of 2.
            Case 312
                ' Code 312 passes 3,0,False,2,0,2,True,1. The 3xx group has twelve codes: 311,
                ' 312, 351, 352, 355, 356, 322, 323, 332, 333, 334 and 335. Any other three-digit
                ' code beginning with 3, such as 313 or 336, reaches Case Else. Against 311 only
                ' the fourth value changes, from 1 to 2. Against 712, which has the same fourth
                ' value, only the client flag differs, since 3 and 7 are four apart.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 951 matches 911 except for a second value of 1.
            Case 951
                ' Code 951 passes 3,1,False,1,0,2,False,0. Worked from the digits: 9 is odd, at
                ' least 6 and in the set 4, 5, 8, 9, which gives 3 first, 2 sixth, blnNSClient and
                ' 0. The ending 51 supplies 1 second, 1 fourth and 0 fifth. Three other codes
                ' share this ending with an odd hundreds digit: 551, 751 and 351. All four pass
                ' 3,1,False,1,0,2 before the client flag and eighth value.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 952 matches 951 except for a fourth value of 2.
            Case 952
                ' Code 952 passes 3,1,False,2,0,2,False,0. Together with 851, 852 and 951, it is
                ' one of four codes that pass blnNSClient with 0 eighth and end in 51 or 52. The
                ' 9xx group has no 955 or 956, because the endings 55 and 56 appear only with
                ' blnNGClient. So 955 reaches Case Else, even though 555 and 355 build a
                ' structure. The fourth value 2 comes from the final digit 2, as in every code
                ' ending in 52.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 551 matches 951 except for blnNGClient.
            Case 551
                ' Code 551 passes 3,1,False,1,0,2,True,0. A hundreds digit four below another
                ' shares every value with it but the client flag, so 551 against 951 is a one-slot
                ' change. The client flag is read from the local blnNGClient when the call is
                ' made. No field or parameter of this method can change what reaches the
                ' constructor in that slot. The same holds for the literal 0 in the eighth slot,
                ' which is fixed by the code.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 552 matches 551 except for a fourth value of 2.
            Case 552
                ' Code 552 passes 3,1,False,2,0,2,True,0. The tens-5 endings in the 5xx group are
                ' 551, 552, 555 and 556. These are the same four endings as the two-digit 51, 52,
                ' 55 and 56 and the coil 151, 152, 155 and 156. In every family the second value
                ' follows them, 1 for 51 and 52 and 2 for 55 and 56. So 552 takes 1 second from
                ' its ending and 2 fourth from its final digit.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

                '555 = 32 numbering with added comp branch
            Case 555
                ' Code 555 matches 551 except for a second value of 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
                'Ditto

            Case 556
                ' Code 556 matches 555 except for a fourth value of 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

                'single Term then 3 term (mirror) 751  is 421 as No 3 Term in the model yet
            Case 751
                ' Code 751 matches 951 except for an eighth value of 1, as hundreds digit 7
                ' requires. Its first value is 3.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 752 matches 751 except for a fourth value of 2.
            Case 752
                ' Code 752 passes 3,1,False,2,0,2,False,1. Worked from the digits: 7 is odd, at
                ' least 6 and in the set 2, 3, 6, 7, which gives 3 and 2, blnNSClient and 1. The
                ' ending 52 supplies 1 second, 2 fourth and 0 fifth. Its twin four digits down,
                ' 352, differs only in the seventh value. Its neighbour 952 differs only in the
                ' eighth value, 0 instead of 1. There is no Case for 421, so that code reaches
                ' Case Else.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 351 matches 551 except for an eighth value of 1.
            Case 351
                ' Code 351 passes 3,1,False,1,0,2,True,1. The endings 51 and 52 exist in all eight
                ' hundreds families, sixteen cases from 251 to 952. Within each pair only the
                ' fourth value changes, 1 for the code ending in 1 and 2 for the code ending in 2.
                ' The second value 1 and the fifth value 0 are the same in all sixteen, so the
                ' hundreds digit and that final digit together fix every value.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 352 matches 351 except for a fourth value of 2.
            Case 352
                ' Code 352 passes 3,1,False,2,0,2,True,1. It pairs with 252, since the digits 2
                ' and 3 both pass blnNGClient and 1 eighth. The two differ only in the first and
                ' sixth values, 2 and 1 for 252 and 3 and 2 for 352. Compared with 552, the only
                ' change is the eighth value, 1 here and 0 there. Compared with 752, the only
                ' change is the client flag.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 355 matches 555 except for an eighth value of 1.
            Case 355
                ' Code 355 passes 3,2,False,1,0,2,True,1. The ending 55 exists in four families
                ' only: 255, 455, 555 and 355, all with blnNGClient. Across them the first and
                ' sixth values are 2 and 1 for the even digits 2 and 4, and 3 and 2 for 5 and 3.
                ' The eighth value is 1 for 2 and 3 and 0 for 4 and 5. Every one of them passes 2
                ' second and 1,0 in fourth and fifth place.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 356 matches 355 except for a fourth value of 2.
            Case 356
                ' Code 356 passes 3,2,False,2,0,2,True,1. The ending 56 repeats 55 with 2 fourth,
                ' here as in 56, 156, 256, 456 and 556. There is no 11xx code ending in 55 or 56.
                ' So outside the two-digit group and the 2xx to 9xx codes, only the coil codes 155
                ' and 156 carry this pair. Against 355 the only change is the fourth value.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 922 passes 3 second and 1,1 after it, with blnNSClient and 0. It has the same
            ' second, fourth and fifth values as 822.
            Case 922 '72ish
                ' Code 922 passes 3,3,False,1,1,2,False,0. Its first six values equal those of
                ' coil 122, which passes 1,3,False,1,1,2, in every place but the first. The
                ' seventh and eighth values set the two shapes apart. Code 122 passes True and the
                ' Boolean blnNSComponent, while 922 passes blnNSClient, which is False, and the
                ' Integer 0. A code meant to follow 122 must keep a Boolean eighth value.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 923 matches 922 except for a fourth value of 2.
            Case 923 '72ish
                ' Code 923 passes 3,3,False,2,1,2,False,0. The endings 22 and 23 are the only
                ' tens-2 endings in the 2xx to 9xx range, and they exist in all eight families, so
                ' 924 or 925 reaches Case Else. Each of these pairs keeps 3 second and 1 fifth,
                ' and the fourth value is 1 for 22 and 2 for 23. Against 523 only the client flag
                ' changes.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNSClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 522 matches 922 except for blnNGClient.
            Case 522
                ' Code 522 passes 3,3,False,1,1,2,True,0. Worked from the digits: 5 is odd, below
                ' 6 and in the set 4, 5, 8, 9, which gives 3 and 2, blnNGClient and 0. The ending
                ' 22 supplies 3 second, 1 fourth and 1 fifth. Compared with 422, which passes
                ' 2,3,False,1,1,1,True,0, only the first and sixth values change.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 523 matches 522 except for a fourth value of 2.
            Case 523
                ' Code 523 passes 3,3,False,2,1,2,True,0. In the odd-digit groups the sixth value
                ' is 2, the same as in every coil code. So a row of 3,3,False,2,1,2 looks much
                ' like coil 123, which passes 1,3,False,2,1,2. Of those six values, only the first
                ' tells them apart, and the types in the seventh and eighth slots then decide
                ' which constructor is called.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 722 matches 922 except for an eighth value of 1.
            Case 722
                ' Code 722 passes 3,3,False,1,1,2,False,1. It differs from 322 only in the client
                ' flag and from 922 only in the eighth value. The four odd-digit codes ending in
                ' 22, namely 322, 522, 722 and 922, share the first six values 3,3,False,1,1,2.
                ' Between them they cover all four combinations of client flag and eighth value.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 723 matches 722 except for a fourth value of 2.
            Case 723
                ' Code 723 passes 3,3,False,2,1,2,False,1. Its even-digit counterpart 623 passes
                ' 2,3,False,2,1,1,False,1, so the two differ only in the first and sixth values.
                ' All eight codes ending in 23 pass 3 second, 2 fourth and 1 fifth, and the
                ' hundreds digit alone sets the rest.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNSClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 322 matches 522 except for an eighth value of 1.
            Case 322
                ' Code 322 passes 3,3,False,1,1,2,True,1. It is also 222 with the first and sixth
                ' values raised from 2 and 1 to 3 and 2, since the digits 2 and 3 share
                ' blnNGClient and 1 eighth. From the inversion flag onward, every argument is the
                ' same expression in every case. So only the first eight values need checking when
                ' this case is compared with another.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 323 matches 322 except for a fourth value of 2.
            Case 323
                ' Code 323 passes 3,3,False,2,1,2,True,1. Worked from the digits: 3 is odd, below
                ' 6 and in the set 2, 3, 6, 7, which gives 3 and 2, blnNGClient and 1. The ending
                ' 23 then gives 3 second, 2 fourth and 1 fifth. The eighth value here is an
                ' Integer literal, while the True in the seventh slot comes from the local
                ' blnNGClient and is not written as a literal.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 532 passes 4 second and 1,1 after it, with blnNGClient and 0.
            Case 532
                ' Code 532 passes 3,4,False,1,1,2,True,0. The endings 32 to 35 appear only with
                ' the hundreds digits 2, 3, 4 and 5, and each set of four passes 4 second. Their
                ' fourth and fifth values are 1,1 for 32, 2,1 for 33, 1,2 for 34 and 2,2 for 35.
                ' Code 532 matches coil 132 in its second to sixth values, 4,False,1,1,2, so once
                ' again the first value is what separates them.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)
            ' Code 533 matches 532 except for a fourth value of 2.
            Case 533
                ' Code 533 passes 3,4,False,2,1,2,True,0. Against 433, which passes
                ' 2,4,False,2,1,1,True,0, only the first and sixth values change. Against 333 only
                ' the eighth value changes. None of 833, 933, 633 or 733 has a Case, so no code
                ' ending in 33 passes the NS client flag. Only the coil code 133 passes an NS
                ' value in that range, and it does so through blnNSComponent.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 534 passes 1,2, like 434, not the 2,2 of the two-digit 34.
            Case 534
                ' Code 534 passes 3,4,False,1,2,2,True,0. The pair 1,2 is the one coil 135 uses,
                ' and 135 also passes 4 second and 2 sixth. So 534 and 135 agree in their second
                ' to sixth values, 4,False,1,2,2. Going by the last digit alone would point to
                ' 134, which passes 2,2, but the values show that 534 matches 135.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 535 passes 2,2, like 435.
            Case 535
                ' Code 535 passes 3,4,False,2,2,2,True,0. This is coil 134 in its second to sixth
                ' values, 4,False,2,2,2. In the NG families the endings 34 and 35 always differ in
                ' the fourth value alone, 1 for 34 and 2 for 35, with the fifth held at 2. Against
                ' 435 only the first and sixth values change, and against 335 only the eighth.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        blnNGClient, 0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 332 matches 532 except for an eighth value of 1.
            Case 332
                ' Code 332 passes 3,4,False,1,1,2,True,1. The four codes ending in 32, which are
                ' 232, 332, 432 and 532, all pass 4,False,1,1 in second to fifth place. The
                ' hundreds digit sets the first, sixth and eighth values. Worked for 232: 2 is
                ' even, so 2 and 1, and it is in the set 2, 3, 6, 7, so 1 eighth. That gives
                ' 2,4,False,1,1,1,True,1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 333 matches 332 except for a fourth value of 2.
            Case 333
                ' Code 333 passes 3,4,False,2,1,2,True,1. With 233, 433 and 533 it makes four
                ' codes that differ only in the first, sixth and eighth values. It shares its last
                ' digits with 33, 133 and 1133. It shares its fourth and fifth values, 2 and 1,
                ' with 33 and 133 but not with 1133, which passes 3 and 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 334 passes 1,2, the same pair as 434 and 534, with an eighth value of 1.
            Case 334
                ' Code 334 passes 3,4,False,1,2,2,True,1. It differs from 335 only in the fourth
                ' value and from 534 only in the eighth. Worked: start from the two-digit 35,
                ' which passes 4,False,1,2 in second to fifth place. Put 3 first and 2 sixth for
                ' the odd digit, then add blnNGClient and 1 for hundreds digit 3.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' Code 335 passes 2,2 with an eighth value of 1. It is the last case before unknown
            ' codes fall through to Case Else.
            Case 335
                ' Code 335 passes 3,4,False,2,2,2,True,1. Counting every Case label in the Select
                ' gives 16 two-digit codes, 30 coil codes in the 16-argument shape, five switch
                ' codes and 72 codes from 2xx to 9xx, 123 in all. Any value outside those 123
                ' reaches Case Else. After this assignment, control leaves the Select and reaches
                ' Me.Invalidate, as it does for every code that matches.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        blnNGClient, 1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        Me.CreateGraphics, _
                                                        Me.Size)

            ' An unknown code is not treated as an error here. It ends with the field set to
            ' Nothing and the control cleared, and nothing is raised to the caller.
            Case Else
                ' The field is already Nothing from the reset before the Select. Setting it again
                ' keeps this branch correct on its own if that reset is ever moved.
                _CurrentDrawnStructure = Nothing
                ' This clear paints straight onto the window at once, through a temporary
                ' Graphics. The Invalidate below still queues a normal repaint, so whatever that
                ' repaint draws with no structure is what finally stays on screen.
                Using g As Graphics = Me.CreateGraphics()
                    ' Clear fills the whole drawing area of this Graphics with the named color,
                    ' and for a Graphics from CreateGraphics that area is the control's client
                    ' area. The Using block disposes this Graphics at End Using, even if Clear
                    ' throws, so no drawing surface from this branch outlives the call. The
                    ' Graphics objects created in the other branches are handed to the CStructure
                    ' constructor instead, and this method keeps no reference to them.
                    g.Clear(Color.DarkSlateGray)
                End Using
        End Select

        ' This runs on every path, known code or not, so each call ends with a repaint request.
        ' The repaint itself happens later, on the message loop, not inside this method.
        Me.Invalidate()

    End Sub

#End Region

End Class
