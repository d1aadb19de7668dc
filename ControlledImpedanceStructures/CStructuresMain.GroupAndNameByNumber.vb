Option Strict On
Option Explicit On

Imports ControlledImpedanceStructures.MConstants

Partial Public Class CStructuresMain

#Region "Structure-Type Variables"

#End Region

#Region "REFERENCE: Published API Structure-Type Functions"

    'PUBLISHED STRUCTURE-TYPE FUNCTION
    Public Function GetStructureGroupByNumber(ByVal p_intStructureNumber As Integer) As eSTRUCTURE_MAINTYPE
        ' Returns the group of the geometry whose eSTRUCTURE code is passed in. Any Integer is
        ' accepted, including negative numbers and numbers outside the enum. A number that matches
        ' no Case raises no error: it falls through and returns the default set here. If
        ' eSTRUCTURE_MAINTYPE is an enum, that default is its zero member, so a caller cannot tell
        ' an unknown code from a real group whose value is zero.
        GetStructureGroupByNumber = Nothing

        ' Matching is by numeric value, because each eSTRUCTURE member widens to Integer under
        ' Option Strict. Select Case stops at the first Case that matches. If two eSTRUCTURE
        ' members ever share a value, the later Case can never be reached and its record is never
        ' read, so every member listed here needs a distinct value.
        Select Case p_intStructureNumber
            ' Every code listed in this Select must also appear in GetStructureNameByNumber, and
            ' the reverse. Otherwise a geometry would have a group but no name, or a name but no
            ' group. Adding a geometry therefore takes four things: an eSTRUCTURE member, a field,
            ' and a Case in each of the two lookups. The record's property is read at call time,
            ' so assigning a different record to a field changes later results.
            Case eSTRUCTURE.BroadsideStripline2S : GetStructureGroupByNumber = _BroadsideStripline2S.Structure_MainType
            ' Each Case reads the field whose name matches its enum member exactly, as
            ' BroadsideStripline3S reads _BroadsideStripline3S. That name match is the only link
            ' between a code and its record. The compiler accepts any field here, so a line copied
            ' from its neighbour with only the member renamed would still build, and it would
            ' return the 2S record's group for the 3S code.
            Case eSTRUCTURE.BroadsideStripline3S : GetStructureGroupByNumber = _BroadsideStripline3S.Structure_MainType

            ' Trace for a call whose number equals CoatedCoplanarStrips1B: the two broadside tests
            ' fail, this test matches, the result is set, and control jumps past End Select.
            ' Assigning to the function name does not return at once. Any statement later placed
            ' between End Select and End Function would run after every match and could overwrite
            ' this value.
            Case eSTRUCTURE.CoatedCoplanarStrips1B : GetStructureGroupByNumber = _CoatedCoplanarStrips1B.Structure_MainType
            ' A statement on the next physical line without its own Case keyword would join this
            ' Case's body rather than stand apart. It would then run only when the number equals
            ' CoatedCoplanarStrips2B. Work meant for every code belongs before Select Case or
            ' after End Select.
            Case eSTRUCTURE.CoatedCoplanarStrips2B : GetStructureGroupByNumber = _CoatedCoplanarStrips2B.Structure_MainType

            ' These two Cases are listed 2B before 1B. Order does not matter while the codes are
            ' distinct, so the result is the same either way.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround2B : GetStructureGroupByNumber = _CoatedCoplanarStripsWithGround2B.Structure_MainType
            ' With the order reversed, a call for 1B is compared with the 2B code first and only
            ' then matches here. The number of comparisons differs by one, but the returned value
            ' does not.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround1B : GetStructureGroupByNumber = _CoatedCoplanarStripsWithGround1B.Structure_MainType

            ' Each Case holds one constant, not a range or a list, so a code can match at most one
            ' line while the enum values stay distinct. A range such as Case A To B would make one
            ' line claim every value between its ends, including codes added to the enum later.
            Case eSTRUCTURE.CoatedCoplanarWaveguide1B : GetStructureGroupByNumber = _CoatedCoplanarWaveguide1B.Structure_MainType
            Case eSTRUCTURE.CoatedCoplanarWaveguide2B : GetStructureGroupByNumber = _CoatedCoplanarWaveguide2B.Structure_MainType

            ' The result is whatever the record reports, not something worked out from the
            ' member's name. If _CoatedCoplanarWaveguideWithGround1B held a record built for
            ' another geometry, this code would report that geometry's group, and nothing here
            ' would notice.
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround1B : GetStructureGroupByNumber = _CoatedCoplanarWaveguideWithGround1B.Structure_MainType
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround2B : GetStructureGroupByNumber = _CoatedCoplanarWaveguideWithGround2B.Structure_MainType

            ' If the field's type is a class and this field holds Nothing, reading
            ' Structure_MainType raises a NullReferenceException instead of returning the default.
            ' Every field listed here must therefore be assigned before either lookup is called
            ' with its code.
            Case eSTRUCTURE.CoatedMicrostrip1B : GetStructureGroupByNumber = _CoatedMicrostrip1B.Structure_MainType
            Case eSTRUCTURE.CoatedMicrostrip2B : GetStructureGroupByNumber = _CoatedMicrostrip2B.Structure_MainType

            ' Members with the Diff prefix are separate enum members with their own fields.
            ' Nothing here links _DiffCoatedCoplanarStrips1B to _CoatedCoplanarStrips1B, so each
            ' reports its own group even though the names differ only by that prefix.
            Case eSTRUCTURE.DiffCoatedCoplanarStrips1B : GetStructureGroupByNumber = _DiffCoatedCoplanarStrips1B.Structure_MainType
            Case eSTRUCTURE.DiffCoatedCoplanarStrips2B : GetStructureGroupByNumber = _DiffCoatedCoplanarStrips2B.Structure_MainType

            ' A call reads at most one record: the matched Case reads one field, and every other
            ' Case only compares constants. Changing or clearing any other field cannot affect the
            ' result for this code.
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround1B : GetStructureGroupByNumber = _DiffCoatedCoplanarStripsWithGround1B.Structure_MainType
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround2B : GetStructureGroupByNumber = _DiffCoatedCoplanarStripsWithGround2B.Structure_MainType

            ' An example of the duplicate-value rule: if DiffCoatedCoplanarWaveguide1B and
            ' DiffCoatedCoplanarWaveguide2B both held 40, a call with 40 would stop at this line
            ' and return the 1B record's group. The 2B line would then never run for any input.
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide1B : GetStructureGroupByNumber = _DiffCoatedCoplanarWaveguide1B.Structure_MainType
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide2B : GetStructureGroupByNumber = _DiffCoatedCoplanarWaveguide2B.Structure_MainType

            ' These codes must be distinct from every constant above them too, not only from each
            ' other. A match anywhere earlier ends the search before it reaches this line.
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround1B : GetStructureGroupByNumber = _DiffCoatedCoplanarWaveguideWithGround1B.Structure_MainType
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround2B : GetStructureGroupByNumber = _DiffCoatedCoplanarWaveguideWithGround2B.Structure_MainType

            ' The two Cases in this pair differ only in the digit before B, in both the member and
            ' the field. Mistyping that digit on either side would silently swap the two records.
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips1B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarStrips1B1A.Structure_MainType
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips2B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarStrips2B1A.Structure_MainType

            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround1B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarStripsWithGround1B1A.Structure_MainType
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround2B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarStripsWithGround2B1A.Structure_MainType

            ' The waveguide fields and the WithGround fields are read independently. If two of
            ' them held the same record object, both codes would return the same group, and this
            ' lookup cannot detect that.
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide1B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarWaveguide1B1A.Structure_MainType
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide2B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarWaveguide2B1A.Structure_MainType

            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround1B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarWaveguideWithGround1B1A.Structure_MainType
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround2B1A : GetStructureGroupByNumber = _DiffEmbeddedCoplanarWaveguideWithGround2B1A.Structure_MainType

            ' This family lists four codes in the order 1B1A, 2B1A, 1B2A, 2B2A. Order inside the
            ' family is free, but keeping it identical to the name lookup's block lets a reader
            ' compare the two lists line by line.
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B1A : GetStructureGroupByNumber = _DiffOffsetCoplanarStrips1B1A.Structure_MainType
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B1A : GetStructureGroupByNumber = _DiffOffsetCoplanarStrips2B1A.Structure_MainType
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B2A : GetStructureGroupByNumber = _DiffOffsetCoplanarStrips1B2A.Structure_MainType
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B2A : GetStructureGroupByNumber = _DiffOffsetCoplanarStrips2B2A.Structure_MainType

            ' The block has the same four-code shape as the strips block above it. Each line still
            ' reads its own field, so the waveguide and strips records can report different groups
            ' for codes with the same suffix.
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B1A : GetStructureGroupByNumber = _DiffOffsetCoplanarWaveguide1B1A.Structure_MainType
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B1A : GetStructureGroupByNumber = _DiffOffsetCoplanarWaveguide2B1A.Structure_MainType
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A : GetStructureGroupByNumber = _DiffOffsetCoplanarWaveguide1B2A.Structure_MainType
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A : GetStructureGroupByNumber = _DiffOffsetCoplanarWaveguide2B2A.Structure_MainType

            Case eSTRUCTURE.DiffSurfaceCoplanarStrips1B : GetStructureGroupByNumber = _DiffSurfaceCoplanarStrips1B.Structure_MainType
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips2B : GetStructureGroupByNumber = _DiffSurfaceCoplanarStrips2B.Structure_MainType

            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround1B : GetStructureGroupByNumber = _DiffSurfaceCoplanarStripsWithGround1B.Structure_MainType
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround2B : GetStructureGroupByNumber = _DiffSurfaceCoplanarStripsWithGround2B.Structure_MainType

            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide1B : GetStructureGroupByNumber = _DiffSurfaceCoplanarWaveguide1B.Structure_MainType
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide2B : GetStructureGroupByNumber = _DiffSurfaceCoplanarWaveguide2B.Structure_MainType

            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround1B : GetStructureGroupByNumber = _DiffSurfaceCoplanarWaveguideWithGround1B.Structure_MainType
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround2B : GetStructureGroupByNumber = _DiffSurfaceCoplanarWaveguideWithGround2B.Structure_MainType

            ' These EdgeCoupled Coated members are distinct from the CoatedMicrostrip members
            ' earlier in the list. Each reads its own field, so the two families can belong to
            ' different groups.
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip1B : GetStructureGroupByNumber = _EdgeCoupledCoatedMicrostrip1B.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip2B : GetStructureGroupByNumber = _EdgeCoupledCoatedMicrostrip2B.Structure_MainType

            ' This block holds eight codes of the EdgeCoupledEmbeddedMicrostrip family. Two more
            ' of its codes sit after the EdgeCoupledSurfaceMicrostrip pair, so check both places
            ' before deciding that a code has no Case.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip1B1A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A1R : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip1B1A1R.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip1B2A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B2A : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip1E1B2A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip2B1A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A1R : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip2B1A1R.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip2B2A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A1R : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip2B2A1R.Structure_MainType

            ' Seven codes of this family appear here, each mapped to the field of the same name.
            ' When adding one, insert it at the same relative place in both lookups so the two
            ' blocks stay easy to compare.
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A : GetStructureGroupByNumber = _EdgeCoupledOffsetStripline1B1A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A1R : GetStructureGroupByNumber = _EdgeCoupledOffsetStripline1B1A1R.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A : GetStructureGroupByNumber = _EdgeCoupledOffsetStripline1B2A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A1R : GetStructureGroupByNumber = _EdgeCoupledOffsetStripline1B2A1R.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A : GetStructureGroupByNumber = _EdgeCoupledOffsetStripline2B1A.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A1R : GetStructureGroupByNumber = _EdgeCoupledOffsetStripline2B1A1R.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B2A : GetStructureGroupByNumber = _EdgeCoupledOffsetStripline2B2A.Structure_MainType

            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B : GetStructureGroupByNumber = _EdgeCoupledSurfaceMicrostrip1B.Structure_MainType
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip2B : GetStructureGroupByNumber = _EdgeCoupledSurfaceMicrostrip2B.Structure_MainType

            ' These two Cases sit apart from the rest of their family. Because each Case tests one
            ' exact code, their position does not change any result.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A1R : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip1B2A1R.Structure_MainType
            ' Moving these two into the main EdgeCoupledEmbeddedMicrostrip block would leave every
            ' result unchanged. That holds only if the move is made in both lookups and no Case is
            ' dropped or doubled along the way.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B1A : GetStructureGroupByNumber = _EdgeCoupledEmbeddedMicrostrip1E1B1A.Structure_MainType

            ' The group for a code does not depend on the group of any neighbour. Grouping
            ' decisions live entirely in the records, so moving a geometry to another group means
            ' changing its record, not this table.
            Case eSTRUCTURE.EmbeddedCoplanarStrips1B1A : GetStructureGroupByNumber = _EmbeddedCoplanarStrips1B1A.Structure_MainType
            Case eSTRUCTURE.EmbeddedCoplanarStrips2B1A : GetStructureGroupByNumber = _EmbeddedCoplanarStrips2B1A.Structure_MainType

            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround1B1A : GetStructureGroupByNumber = _EmbeddedCoplanarStripsWithGround1B1A.Structure_MainType
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround2B1A : GetStructureGroupByNumber = _EmbeddedCoplanarStripsWithGround2B1A.Structure_MainType

            Case eSTRUCTURE.EmbeddedCoplanarWaveguide1B1A : GetStructureGroupByNumber = _EmbeddedCoplanarWaveguide1B1A.Structure_MainType
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide2B1A : GetStructureGroupByNumber = _EmbeddedCoplanarWaveguide2B1A.Structure_MainType

            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround1B1A : GetStructureGroupByNumber = _EmbeddedCoplanarWaveguideWithGround1B1A.Structure_MainType
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround2B1A : GetStructureGroupByNumber = _EmbeddedCoplanarWaveguideWithGround2B1A.Structure_MainType

            ' Six EmbeddedMicrostrip codes are listed, including two with an extra 1E part. Each
            ' is a separate member and field, so no Case here stands in for another by pattern or
            ' prefix.
            Case eSTRUCTURE.EmbeddedMicrostrip1B1A : GetStructureGroupByNumber = _EmbeddedMicrostrip1B1A.Structure_MainType
            Case eSTRUCTURE.EmbeddedMicrostrip1B2A : GetStructureGroupByNumber = _EmbeddedMicrostrip1B2A.Structure_MainType
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B1A : GetStructureGroupByNumber = _EmbeddedMicrostrip1E1B1A.Structure_MainType
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B2A : GetStructureGroupByNumber = _EmbeddedMicrostrip1E1B2A.Structure_MainType
            Case eSTRUCTURE.EmbeddedMicrostrip2B1A : GetStructureGroupByNumber = _EmbeddedMicrostrip2B1A.Structure_MainType
            Case eSTRUCTURE.EmbeddedMicrostrip2B2A : GetStructureGroupByNumber = _EmbeddedMicrostrip2B2A.Structure_MainType

            Case eSTRUCTURE.OffsetCoplanarStrips1B1A : GetStructureGroupByNumber = _OffsetCoplanarStrips1B1A.Structure_MainType
            Case eSTRUCTURE.OffsetCoplanarStrips2B1A : GetStructureGroupByNumber = _OffsetCoplanarStrips2B1A.Structure_MainType
            Case eSTRUCTURE.OffsetCoplanarStrips1B2A : GetStructureGroupByNumber = _OffsetCoplanarStrips1B2A.Structure_MainType
            Case eSTRUCTURE.OffsetCoplanarStrips2B2A : GetStructureGroupByNumber = _OffsetCoplanarStrips2B2A.Structure_MainType

            Case eSTRUCTURE.OffsetCoplanarWaveguide1B1A : GetStructureGroupByNumber = _OffsetCoplanarWaveguide1B1A.Structure_MainType
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B1A : GetStructureGroupByNumber = _OffsetCoplanarWaveguide2B1A.Structure_MainType
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B2A : GetStructureGroupByNumber = _OffsetCoplanarWaveguide1B2A.Structure_MainType
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B2A : GetStructureGroupByNumber = _OffsetCoplanarWaveguide2B2A.Structure_MainType

            ' These four OffsetStripline codes are distinct members from the seven
            ' EdgeCoupledOffsetStripline codes above. A number from one family cannot match the
            ' other's Cases unless the enum gives both the same value.
            Case eSTRUCTURE.OffsetStripline1B1A : GetStructureGroupByNumber = _OffsetStripline1B1A.Structure_MainType
            Case eSTRUCTURE.OffsetStripline1B2A : GetStructureGroupByNumber = _OffsetStripline1B2A.Structure_MainType
            Case eSTRUCTURE.OffsetStripline2B1A : GetStructureGroupByNumber = _OffsetStripline2B1A.Structure_MainType
            Case eSTRUCTURE.OffsetStripline2B2A : GetStructureGroupByNumber = _OffsetStripline2B2A.Structure_MainType

            Case eSTRUCTURE.SurfaceCoplanarStrips1B : GetStructureGroupByNumber = _SurfaceCoplanarStrips1B.Structure_MainType
            Case eSTRUCTURE.SurfaceCoplanarStrips2B : GetStructureGroupByNumber = _SurfaceCoplanarStrips2B.Structure_MainType

            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround1B : GetStructureGroupByNumber = _SurfaceCoplanarStripsWithGround1B.Structure_MainType
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround2B : GetStructureGroupByNumber = _SurfaceCoplanarStripsWithGround2B.Structure_MainType

            Case eSTRUCTURE.SurfaceCoplanarWaveguide1B : GetStructureGroupByNumber = _SurfaceCoplanarWaveguide1B.Structure_MainType
            Case eSTRUCTURE.SurfaceCoplanarWaveguide2B : GetStructureGroupByNumber = _SurfaceCoplanarWaveguide2B.Structure_MainType

            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround1B : GetStructureGroupByNumber = _SurfaceCoplanarWaveguideWithGround1B.Structure_MainType
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround2B : GetStructureGroupByNumber = _SurfaceCoplanarWaveguideWithGround2B.Structure_MainType

            ' These are the last tests. A number that passes this line and the next without
            ' matching leaves the function holding the default assigned before the Select.
            Case eSTRUCTURE.SurfaceMicrostrip1B : GetStructureGroupByNumber = _SurfaceMicrostrip1B.Structure_MainType
            ' The whole Select lists 101 codes. The name lookup must hold the same 101, so a
            ' different count between the two is the quickest sign that one was edited without the
            ' other.
            Case eSTRUCTURE.SurfaceMicrostrip2B : GetStructureGroupByNumber = _SurfaceMicrostrip2B.Structure_MainType

        End Select
    End Function
    'PUBLISHED STRUCTURE-TYPE FUNCTION

    'PUBLISHED STRUCTURE-TYPE FUNCTION
    Public Function GetStructureNameByNumber(ByVal p_intStructureNumber As Integer) As String
        ' Does the same lookup as GetStructureGroupByNumber but returns the record's display name.
        ' An unmatched number returns the empty String, not Nothing. Callers can use the result in
        ' string operations without a null check, but they must treat "" as an unknown code rather
        ' than as a name.
        GetStructureNameByNumber = ""

        ' The same rule applies here as in GetStructureGroupByNumber. Each Case tests one exact
        ' value, and the first match wins, so duplicated enum values would hide the later record.
        Select Case p_intStructureNumber
            ' Keep this list in step with GetStructureGroupByNumber: the same codes, each mapped
            ' to the same field. A code mapped to a different field here would show one geometry's
            ' name beside another geometry's group.
            Case eSTRUCTURE.BroadsideStripline2S : GetStructureNameByNumber = _BroadsideStripline2S.Structure_Name
            ' Trace for a call with the value of BroadsideStripline3S: the 2S test fails, this one
            ' matches, and the result becomes the string that _BroadsideStripline3S holds in
            ' Structure_Name at that moment. The lookup adds no formatting, trimming or fallback
            ' of its own.
            Case eSTRUCTURE.BroadsideStripline3S : GetStructureNameByNumber = _BroadsideStripline3S.Structure_Name

            ' If Structure_Name on the matched record returns Nothing, this assignment replaces
            ' the empty default with Nothing. A matched code can then yield Nothing, even though
            ' unmatched codes yield the empty String.
            Case eSTRUCTURE.CoatedCoplanarStrips1B : GetStructureNameByNumber = _CoatedCoplanarStrips1B.Structure_Name
            ' A record whose name is the empty String cannot be told apart here from an unknown
            ' code. Records reached by this Select need non-empty names for callers to see the
            ' difference.
            Case eSTRUCTURE.CoatedCoplanarStrips2B : GetStructureNameByNumber = _CoatedCoplanarStrips2B.Structure_Name

            ' This pair is listed 2B before 1B, matching the group lookup. Only the code-to-field
            ' pairing matters, not the order.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround2B : GetStructureNameByNumber = _CoatedCoplanarStripsWithGround2B.Structure_Name
            ' This reversed pair mirrors the group lookup exactly. Rebuilding this block by
            ' copying the group block means swapping every Structure_MainType for Structure_Name
            ' while leaving the member and field names untouched.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround1B : GetStructureNameByNumber = _CoatedCoplanarStripsWithGround1B.Structure_Name

            ' A caller that needs both the group and the name makes two calls, and each walks its
            ' own Select. The two answers agree only if the field keeps the same record between
            ' the calls.
            Case eSTRUCTURE.CoatedCoplanarWaveguide1B : GetStructureNameByNumber = _CoatedCoplanarWaveguide1B.Structure_Name
            Case eSTRUCTURE.CoatedCoplanarWaveguide2B : GetStructureNameByNumber = _CoatedCoplanarWaveguide2B.Structure_Name

            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround1B : GetStructureNameByNumber = _CoatedCoplanarWaveguideWithGround1B.Structure_Name
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround2B : GetStructureNameByNumber = _CoatedCoplanarWaveguideWithGround2B.Structure_Name

            ' Names come straight from the records, so two records holding equal strings would
            ' give two codes the same display name. Nothing here checks names for uniqueness.
            Case eSTRUCTURE.CoatedMicrostrip1B : GetStructureNameByNumber = _CoatedMicrostrip1B.Structure_Name
            Case eSTRUCTURE.CoatedMicrostrip2B : GetStructureNameByNumber = _CoatedMicrostrip2B.Structure_Name

            ' As in the group lookup, the Diff members have their own fields. The name shown for a
            ' Diff code comes only from its Diff record.
            Case eSTRUCTURE.DiffCoatedCoplanarStrips1B : GetStructureNameByNumber = _DiffCoatedCoplanarStrips1B.Structure_Name
            Case eSTRUCTURE.DiffCoatedCoplanarStrips2B : GetStructureNameByNumber = _DiffCoatedCoplanarStrips2B.Structure_Name

            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround1B : GetStructureNameByNumber = _DiffCoatedCoplanarStripsWithGround1B.Structure_Name
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround2B : GetStructureNameByNumber = _DiffCoatedCoplanarStripsWithGround2B.Structure_Name

            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide1B : GetStructureNameByNumber = _DiffCoatedCoplanarWaveguide1B.Structure_Name
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide2B : GetStructureNameByNumber = _DiffCoatedCoplanarWaveguide2B.Structure_Name

            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround1B : GetStructureNameByNumber = _DiffCoatedCoplanarWaveguideWithGround1B.Structure_Name
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround2B : GetStructureNameByNumber = _DiffCoatedCoplanarWaveguideWithGround2B.Structure_Name

            ' Why the field must match across both lookups: if this line read
            ' _DiffEmbeddedCoplanarStrips2B1A instead, a call for the 1B1A code would get the 2B1A
            ' name, while the group lookup still returned the 1B1A record's group.
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips1B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarStrips1B1A.Structure_Name
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips2B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarStrips2B1A.Structure_Name

            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround1B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarStripsWithGround1B1A.Structure_Name
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround2B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarStripsWithGround2B1A.Structure_Name

            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide1B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarWaveguide1B1A.Structure_Name
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide2B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarWaveguide2B1A.Structure_Name

            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround1B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarWaveguideWithGround1B1A.Structure_Name
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround2B1A : GetStructureNameByNumber = _DiffEmbeddedCoplanarWaveguideWithGround2B1A.Structure_Name

            ' Each name is read at call time, so renaming a geometry for display needs only a
            ' change to its record. The enum member and this Case stay as they are, and stored
            ' numeric codes keep pointing at the same entry.
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B1A : GetStructureNameByNumber = _DiffOffsetCoplanarStrips1B1A.Structure_Name
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B1A : GetStructureNameByNumber = _DiffOffsetCoplanarStrips2B1A.Structure_Name
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B2A : GetStructureNameByNumber = _DiffOffsetCoplanarStrips1B2A.Structure_Name
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B2A : GetStructureNameByNumber = _DiffOffsetCoplanarStrips2B2A.Structure_Name

            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B1A : GetStructureNameByNumber = _DiffOffsetCoplanarWaveguide1B1A.Structure_Name
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B1A : GetStructureNameByNumber = _DiffOffsetCoplanarWaveguide2B1A.Structure_Name
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A : GetStructureNameByNumber = _DiffOffsetCoplanarWaveguide1B2A.Structure_Name
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A : GetStructureNameByNumber = _DiffOffsetCoplanarWaveguide2B2A.Structure_Name

            ' The Select compares only integers, and the text of Structure_Name plays no part in
            ' matching. A caller therefore cannot look up a code by its name through this
            ' function.
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips1B : GetStructureNameByNumber = _DiffSurfaceCoplanarStrips1B.Structure_Name
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips2B : GetStructureNameByNumber = _DiffSurfaceCoplanarStrips2B.Structure_Name

            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround1B : GetStructureNameByNumber = _DiffSurfaceCoplanarStripsWithGround1B.Structure_Name
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround2B : GetStructureNameByNumber = _DiffSurfaceCoplanarStripsWithGround2B.Structure_Name

            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide1B : GetStructureNameByNumber = _DiffSurfaceCoplanarWaveguide1B.Structure_Name
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide2B : GetStructureNameByNumber = _DiffSurfaceCoplanarWaveguide2B.Structure_Name

            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround1B : GetStructureNameByNumber = _DiffSurfaceCoplanarWaveguideWithGround1B.Structure_Name
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround2B : GetStructureNameByNumber = _DiffSurfaceCoplanarWaveguideWithGround2B.Structure_Name

            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip1B : GetStructureNameByNumber = _EdgeCoupledCoatedMicrostrip1B.Structure_Name
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip2B : GetStructureNameByNumber = _EdgeCoupledCoatedMicrostrip2B.Structure_Name

            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip1B1A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A1R : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip1B1A1R.Structure_Name
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip1B2A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B2A : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip1E1B2A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip2B1A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A1R : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip2B1A1R.Structure_Name
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip2B2A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A1R : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip2B2A1R.Structure_Name

            ' These seven EdgeCoupledOffsetStripline codes must be the same seven as in the group
            ' lookup. A code present in only one of the two would return a real value from one
            ' function and the default from the other.
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A : GetStructureNameByNumber = _EdgeCoupledOffsetStripline1B1A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A1R : GetStructureNameByNumber = _EdgeCoupledOffsetStripline1B1A1R.Structure_Name
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A : GetStructureNameByNumber = _EdgeCoupledOffsetStripline1B2A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A1R : GetStructureNameByNumber = _EdgeCoupledOffsetStripline1B2A1R.Structure_Name
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A : GetStructureNameByNumber = _EdgeCoupledOffsetStripline2B1A.Structure_Name
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A1R : GetStructureNameByNumber = _EdgeCoupledOffsetStripline2B1A1R.Structure_Name
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B2A : GetStructureNameByNumber = _EdgeCoupledOffsetStripline2B2A.Structure_Name

            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B : GetStructureNameByNumber = _EdgeCoupledSurfaceMicrostrip1B.Structure_Name
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip2B : GetStructureNameByNumber = _EdgeCoupledSurfaceMicrostrip2B.Structure_Name

            ' As in the group lookup, these two sit apart from their family. Their position has no
            ' effect because each Case tests one exact code.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A1R : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip1B2A1R.Structure_Name
            ' These two keep the same relative position as in the group lookup, so the two Selects
            ' can be compared line by line. The results would be the same anywhere in the list.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B1A : GetStructureNameByNumber = _EdgeCoupledEmbeddedMicrostrip1E1B1A.Structure_Name

            Case eSTRUCTURE.EmbeddedCoplanarStrips1B1A : GetStructureNameByNumber = _EmbeddedCoplanarStrips1B1A.Structure_Name
            Case eSTRUCTURE.EmbeddedCoplanarStrips2B1A : GetStructureNameByNumber = _EmbeddedCoplanarStrips2B1A.Structure_Name

            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround1B1A : GetStructureNameByNumber = _EmbeddedCoplanarStripsWithGround1B1A.Structure_Name
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround2B1A : GetStructureNameByNumber = _EmbeddedCoplanarStripsWithGround2B1A.Structure_Name

            Case eSTRUCTURE.EmbeddedCoplanarWaveguide1B1A : GetStructureNameByNumber = _EmbeddedCoplanarWaveguide1B1A.Structure_Name
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide2B1A : GetStructureNameByNumber = _EmbeddedCoplanarWaveguide2B1A.Structure_Name

            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround1B1A : GetStructureNameByNumber = _EmbeddedCoplanarWaveguideWithGround1B1A.Structure_Name
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround2B1A : GetStructureNameByNumber = _EmbeddedCoplanarWaveguideWithGround2B1A.Structure_Name

            ' The function stores nothing between calls. Repeated calls with one code give the
            ' same string only while the field and its name stay unchanged.
            Case eSTRUCTURE.EmbeddedMicrostrip1B1A : GetStructureNameByNumber = _EmbeddedMicrostrip1B1A.Structure_Name
            Case eSTRUCTURE.EmbeddedMicrostrip1B2A : GetStructureNameByNumber = _EmbeddedMicrostrip1B2A.Structure_Name
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B1A : GetStructureNameByNumber = _EmbeddedMicrostrip1E1B1A.Structure_Name
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B2A : GetStructureNameByNumber = _EmbeddedMicrostrip1E1B2A.Structure_Name
            Case eSTRUCTURE.EmbeddedMicrostrip2B1A : GetStructureNameByNumber = _EmbeddedMicrostrip2B1A.Structure_Name
            Case eSTRUCTURE.EmbeddedMicrostrip2B2A : GetStructureNameByNumber = _EmbeddedMicrostrip2B2A.Structure_Name

            Case eSTRUCTURE.OffsetCoplanarStrips1B1A : GetStructureNameByNumber = _OffsetCoplanarStrips1B1A.Structure_Name
            Case eSTRUCTURE.OffsetCoplanarStrips2B1A : GetStructureNameByNumber = _OffsetCoplanarStrips2B1A.Structure_Name
            Case eSTRUCTURE.OffsetCoplanarStrips1B2A : GetStructureNameByNumber = _OffsetCoplanarStrips1B2A.Structure_Name
            Case eSTRUCTURE.OffsetCoplanarStrips2B2A : GetStructureNameByNumber = _OffsetCoplanarStrips2B2A.Structure_Name

            Case eSTRUCTURE.OffsetCoplanarWaveguide1B1A : GetStructureNameByNumber = _OffsetCoplanarWaveguide1B1A.Structure_Name
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B1A : GetStructureNameByNumber = _OffsetCoplanarWaveguide2B1A.Structure_Name
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B2A : GetStructureNameByNumber = _OffsetCoplanarWaveguide1B2A.Structure_Name
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B2A : GetStructureNameByNumber = _OffsetCoplanarWaveguide2B2A.Structure_Name

            Case eSTRUCTURE.OffsetStripline1B1A : GetStructureNameByNumber = _OffsetStripline1B1A.Structure_Name
            Case eSTRUCTURE.OffsetStripline1B2A : GetStructureNameByNumber = _OffsetStripline1B2A.Structure_Name
            Case eSTRUCTURE.OffsetStripline2B1A : GetStructureNameByNumber = _OffsetStripline2B1A.Structure_Name
            Case eSTRUCTURE.OffsetStripline2B2A : GetStructureNameByNumber = _OffsetStripline2B2A.Structure_Name

            Case eSTRUCTURE.SurfaceCoplanarStrips1B : GetStructureNameByNumber = _SurfaceCoplanarStrips1B.Structure_Name
            Case eSTRUCTURE.SurfaceCoplanarStrips2B : GetStructureNameByNumber = _SurfaceCoplanarStrips2B.Structure_Name

            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround1B : GetStructureNameByNumber = _SurfaceCoplanarStripsWithGround1B.Structure_Name
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround2B : GetStructureNameByNumber = _SurfaceCoplanarStripsWithGround2B.Structure_Name

            Case eSTRUCTURE.SurfaceCoplanarWaveguide1B : GetStructureNameByNumber = _SurfaceCoplanarWaveguide1B.Structure_Name
            Case eSTRUCTURE.SurfaceCoplanarWaveguide2B : GetStructureNameByNumber = _SurfaceCoplanarWaveguide2B.Structure_Name

            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround1B : GetStructureNameByNumber = _SurfaceCoplanarWaveguideWithGround1B.Structure_Name
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround2B : GetStructureNameByNumber = _SurfaceCoplanarWaveguideWithGround2B.Structure_Name

            ' After these two Cases the Select ends. An unmatched number returns the empty String
            ' here but the enum default from the group lookup, so a caller checking for an unknown
            ' code must test each function against its own default.
            Case eSTRUCTURE.SurfaceMicrostrip1B : GetStructureNameByNumber = _SurfaceMicrostrip1B.Structure_Name
            Case eSTRUCTURE.SurfaceMicrostrip2B : GetStructureNameByNumber = _SurfaceMicrostrip2B.Structure_Name

        End Select
    End Function
    'PUBLISHED STRUCTURE-TYPE FUNCTION

#End Region

End Class
