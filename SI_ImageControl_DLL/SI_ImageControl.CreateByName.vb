Imports System.Drawing.Drawing2D
Imports System.Math

Partial Public Class SI_ImageControl
    Inherits System.Windows.Forms.UserControl

#Region "Public Properties and Procedures"
    ''' <summary>
    ''' Builds the structure for one of a fixed list of names and queues a repaint. The inversion
    ''' flag and both hatching flags go unchanged to every CStructure, while the wireframe and
    ''' parameter-display states are reset on each call. A name that is not listed leaves no
    ''' structure and fills the area with DarkSlateGray.
    ''' </summary>
    Public Sub CreateStructure_ByName(pstr_StructureName As String, pbln_StructureIsInverted As Boolean, pblnLowerGNDHatching As Boolean, pblnUpperGNDHatching As Boolean)

        ' The name and the three flags are stored before the lookup, so they always show the last
        ' request even when it matched no case.
        _currentStructureName = pstr_StructureName
        ' Each branch below passes the parameter pbln_StructureIsInverted to its constructor, not
        ' this field, so both start equal. Boolean is a value type, so a later write to this field
        ' alone does not change the structure built in this call.
        _blnCurrentStructureMirrorState = pbln_StructureIsInverted
        ' Every constructor call below takes pblnLowerGNDHatching directly, in the slot just
        ' before the upper hatching flag. Swapping those two arguments in any one branch would
        ' exchange lower and upper hatching for that name only.
        _blnCurrentStructureLowerGNDHatchingState = pblnLowerGNDHatching
        ' Like the lower flag, this value reaches each constructor through the parameter
        ' pblnUpperGNDHatching, not through this field. It is placed right after the lower flag
        ' and before the wireframe field, and the stored field only mirrors it.
        _blnCurrentStructureUpperGNDHatchingState = pblnUpperGNDHatching
        ' Every call switches wireframe off, whatever it was before. A caller that wants wireframe
        ' has to set it again after this method returns.
        _blnCurrentStructureWireframeState = False
        ' Parameter display is likewise forced back on for every new structure. Both values are
        ' then passed to the constructor from these fields, so the new structure starts in this
        ' state.
        _blnCurrentStructureShowParameterState = True
        ' The field is cleared before the name is looked up. If a CStructure constructor throws,
        ' the field is then Nothing instead of still holding the previous structure, which would
        ' no longer match the name and flags just stored.
        _CurrentDrawnStructure = Nothing

        ' These four locals are fixed values that only label Boolean arguments below; nothing in
        ' this method changes them. blnWithLowerGround and blnNoLowerGround appear only in the
        ' coplanar cases, where the name says whether there is a lower ground.
        Dim blnWithLowerGround As Boolean = True
        ' blnNoLowerGround is False. In the coplanar and Diff coplanar cases it fills the
        ' lower-ground slot only when the name lacks "With Lower Ground", and only in the surface,
        ' coated and embedded families. The offset families pass blnWithLowerGround for every
        ' name, so this local never appears in them.
        Dim blnNoLowerGround As Boolean = False
        ' blnReferencePlane and blnOffsetStructure appear only in the edge-coupled cases and fill
        ' the same slot there, so the choice between them, not its name, decides the value passed.
        Dim blnReferencePlane As Boolean = True
        ' blnOffsetStructure is False. Every edge-coupled case whose name does not end in 1R
        ' passes it, including the Without Ground and 1E names. The broadside cases have no slot
        ' for it or for blnReferencePlane, so neither local reaches them.
        Dim blnOffsetStructure As Boolean = False

        ' Select Case takes the first Case that matches, so a label repeated further down would
        ' never be reached. Matching is an exact comparison under the default binary string
        ' compare. A name that differs in case, spacing or a trailing space falls through to Case
        ' Else, and so does Nothing, because no label is empty.
        Select Case pstr_StructureName
            ' First argument group, single-ended microstrip and stripline. The first numeric value
            ' is 0 and the second follows the name prefix: 0 Surface, 1 Coated, 2 Dual Coated, 3
            ' Embedded, 4 Offset. The Boolean is True only when the name contains 1E. The next two
            ' values are the numbers before B and before A, with 0 when the name has no A, and the
            ' last numeric value is 1. For example, "Embedded Microstrip 2B1A" gives 0, 3, False,
            ' 2, 1, 1.
            Case "Surface Microstrip 1B"
                ' CreateGraphics() is called afresh for each structure and handed to the
                ' constructor. This method keeps no reference to it and does not dispose it. Size
                ' is the control's size at this moment, passed as a value, so a later resize does
                ' not reach this structure unless the method is called again.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)


            ' Only the number before B differs from the 1B case.
            Case "Surface Microstrip 2B"
                ' Traced through the single-ended rule, "Surface Microstrip 2B" gives 0 for the
                ' group, 0 for Surface, False because the name has no 1E, 2 for 2B, 0 because the
                ' name has no A, and the closing 1.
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
                                                        CreateGraphics(),
                                                        Size)


            ' The prefix value is 1 for Coated; no A count, so the value after the B count is 0.
            Case "Coated Microstrip 1B"
                ' For "Coated Microstrip 1B" the trace is 0, 1, False, 1, 0, 1. Beside "Surface
                ' Microstrip 1B", only the prefix value moves from 0 to 1, and the seven trailing
                ' arguments keep the order every single-ended call uses.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        0,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Coated with 2B traces to 0, 1, False, 2, 0, 1. The prefix value comes from Coated,
            ' the B count from 2B, and the A slot holds 0 because the name has no A.
            Case "Coated Microstrip 2B"
                ' This list differs from "Coated Microstrip 1B" only in the B count and from
                ' "Surface Microstrip 2B" only in the prefix value. Comparing it with those two
                ' neighbours therefore checks every numeric argument it passes.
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
                                                        CreateGraphics(),
                                                        Size)


            ' The prefix value is 2 for Dual Coated.
            Case "Dual Coated Microstrip 1B"
                ' "Dual Coated Microstrip 1B" traces to 0, 2, False, 1, 0, 1. Select Case compares
                ' whole strings, so this label does not collide with "Coated Microstrip 1B", even
                ' though that name ends the same way.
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
                                                        CreateGraphics(),
                                                        Size)

            ' Dual Coated with 2B traces to 0, 2, False, 2, 0, 1. The dual coated microstrip pair
            ' stops at 2B, like the surface and coated pairs before it.
            Case "Dual Coated Microstrip 2B"
                ' The A slot holds 0 here, as in every single-ended name without A. In this group
                ' only the Embedded and Offset names put 1 or 2 in that slot.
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
                                                        CreateGraphics(),
                                                        Size)

            ' The prefix value is 3 for Embedded. The value after the B count is the A count, 1
            ' here.
            Case "Embedded Microstrip 1B1A"
                ' "Embedded Microstrip 1B1A" traces to 0, 3, False, 1, 1, 1. It is the first
                ' single-ended case whose A count is not 0, so from here on the sixth argument,
                ' counting the name as the first, carries a count read from the name.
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
                                                        CreateGraphics(),
                                                        Size)

            ' This has the same prefix as 1B1A, with 2 for 2A.
            Case "Embedded Microstrip 1B2A"
                ' "Embedded Microstrip 1B2A" traces to 0, 3, False, 1, 2, 1. The closing 1 is the
                ' group's fixed last value and is not tied to either count, so it stays 1 even
                ' though the A count is now 2.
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
                                                        CreateGraphics(),
                                                        Size)

            ' This has the same prefix as 1B1A, with 2 for 2B.
            Case "Embedded Microstrip 2B1A"
                ' "Embedded Microstrip 2B1A" traces to 0, 3, False, 2, 1, 1. B comes before A in
                ' both the name and the argument list, so reading the digits left to right gives
                ' the fifth and sixth arguments in order.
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
                                                        CreateGraphics(),
                                                        Size)

            ' Both counts are 2.
            Case "Embedded Microstrip 2B2A"
                ' With 2B2A both counts are 2, which gives 0, 3, False, 2, 2, 1. This is the
                ' largest pair of counts that any Embedded single-ended name uses.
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
                                                        CreateGraphics(),
                                                        Size)

            ' 1E is the only thing that sets the Boolean after the prefix value to True here. The
            ' rest matches "Embedded Microstrip 1B2A".
            Case "Embedded Microstrip 1E1B2A"
                ' "Embedded Microstrip 1E1B2A" traces to 0, 3, True, 1, 2, 1. Select Case matches
                ' whole strings, so the 1E in front of 1B2A makes this a separate label and not a
                ' variant found by searching inside "Embedded Microstrip 1B2A".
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
                                                        CreateGraphics(),
                                                        Size)

            ' This matches "Embedded Microstrip 1B1A" except for the True from 1E.
            Case "Embedded Microstrip 1E1B1A"
                ' For 1E1B1A the list is 0, 3, True, 1, 1, 1. The two 1E names are the only
                ' single-ended cases that pass True as the fourth argument. No Surface, Coated,
                ' Dual Coated or Offset name does.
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
                                                        CreateGraphics(),
                                                        Size)

            ' The prefix value is 4 for Offset. There is no ground or offset Boolean in this
            ' single-ended argument list.
            Case "Offset Stripline 1B1A"
                ' "Offset Stripline 1B1A" traces to 0, 4, False, 1, 1, 1. The name says Stripline
                ' rather than Microstrip, but it goes through the same fourteen-argument list. The
                ' prefix value 4 is the only thing that sets it apart from "Embedded Microstrip
                ' 1B1A".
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
                                                        CreateGraphics(),
                                                        Size)

            ' This differs from "Offset Stripline 1B1A" only in the A count.
            Case "Offset Stripline 1B2A"
                ' Traced, this gives 0, 4, False, 1, 2, 1. Its counts match "Embedded Microstrip
                ' 1B2A", so the two lists differ only in the prefix value, 4 against 3.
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
                                                        CreateGraphics(),
                                                        Size)

            ' This differs from "Offset Stripline 1B1A" only in the B count.
            Case "Offset Stripline 2B1A"
                ' "Offset Stripline 2B1A" gives 0, 4, False, 2, 1, 1, the counts of "Embedded
                ' Microstrip 2B1A" with prefix value 4 in place of 3. No Offset name has a 1E
                ' form, so the fourth argument stays False throughout this family.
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
                                                        CreateGraphics(),
                                                        Size)

            ' Both counts are 2 with the offset prefix.
            Case "Offset Stripline 2B2A"
                ' With both counts at 2, the list is 0, 4, False, 2, 2, 1. This is the last
                ' single-ended case; the next label begins the edge-coupled lists, which carry two
                ' more arguments.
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
                                                        CreateGraphics(),
                                                        Size)


            ' Edge-coupled group. The first value is 1, the prefix values match the single-ended
            ' group, and the last numeric value is 2. Then come a ground Boolean, which is False
            ' only for "Without Ground" names, and the offset or reference-plane Boolean. For
            ' example, "Edge Coupled Embedded Microstrip 1B2A1R" gives 1, 3, False, 1, 2, 2, True,
            ' blnReferencePlane.
            Case "Edge Coupled Surface Microstrip 1B"
                ' "Edge Coupled Surface Microstrip 1B" traces to 1, 0, False, 1, 0, 2, True,
                ' blnOffsetStructure. This call has sixteen arguments, two more than a
                ' single-ended call, and the two extra Booleans sit between the last numeric value
                ' and pbln_StructureIsInverted. The ground True is written as a literal, because
                ' no local names the ground slot.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Only the B count differs from the 1B edge-coupled surface case.
            Case "Edge Coupled Surface Microstrip 2B"
                ' "Edge Coupled Surface Microstrip 2B" gives 1, 0, False, 2, 0, 2, True,
                ' blnOffsetStructure. Its numbers match "Surface Microstrip 2B" except that the
                ' first value is 1 instead of 0 and the last numeric value is 2 instead of 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' "Without Ground" changes only the ground Boolean to False. The rest matches "Edge
            ' Coupled Surface Microstrip 1B".
            Case "Edge Coupled Surface Microstrip Without Ground 1B"
                ' For this Without Ground 1B name the list is 1, 0, False, 1, 0, 2, False,
                ' blnOffsetStructure. Both Booleans after the numbers are False here, but they
                ' come from different sources: the first is a literal and the second is the local.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        False,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is the "Without Ground" variant of the 2B surface case, with False in the
            ' ground slot.
            Case "Edge Coupled Surface Microstrip Without Ground 2B"
                ' This traces to 1, 0, False, 2, 0, 2, False, blnOffsetStructure. "Without Ground"
                ' sits inside the name, between Microstrip and 2B, so a caller must send the
                ' phrase in exactly that position for this label to match.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        False,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' The Coated prefix is 1; the ground slot is True.
            Case "Edge Coupled Coated Microstrip 1B"
                ' "Edge Coupled Coated Microstrip 1B" gives 1, 1, False, 1, 0, 2, True,
                ' blnOffsetStructure. This is the edge-coupled surface 1B list with the prefix
                ' value raised from 0 to 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Coated with 2B traces to 1, 1, False, 2, 0, 2, True, blnOffsetStructure.
            Case "Edge Coupled Coated Microstrip 2B"
                ' Apart from the two Booleans, the grounded edge-coupled surface and coated lists
                ' vary only in the prefix value and the B count. Coated and 2B therefore fix this
                ' whole list.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is the coated version of "Without Ground", with False in the ground slot.
            Case "Edge Coupled Coated Microstrip Without Ground 1B"
                ' This gives 1, 1, False, 1, 0, 2, False, blnOffsetStructure. It differs from
                ' "Edge Coupled Coated Microstrip 1B" only in the literal in the ground slot.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        False,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 1, 1, False, 2, 0, 2, False, blnOffsetStructure.
            Case "Edge Coupled Coated Microstrip Without Ground 2B"
                ' Among edge-coupled names, only surface, coated and embedded microstrip have
                ' Without Ground labels. The dual coated, offset stripline, 1E and 1R names all
                ' pass True in the ground slot.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        False,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)
            ' The Dual Coated prefix is 2. These cases have no "Without Ground" variant.
            Case "Edge Coupled Dual Coated Microstrip 1B"
                ' "Edge Coupled Dual Coated Microstrip 1B" traces to 1, 2, False, 1, 0, 2, True,
                ' blnOffsetStructure. The fourth argument is False because the name has no 1E, and
                ' that holds for every dual coated label in this method.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Dual coated with 2B traces to 1, 2, False, 2, 0, 2, True, blnOffsetStructure.
            Case "Edge Coupled Dual Coated Microstrip 2B"
                ' This is the last edge-coupled case with 0 in the A slot. All later edge-coupled
                ' names carry an A count of 1 or 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' The Embedded prefix is 3 with A count 1; it is offset, not reference plane.
            Case "Edge Coupled Embedded Microstrip 1B1A"
                ' This gives 1, 3, False, 1, 1, 2, True, blnOffsetStructure. "Embedded Microstrip
                ' 1B1A" ends its numbers with 1 and this call ends them with 2, so the two names
                ' never share a list even with equal counts.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Embedded edge-coupled 2B1A traces to 1, 3, False, 2, 1, 2, True, blnOffsetStructure.
            Case "Edge Coupled Embedded Microstrip 2B1A"
                ' The labels here run 1B1A, 2B1A, 2B2A and only then 1B2A. Each label is distinct,
                ' so that order has no effect on which branch a name reaches.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Both counts are 2, with blnOffsetStructure in the last Boolean slot.
            Case "Edge Coupled Embedded Microstrip 2B2A"
                ' This gives 1, 3, False, 2, 2, 2, True, blnOffsetStructure, so all three numeric
                ' values after the 1E Boolean are 2. Its 1R counterpart further down differs only
                ' in the last Boolean.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is the same as the 1B2A1R case except that it passes blnOffsetStructure.
            Case "Edge Coupled Embedded Microstrip 1B2A"
                ' This traces to 1, 3, False, 1, 2, 2, True, blnOffsetStructure. The A count and
                ' the last numeric value are both 2 but are separate arguments: the first comes
                ' from 2A and the second is fixed for the whole edge-coupled group.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Names ending in 1R pass blnReferencePlane (True) in the slot where the other
            ' edge-coupled cases pass blnOffsetStructure (False). This holds for every 1R case:
            ' 1B2A1R, 1B1A1R, 2B1A1R, 2B2A1R and the three offset stripline ones. Apart from that
            ' one slot, each 1R case has the same arguments as the case without 1R.
            Case "Edge Coupled Embedded Microstrip 1B2A1R"
                ' This gives 1, 3, False, 1, 2, 2, True, blnReferencePlane, and blnReferencePlane
                ' is True. With True in both the ground slot and this slot, 1R lists are the only
                ' edge-coupled lists where both Booleans after the numbers are True.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnReferencePlane,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 1, 3, False, 1, 1, 2, True, blnReferencePlane.
            Case "Edge Coupled Embedded Microstrip 1B1A1R"
                ' The digits before 1R still set the counts, as in other names. The trailing 1R
                ' adds no numeric argument; it only selects blnReferencePlane for the slot after
                ' the ground Boolean.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnReferencePlane,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 1, 3, False, 2, 1, 2, True, blnReferencePlane.
            Case "Edge Coupled Embedded Microstrip 2B1A1R"
                ' Every 1R case passes blnReferencePlane by name rather than as a literal True, so
                ' a search for that local finds all seven 1R cases at once.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnReferencePlane,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' As with the single-ended 1E cases, 1E changes only the Boolean. The rest matches
            ' "Edge Coupled Embedded Microstrip 1B1A".
            Case "Edge Coupled Embedded Microstrip 1E1B1A"
                ' This traces to 1, 3, True, 1, 1, 2, True, blnOffsetStructure. No name combines
                ' 1E with 1R, so both 1E cases take blnOffsetStructure in the last Boolean slot.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        True,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This matches "Edge Coupled Embedded Microstrip 1B2A" apart from the True from 1E.
            Case "Edge Coupled Embedded Microstrip 1E1B2A"
                ' For 1E1B2A the list is 1, 3, True, 1, 2, 2, True, blnOffsetStructure. Both
                ' edge-coupled 1E names are embedded with 1B, the same counts as the pair of
                ' single-ended 1E names.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        True,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is the 1R variant of "Edge Coupled Embedded Microstrip 2B2A".
            Case "Edge Coupled Embedded Microstrip 2B2A1R"
                ' This gives 1, 3, False, 2, 2, 2, True, blnReferencePlane. With this case, every
                ' embedded count pair that has a plain edge-coupled label (1B1A, 2B1A, 2B2A and
                ' 1B2A) also has a 1R label.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        True,
                                                        blnReferencePlane,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' The Offset prefix is 4, with the same slot rules as the embedded edge-coupled cases.
            Case "Edge Coupled Offset Stripline 1B1A"
                ' "Edge Coupled Offset Stripline 1B1A" traces to 1, 4, False, 1, 1, 2, True,
                ' blnOffsetStructure. The word Offset in the label does not choose the local:
                ' plain offset stripline names pass the same False as the embedded microstrip
                ' names.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset edge-coupled 1B2A traces to 1, 4, False, 1, 2, 2, True, blnOffsetStructure.
            Case "Edge Coupled Offset Stripline 1B2A"
                ' Apart from the prefix value 4, this list is identical to "Edge Coupled Embedded
                ' Microstrip 1B2A". The two families share the count, ground and offset rules.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 1, 4, False, 2, 1, 2, True, blnOffsetStructure.
            Case "Edge Coupled Offset Stripline 2B1A"
                ' Every Edge Coupled Offset Stripline name passes True as the ground Boolean,
                ' because this family has no Without Ground label.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 1, 4, False, 2, 2, 2, True, blnOffsetStructure.
            Case "Edge Coupled Offset Stripline 2B2A"
                ' This is the only offset stripline edge-coupled count pair with no 1R label. The
                ' 1R cases below cover 1B1A, 2B1A and 1B2A only, so "Edge Coupled Offset Stripline
                ' 2B2A1R" falls through to Case Else.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        True,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is the 1R variant of "Edge Coupled Offset Stripline 1B1A".
            Case "Edge Coupled Offset Stripline 1B1A1R"
                ' This gives 1, 4, False, 1, 1, 2, True, blnReferencePlane. Compared with the
                ' embedded 1B1A1R case, only the prefix value differs, 4 against 3.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        True,
                                                        blnReferencePlane,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 1, 4, False, 2, 1, 2, True, blnReferencePlane.
            Case "Edge Coupled Offset Stripline 2B1A1R"
                ' The ground slot holds the literal True. No 1R name has a Without Ground form, so
                ' no 1R case ever passes False there.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        True,
                                                        blnReferencePlane,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 1, 4, False, 1, 2, 2, True, blnReferencePlane.
            Case "Edge Coupled Offset Stripline 1B2A1R"
                ' This is the last 1R label in the method. After it, the edge-coupled group ends
                ' with the three embedded Without Ground cases.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        True,
                                                        blnReferencePlane,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is the only embedded edge-coupled family with False in the ground slot. It
            ' covers 1B1A, 2B1A and 1B2A, with the same values as the grounded cases otherwise.
            Case "Edge Coupled Embedded Microstrip Without Ground 1B1A"
                ' This traces to 1, 3, False, 1, 1, 2, False, blnOffsetStructure. "Without Ground"
                ' is placed before the counts, so the counts still end the name, as in the
                ' grounded labels.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        False,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Without Ground 2B1A traces to 1, 3, False, 2, 1, 2, False, blnOffsetStructure.
            Case "Edge Coupled Embedded Microstrip Without Ground 2B1A"
                ' There is no Without Ground 2B2A label. A request for that name reaches Case Else
                ' and leaves no structure, while the grounded 2B2A name is listed.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        False,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Without Ground 1B2A traces to 1, 3, False, 1, 2, 2, False, blnOffsetStructure.
            Case "Edge Coupled Embedded Microstrip Without Ground 1B2A"
                ' This is the last sixteen-argument edge-coupled case. After it the first value
                ' stays 1, but the prefix value becomes 5 and the list gets shorter.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        1,
                                                        3,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        False,
                                                        blnOffsetStructure,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Broadside cases have a shorter argument list than the other edge-coupled cases.
            ' After the leading 1, 5 and the 1E Boolean, they pass the number before S (2 or 3)
            ' and then 2. They have no value for an A count and no offset or reference-plane slot,
            ' and the Boolean before pbln_StructureIsInverted is the ground flag.
            Case "Broadside Coupled Stripline 2S"
                ' "Broadside Coupled Stripline 2S" traces to 1, 5, False, 2, 2, True. The call has
                ' fourteen arguments, as a single-ended call does. Its seventh argument is the
                ' Boolean True where single-ended calls pass the integer 1, so the two lists
                ' differ in type at that position.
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
                                                        CreateGraphics(),
                                                        Size)

            ' 3S puts 3 where 2S puts 2; nothing else changes.
            Case "Broadside Coupled Stripline 3S"
                ' "Broadside Coupled Stripline 3S" gives 1, 5, False, 3, 2, True. The 3 is the S
                ' count, while the 2 after it is the same in 2S and 3S and does not follow the
                ' name.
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
                                                        CreateGraphics(),
                                                        Size)

            ' The 1E prefix sets the third argument to True. The rest matches "Broadside Coupled
            ' Stripline 2S".
            Case "Broadside Coupled Stripline 1E2S"
                ' "Broadside Coupled Stripline 1E2S" traces to 1, 5, True, 2, 2, True. The fourth
                ' and seventh arguments are both True but fill different slots: the first comes
                ' from 1E and the second is the ground flag.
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
                                                        CreateGraphics(),
                                                        Size)

            ' This matches the 3S case apart from the True from 1E.
            Case "Broadside Coupled Stripline 1E3S"
                ' For 1E3S the list is 1, 5, True, 3, 2, True. The broadside 1E names come as the
                ' same 2S and 3S pair as those without 1E, and both keep True in the ground slot.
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
                                                        CreateGraphics(),
                                                        Size)

            ' This is the only broadside case with False in the ground slot. Otherwise it matches
            ' the 2S case.
            Case "Broadside Coupled Stripline Without Ground 2S"
                ' This gives 1, 5, False, 2, 2, False. There is no Without Ground 3S label and no
                ' Without Ground 1E label, so those names fall through to Case Else.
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
                                                        CreateGraphics(),
                                                        Size)


            ' Coplanar group. The first value is 2, the prefix values are as before, and the value
            ' after the A count is 1. Then come the lower-ground Boolean and a final integer that
            ' is 0 for Strips and 1 for Waveguide. For example, "Embedded Coplanar Waveguide With
            ' Lower Ground 2B1A" gives 2, 3, False, 2, 1, 1, blnWithLowerGround, 1.
            Case "Surface Coplanar Strips 1B"
                ' "Surface Coplanar Strips 1B" traces to 2, 0, False, 1, 0, 1, blnNoLowerGround,
                ' 0. The call has sixteen arguments, as an edge-coupled call does. Its ninth
                ' argument is an integer where edge-coupled calls pass blnOffsetStructure or
                ' blnReferencePlane, so the lists differ in type there.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Surface strips 2B traces to 2, 0, False, 2, 0, 1, blnNoLowerGround, 0.
            Case "Surface Coplanar Strips 2B"
                ' The numbers match "Surface Microstrip 2B" apart from the first value, 2 against
                ' 0. The lower-ground Boolean and the strips or waveguide integer have no
                ' counterpart in the single-ended list.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' "With Lower Ground" swaps blnNoLowerGround for blnWithLowerGround; the 0 for Strips
            ' stays.
            Case "Surface Coplanar Strips With Lower Ground 1B"
                ' This traces to 2, 0, False, 1, 0, 1, blnWithLowerGround, 0. In the name, "With
                ' Lower Ground" stands between Strips and the count, so a caller's text must keep
                ' that order for this case to match.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 0, False, 2, 0, 1, blnWithLowerGround, 0.
            Case "Surface Coplanar Strips With Lower Ground 2B"
                ' The four surface strips cases form a two-by-two grid, 1B or 2B against lower
                ' ground or none. This one takes 2B with lower ground.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Waveguide sets the final integer to 1. It has no lower ground.
            Case "Surface Coplanar Waveguide 1B"
                ' "Surface Coplanar Waveguide 1B" traces to 2, 0, False, 1, 0, 1,
                ' blnNoLowerGround, 1. Beside "Surface Coplanar Strips 1B", the final integer is
                ' the only difference between Strips and Waveguide.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Surface waveguide 2B traces to 2, 0, False, 2, 0, 1, blnNoLowerGround, 1.
            Case "Surface Coplanar Waveguide 2B"
                ' The value after the A count and the final integer are both 1 here but come from
                ' different rules: the first is fixed for every non-Diff coplanar case, and the
                ' second marks Waveguide.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is waveguide with lower ground, so both the last Boolean and the final integer
            ' change from the plain strips case.
            Case "Surface Coplanar Waveguide With Lower Ground 1B"
                ' Traced, this gives 2, 0, False, 1, 0, 1, blnWithLowerGround, 1. The lower-ground
                ' Boolean and the final integer are set independently, so each of their four
                ' combinations appears once for each B count in the surface family.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 0, False, 2, 0, 1, blnWithLowerGround, 1.
            Case "Surface Coplanar Waveguide With Lower Ground 2B"
                ' This closes the eight surface coplanar cases. The coated family that follows
                ' repeats the same eight name patterns with prefix value 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' The Coated prefix is 1, with the same lower-ground and strips or waveguide rules as
            ' the surface cases.
            Case "Coated Coplanar Strips 1B"
                ' "Coated Coplanar Strips 1B" traces to 2, 1, False, 1, 0, 1, blnNoLowerGround, 0.
                ' This is the surface strips 1B list with the prefix value raised from 0 to 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Coated strips 2B traces to 2, 1, False, 2, 0, 1, blnNoLowerGround, 0.
            Case "Coated Coplanar Strips 2B"
                ' No coated coplanar name has an A count, so the sixth argument stays 0, as in the
                ' coated microstrip cases.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 1, False, 1, 0, 1, blnWithLowerGround, 0.
            Case "Coated Coplanar Strips With Lower Ground 1B"
                ' In the coated family, the lower-ground Boolean follows the words "With Lower
                ' Ground" in the name. That is not the case for the offset family further down.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 1, False, 2, 0, 1, blnWithLowerGround, 0.
            Case "Coated Coplanar Strips With Lower Ground 2B"
                ' After this case the labels switch to the dual coated strips names before
                ' returning to coated waveguide. The labels are distinct, so this placement does
                ' not change which branch a name reaches.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' The Dual Coated prefix is 2. Only "With Lower Ground" names exist in this family, so
            ' the slot is always blnWithLowerGround.
            Case "Dual Coated Coplanar Strips With Lower Ground 1B"
                ' This traces to 2, 2, False, 1, 0, 1, blnWithLowerGround, 0. A request for "Dual
                ' Coated Coplanar Strips 1B" without the lower-ground phrase has no label and
                ' reaches Case Else.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 2, False, 2, 0, 1, blnWithLowerGround, 0.
            Case "Dual Coated Coplanar Strips With Lower Ground 2B"
                ' With prefix value 2 and lower ground fixed, only the B count separates this list
                ' from the 1B one above.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Coated waveguide 1B traces to 2, 1, False, 1, 0, 1, blnNoLowerGround, 1.
            Case "Coated Coplanar Waveguide 1B"
                ' This matches "Coated Coplanar Strips 1B" except for the final integer, 1 for
                ' Waveguide against 0 for Strips.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Coated waveguide 2B traces to 2, 1, False, 2, 0, 1, blnNoLowerGround, 1.
            Case "Coated Coplanar Waveguide 2B"
                ' Coated waveguide without the lower-ground phrase uses blnNoLowerGround, as the
                ' surface waveguide names do. Only the prefix value sets the two lists apart.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 1, False, 1, 0, 1, blnWithLowerGround, 1.
            Case "Coated Coplanar Waveguide With Lower Ground 1B"
                ' Both trailing coplanar slots are set from the name here: blnWithLowerGround from
                ' the phrase and 1 from Waveguide. The five numbers before them follow the coated
                ' 1B pattern.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 1, False, 2, 0, 1, blnWithLowerGround, 1.
            Case "Coated Coplanar Waveguide With Lower Ground 2B"
                ' This is the last coated coplanar case. With the four coated strips cases, it
                ' makes eight coated names, the same set as the surface family.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is dual coated waveguide, always with lower ground.
            Case "Dual Coated Coplanar Waveguide With Lower Ground 1B"
                ' This traces to 2, 2, False, 1, 0, 1, blnWithLowerGround, 1. It is the dual
                ' coated strips 1B list with the final integer changed to 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 2, False, 2, 0, 1, blnWithLowerGround, 1.
            Case "Dual Coated Coplanar Waveguide With Lower Ground 2B"
                ' There are four dual coated coplanar names in all, strips and waveguide with 1B
                ' and 2B, all with lower ground. None of them passes blnNoLowerGround.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' The Embedded prefix is 3 and the A count is 1. Embedded coplanar names have only 1A.
            Case "Embedded Coplanar Strips 1B1A"
                ' "Embedded Coplanar Strips 1B1A" traces to 2, 3, False, 1, 1, 1,
                ' blnNoLowerGround, 0. The A count and the value after it are both 1, but only the
                ' first comes from the name.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Embedded strips 2B1A traces to 2, 3, False, 2, 1, 1, blnNoLowerGround, 0.
            Case "Embedded Coplanar Strips 2B1A"
                ' "Embedded Coplanar Strips 1B2A" and 2B2A have no labels, so only the 1A forms
                ' build a structure in this family.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 3, False, 1, 1, 1, blnWithLowerGround, 0.
            Case "Embedded Coplanar Strips With Lower Ground 1B1A"
                ' The embedded family follows the surface and coated rule for lower ground: the
                ' Boolean becomes blnWithLowerGround only because the name says so.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 3, False, 2, 1, 1, blnWithLowerGround, 0.
            Case "Embedded Coplanar Strips With Lower Ground 2B1A"
                ' This completes the four embedded strips cases, 1B or 2B with or without lower
                ' ground. The four embedded waveguide cases that follow repeat them with final
                ' integer 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is embedded waveguide without lower ground, with final integer 1.
            Case "Embedded Coplanar Waveguide 1B1A"
                ' "Embedded Coplanar Waveguide 1B1A" traces to 2, 3, False, 1, 1, 1,
                ' blnNoLowerGround, 1. Four numeric arguments hold 1 here: the B count, the A
                ' count, the fixed coplanar value and the Waveguide integer. Read them by position
                ' when editing.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Embedded waveguide 2B1A traces to 2, 3, False, 2, 1, 1, blnNoLowerGround, 1.
            Case "Embedded Coplanar Waveguide 2B1A"
                ' This differs from "Embedded Coplanar Strips 2B1A" only in the final integer.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 3, False, 1, 1, 1, blnWithLowerGround, 1.
            Case "Embedded Coplanar Waveguide With Lower Ground 1B1A"
                ' Compared with "Embedded Coplanar Waveguide 1B1A", only the lower-ground local
                ' changes, from blnNoLowerGround to blnWithLowerGround.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 2, 3, False, 2, 1, 1, blnWithLowerGround, 1.
            Case "Embedded Coplanar Waveguide With Lower Ground 2B1A"
                ' This is the last embedded coplanar case. The offset family after it is the first
                ' coplanar family with A counts of 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' All offset coplanar cases, strips and waveguide, pass blnWithLowerGround even though
            ' their names do not say "With Lower Ground". A new offset coplanar case should follow
            ' this group rather than the surface, coated or embedded naming rule.
            Case "Offset Coplanar Strips 1B1A"
                ' Traced, this gives 2, 4, False, 1, 1, 1, blnWithLowerGround, 0. Offset names
                ' carry no lower-ground phrase, so there is one strips label per count pair here,
                ' where embedded names have two.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset strips 2B1A traces to 2, 4, False, 2, 1, 1, blnWithLowerGround, 0.
            Case "Offset Coplanar Strips 2B1A"
                ' Its counts match "Embedded Coplanar Strips With Lower Ground 2B1A", so the two
                ' lists differ only in the prefix value, 4 against 3.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset strips 1B2A traces to 2, 4, False, 1, 2, 1, blnWithLowerGround, 0.
            Case "Offset Coplanar Strips 1B2A"
                ' This is the first coplanar case with an A count of 2. The sixth argument is 2,
                ' and the value after it stays the coplanar 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset strips 2B2A traces to 2, 4, False, 2, 2, 1, blnWithLowerGround, 0.
            Case "Offset Coplanar Strips 2B2A"
                ' Offset coplanar strips cover all four count pairs, 1B1A, 2B1A, 1B2A and 2B2A,
                ' the same set as the single-ended offset stripline names.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        1,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is offset waveguide. Like offset strips, it always passes blnWithLowerGround.
            Case "Offset Coplanar Waveguide 1B1A"
                ' "Offset Coplanar Waveguide 1B1A" traces to 2, 4, False, 1, 1, 1,
                ' blnWithLowerGround, 1. This is the offset strips list with the final integer set
                ' to 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset waveguide 2B1A traces to 2, 4, False, 2, 1, 1, blnWithLowerGround, 1.
            Case "Offset Coplanar Waveguide 2B1A"
                ' Apart from the final integer, this list equals "Offset Coplanar Strips 2B1A".
                ' The offset waveguide labels follow the same count order as the strips labels
                ' above them.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset waveguide 1B2A traces to 2, 4, False, 1, 2, 1, blnWithLowerGround, 1.
            Case "Offset Coplanar Waveguide 1B2A"
                ' The 2 here is the A count from 2A. It sits in the sixth position, not the
                ' seventh, which stays 1 for every non-Diff coplanar case.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset waveguide 2B2A traces to 2, 4, False, 2, 2, 1, blnWithLowerGround, 1.
            Case "Offset Coplanar Waveguide 2B2A"
                ' This ends the non-Diff coplanar cases. Every Diff label that follows starts with
                ' "Diff ", so under the exact comparison none of them can match a name handled
                ' above.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        2,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        1,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)


            ' Diff coplanar group. Its arguments match the coplanar case with the same name minus
            ' "Diff", except that the first value is 3 instead of 2 and the value after the A
            ' count is 2 instead of 1. For example, "Diff Offset Coplanar Waveguide 2B1A" gives 3,
            ' 4, False, 2, 1, 2, blnWithLowerGround, 1.
            Case "Diff Surface Coplanar Strips 1B"
                ' "Diff Surface Coplanar Strips 1B" traces to 3, 0, False, 1, 0, 2,
                ' blnNoLowerGround, 0. Beside "Surface Coplanar Strips 1B", the second and seventh
                ' arguments move, 2 to 3 and 1 to 2, and everything else stays.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff surface strips 2B traces to 3, 0, False, 2, 0, 2, blnNoLowerGround, 0.
            Case "Diff Surface Coplanar Strips 2B"
                ' Diff names keep the lower-ground rule of their non-Diff counterparts, so surface
                ' strips without the phrase still pass blnNoLowerGround.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 0, False, 1, 0, 2, blnWithLowerGround, 0.
            Case "Diff Surface Coplanar Strips With Lower Ground 1B"
                ' The value after the A count is fixed at 2 for every Diff case, so it stays 2
                ' here even though the B count is 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 0, False, 2, 0, 2, blnWithLowerGround, 0.
            Case "Diff Surface Coplanar Strips With Lower Ground 2B"
                ' In this list the B count and the fixed Diff value are both 2. When editing a
                ' neighbouring case, a change to one of them must not be copied to the other.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff surface waveguide 1B traces to 3, 0, False, 1, 0, 2, blnNoLowerGround, 1.
            Case "Diff Surface Coplanar Waveguide 1B"
                ' The final integer 1 marks Waveguide as in the non-Diff family; Diff does not
                ' affect it.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff surface waveguide 2B traces to 3, 0, False, 2, 0, 2, blnNoLowerGround, 1.
            Case "Diff Surface Coplanar Waveguide 2B"
                ' This differs from "Diff Surface Coplanar Strips 2B" only in the final integer.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 0, False, 1, 0, 2, blnWithLowerGround, 1.
            Case "Diff Surface Coplanar Waveguide With Lower Ground 1B"
                ' This matches "Surface Coplanar Waveguide With Lower Ground 1B" apart from 3 in
                ' place of 2 at the start and 2 in place of 1 after the A count.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 0, False, 2, 0, 2, blnWithLowerGround, 1.
            Case "Diff Surface Coplanar Waveguide With Lower Ground 2B"
                ' This is the last Diff surface case. Like the non-Diff surface family, the Diff
                ' surface family has eight labels.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        0,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff coated strips 1B traces to 3, 1, False, 1, 0, 2, blnNoLowerGround, 0.
            Case "Diff Coated Coplanar Strips 1B"
                ' The prefix value 1 for Coated carries into the Diff list unchanged. Only the
                ' first value and the value after the A count differ from "Coated Coplanar Strips
                ' 1B".
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff coated strips 2B traces to 3, 1, False, 2, 0, 2, blnNoLowerGround, 0.
            Case "Diff Coated Coplanar Strips 2B"
                ' The name has no A, so the sixth argument is 0 and the seventh is the Diff value
                ' 2. The run 0, 2 here replaces the 0, 1 of the non-Diff coated list.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 1, False, 1, 0, 2, blnWithLowerGround, 0.
            Case "Diff Coated Coplanar Strips With Lower Ground 1B"
                ' The lower-ground local is chosen from the words in the name, as for the coated
                ' non-Diff names.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 1, False, 2, 0, 2, blnWithLowerGround, 0.
            Case "Diff Coated Coplanar Strips With Lower Ground 2B"
                ' This ends the four Diff coated strips cases, which cover 1B and 2B with and
                ' without lower ground.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' The Dual Coated Diff cases exist only with lower ground, as in the non-Diff family.
            Case "Diff Dual Coated Coplanar Strips With Lower Ground 1B"
                ' This traces to 3, 2, False, 1, 0, 2, blnWithLowerGround, 0. A Diff dual coated
                ' name without the lower-ground phrase has no label and reaches Case Else.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 2, False, 2, 0, 2, blnWithLowerGround, 0.
            Case "Diff Dual Coated Coplanar Strips With Lower Ground 2B"
                ' Only the B count separates this list from the Diff dual coated strips 1B list
                ' above.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff coated waveguide 1B traces to 3, 1, False, 1, 0, 2, blnNoLowerGround, 1.
            Case "Diff Coated Coplanar Waveguide 1B"
                ' This matches "Diff Coated Coplanar Strips 1B" except for the final integer, 1
                ' for Waveguide.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff coated waveguide 2B traces to 3, 1, False, 2, 0, 2, blnNoLowerGround, 1.
            Case "Diff Coated Coplanar Waveguide 2B"
                ' Compared with "Coated Coplanar Waveguide 2B", the first value goes from 2 to 3
                ' and the value after the A count goes from 1 to 2.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 1, False, 1, 0, 2, blnWithLowerGround, 1.
            Case "Diff Coated Coplanar Waveguide With Lower Ground 1B"
                ' Both trailing coplanar slots come from the name here: blnWithLowerGround from
                ' the phrase and 1 from Waveguide.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 1, False, 2, 0, 2, blnWithLowerGround, 1.
            Case "Diff Coated Coplanar Waveguide With Lower Ground 2B"
                ' This is the last Diff coated case, which makes eight Diff coated labels to match
                ' the eight coated ones.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        1,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 2, False, 1, 0, 2, blnWithLowerGround, 1.
            Case "Diff Dual Coated Coplanar Waveguide With Lower Ground 1B"
                ' Like the non-Diff dual coated waveguide cases, this one passes
                ' blnWithLowerGround, because every dual coated label includes the phrase.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        1,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 2, False, 2, 0, 2, blnWithLowerGround, 1.
            Case "Diff Dual Coated Coplanar Waveguide With Lower Ground 2B"
                ' This completes the four Diff dual coated labels, strips and waveguide with 1B
                ' and 2B.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        2,
                                                        False,
                                                        2,
                                                        0,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Embedded Diff cases have only 1A, as in the non-Diff family.
            Case "Diff Embedded Coplanar Strips 1B1A"
                ' "Diff Embedded Coplanar Strips 1B1A" traces to 3, 3, False, 1, 1, 2,
                ' blnNoLowerGround, 0. Its first two numbers are both 3, one for the Diff group
                ' and one for Embedded, and they are separate arguments.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff embedded strips 2B1A traces to 3, 3, False, 2, 1, 2, blnNoLowerGround, 0.
            Case "Diff Embedded Coplanar Strips 2B1A"
                ' The A count 1 and the Diff value 2 sit next to each other. The 1 comes from 1A,
                ' and the 2 is fixed for the group.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNoLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 3, False, 1, 1, 2, blnWithLowerGround, 0.
            Case "Diff Embedded Coplanar Strips With Lower Ground 1B1A"
                ' This differs from "Diff Embedded Coplanar Strips 1B1A" only in the lower-ground
                ' local.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 3, False, 2, 1, 2, blnWithLowerGround, 0.
            Case "Diff Embedded Coplanar Strips With Lower Ground 2B1A"
                ' As in the non-Diff embedded family, no Diff embedded label has 2A, so a 1B2A or
                ' 2B2A request falls through to Case Else.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff embedded waveguide 1B1A traces to 3, 3, False, 1, 1, 2, blnNoLowerGround, 1.
            Case "Diff Embedded Coplanar Waveguide 1B1A"
                ' The final integer 1 is what separates this case from the matching Diff embedded
                ' strips case.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff embedded waveguide 2B1A traces to 3, 3, False, 2, 1, 2, blnNoLowerGround, 1.
            Case "Diff Embedded Coplanar Waveguide 2B1A"
                ' Compared with "Embedded Coplanar Waveguide 2B1A", only two values change: the
                ' first value, 3 against 2, and the value after the A count, 2 against 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnNoLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 3, False, 1, 1, 2, blnWithLowerGround, 1.
            Case "Diff Embedded Coplanar Waveguide With Lower Ground 1B1A"
                ' Both trailing coplanar slots are set from the name, and the counts come from
                ' 1B1A.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This traces to 3, 3, False, 2, 1, 2, blnWithLowerGround, 1.
            Case "Diff Embedded Coplanar Waveguide With Lower Ground 2B1A"
                ' This is the last Diff embedded case, the eighth in its family.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        3,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Offset Diff cases always pass blnWithLowerGround, the same exception as the non-Diff
            ' offset coplanar cases.
            Case "Diff Offset Coplanar Strips 1B1A"
                ' "Diff Offset Coplanar Strips 1B1A" traces to 3, 4, False, 1, 1, 2,
                ' blnWithLowerGround, 0. As with the non-Diff offset names, the lower-ground local
                ' is not chosen from the name.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff offset strips 2B1A traces to 3, 4, False, 2, 1, 2, blnWithLowerGround, 0.
            Case "Diff Offset Coplanar Strips 2B1A"
                ' Its counts match "Diff Embedded Coplanar Strips With Lower Ground 2B1A", so the
                ' two lists differ only in the prefix value, 4 against 3.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff offset strips 1B2A traces to 3, 4, False, 1, 2, 2, blnWithLowerGround, 0.
            Case "Diff Offset Coplanar Strips 1B2A"
                ' This is the first Diff case with an A count of 2. The sixth and seventh
                ' arguments are both 2: the first comes from 2A and the second is fixed for Diff.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff offset strips 2B2A traces to 3, 4, False, 2, 2, 2, blnWithLowerGround, 0.
            Case "Diff Offset Coplanar Strips 2B2A"
                ' The B count, the A count and the Diff value are all 2 here, so this list alone
                ' does not show which position is which. Compare it with the 1B2A or 2B1A list
                ' when editing.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        blnWithLowerGround,
                                                        0,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' This is offset Diff waveguide: blnWithLowerGround with final integer 1.
            Case "Diff Offset Coplanar Waveguide 1B1A"
                ' "Diff Offset Coplanar Waveguide 1B1A" traces to 3, 4, False, 1, 1, 2,
                ' blnWithLowerGround, 1. This is the Diff offset strips list with the final
                ' integer set to 1.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Its non-Diff counterpart, "Offset Coplanar Waveguide 2B1A", passes 2 and 1 where
            ' this case passes 3 and 2.
            Case "Diff Offset Coplanar Waveguide 2B1A"
                ' The fourth argument is False here, as in every coplanar and Diff coplanar case,
                ' because no coplanar name has 1E.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        1,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff offset waveguide 1B2A traces to 3, 4, False, 1, 2, 2, blnWithLowerGround, 1.
            Case "Diff Offset Coplanar Waveguide 1B2A"
                ' Only the final integer separates this list from "Diff Offset Coplanar Strips
                ' 1B2A".
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        1,
                                                        2,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)

            ' Diff offset waveguide 2B2A traces to 3, 4, False, 2, 2, 2, blnWithLowerGround, 1.
            Case "Diff Offset Coplanar Waveguide 2B2A"
                ' As in every branch, the last four arguments are the wireframe field, which is
                ' False after the reset at the top, the parameter-display field, which is True, a
                ' new Graphics from CreateGraphics, and the current Size.
                _CurrentDrawnStructure = New CStructure(pstr_StructureName,
                                                        3,
                                                        4,
                                                        False,
                                                        2,
                                                        2,
                                                        2,
                                                        blnWithLowerGround,
                                                        1,
                                                        pbln_StructureIsInverted,
                                                        pblnLowerGNDHatching,
                                                        pblnUpperGNDHatching,
                                                        _blnCurrentStructureWireframeState,
                                                        _blnCurrentStructureShowParameterState,
                                                        CreateGraphics(),
                                                        Size)


            ' An unrecognized name ends here. No structure is kept, but the name and flags stored
            ' at the top still hold the rejected request.
            Case Else
                ' This is already Nothing from the assignment before the Select. The field is
                ' Nothing after any unknown name, so code reading it must handle Nothing.
                _CurrentDrawnStructure = Nothing

                'Clear Drawing Area
                Using g As Graphics = Me.CreateGraphics()
                    ' Clear fills the whole drawing surface of this Graphics with one color. The
                    ' Using block disposes the Graphics at End Using, so it lives only for this
                    ' one call.
                    g.Clear(Drawing.Color.DarkSlateGray)
                End Using

        End Select

        ' This runs after every branch, including Case Else, so a repaint is requested for known
        ' and unknown names alike. Invalidate only queues the repaint. Nothing is drawn through it
        ' before this method returns, and whatever the Paint handling draws comes after the
        ' DarkSlateGray clear in Case Else.
        Me.Invalidate()

    End Sub
#End Region

End Class
