' Looks up a CStructure by its display name with a single Select Case and returns one of the
' class's preconfigured structure fields. The caller passes the full name text, each Case compares
' it as a whole string, and the first matching Case assigns the field that the function returns.
' Eight entries also accept the numeric string of an eSTRUCTURE member, so a caller holding only
' that enum value can convert it with CStr and use this same method. A name that matches nothing,
' including an empty string or Nothing, falls through every Case and yields a freshly constructed
' CStructure rather than Nothing.
Partial Public Class CStructuresMain

    ''' <summary>
    ''' p_strStructureName must equal a Case string exactly as written, spaces included, and with
    ''' the "With Lower GND" wording, which differs from the "WithGround" used in the field names;
    ''' nothing trims or normalises the name before the match.
    ''' </summary>
    Public Function GetStructureByName(ByVal p_strStructureName As String) As CStructure
        ' This default object is built on every call, even when a Case then overwrites l_Structure
        ' with a field, so it reaches the caller only when no Case matches.
        Dim l_Structure As CStructure = New CStructure()
        ' Select Case tests each Case in the order written and runs only the first match, so an
        ' entry's position matters only when two Cases carry the same string; entries are grouped
        ' by name prefix, but the groups are not strictly alphabetical.
        Select Case p_strStructureName
            ' To add a structure, add a Case with its exact display name and assign the matching
            ' field; no other part of this method lists the names.
            Case "Broadside Stripline 2S"
                l_Structure = _BroadsideStripline2S
            Case "Broadside Stripline 3S"
                l_Structure = _BroadsideStripline3S
            ' These entries come in pairs that differ only in the trailing 1B or 2B, so that
            ' suffix in the caller's text alone decides which field is returned.
            Case "Coated Coplanar Strips 1B"
                l_Structure = _CoatedCoplanarStrips1B
            Case "Coated Coplanar Strips 2B"
                l_Structure = _CoatedCoplanarStrips2B
            ' Here the 2B case comes before the 1B case; since their strings differ, this order
            ' has no effect on the result.
            Case "Coated Coplanar Strips With Lower GND 2B"
                l_Structure = _CoatedCoplanarStripsWithGround2B
            Case "Coated Coplanar Strips With Lower GND 1B"
                l_Structure = _CoatedCoplanarStripsWithGround1B
            Case "Coated Coplanar Waveguide 1B"
                l_Structure = _CoatedCoplanarWaveguide1B
            Case "Coated Coplanar Waveguide 2B"
                l_Structure = _CoatedCoplanarWaveguide2B
            Case "Coated Coplanar Waveguide With Lower GND 1B"
                l_Structure = _CoatedCoplanarWaveguideWithGround1B
            Case "Coated Coplanar Waveguide With Lower GND 2B"
                l_Structure = _CoatedCoplanarWaveguideWithGround2B
            Case "Coated Microstrip 1B"
                l_Structure = _CoatedMicrostrip1B
            Case "Coated Microstrip 2B"
                l_Structure = _CoatedMicrostrip2B
            ' Names starting with "Diff " select different fields from the same text without that
            ' prefix, which is matched by the later groups instead.
            Case "Diff Coated Coplanar Strips 1B"
                l_Structure = _DiffCoatedCoplanarStrips1B
            Case "Diff Coated Coplanar Strips 2B"
                l_Structure = _DiffCoatedCoplanarStrips2B
            Case "Diff Coated Coplanar Strips With Lower GND 1B"
                l_Structure = _DiffCoatedCoplanarStripsWithGround1B
            Case "Diff Coated Coplanar Strips With Lower GND 2B"
                l_Structure = _DiffCoatedCoplanarStripsWithGround2B
            Case "Diff Coated Coplanar Waveguide 1B"
                l_Structure = _DiffCoatedCoplanarWaveguide1B
            Case "Diff Coated Coplanar Waveguide 2B"
                l_Structure = _DiffCoatedCoplanarWaveguide2B
            Case "Diff Coated Coplanar Waveguide With Lower GND 1B"
                l_Structure = _DiffCoatedCoplanarWaveguideWithGround1B
            Case "Diff Coated Coplanar Waveguide With Lower GND 2B"
                l_Structure = _DiffCoatedCoplanarWaveguideWithGround2B
            ' These names carry a 1A after the 1B or 2B, so "Diff Embedded Coplanar Strips 1B"
            ' without it matches none of these Cases and returns the default object.
            Case "Diff Embedded Coplanar Strips 1B1A"
                l_Structure = _DiffEmbeddedCoplanarStrips1B1A
            Case "Diff Embedded Coplanar Strips 2B1A"
                l_Structure = _DiffEmbeddedCoplanarStrips2B1A
            Case "Diff Embedded Coplanar Strips With Lower GND 1B1A"
                l_Structure = _DiffEmbeddedCoplanarStripsWithGround1B1A
            Case "Diff Embedded Coplanar Strips With Lower GND 2B1A"
                l_Structure = _DiffEmbeddedCoplanarStripsWithGround2B1A
            Case "Diff Embedded Coplanar Waveguide 1B1A"
                l_Structure = _DiffEmbeddedCoplanarWaveguide1B1A
            Case "Diff Embedded Coplanar Waveguide 2B1A"
                l_Structure = _DiffEmbeddedCoplanarWaveguide2B1A
            Case "Diff Embedded Coplanar Waveguide With Lower GND 1B1A"
                l_Structure = _DiffEmbeddedCoplanarWaveguideWithGround1B1A
            Case "Diff Embedded Coplanar Waveguide With Lower GND 2B1A"
                l_Structure = _DiffEmbeddedCoplanarWaveguideWithGround2B1A
            ' This group mixes plain string Cases with the ones below that also accept
            ' enum-derived strings; the plain 1A entries here can be selected only by their
            ' display names.
            Case "Diff Offset Coplanar Strips 1B1A"
                l_Structure = _DiffOffsetCoplanarStrips1B1A
            Case "Diff Offset Coplanar Strips 2B1A"
                l_Structure = _DiffOffsetCoplanarStrips2B1A
            ' This entry and the next are keyed by the digit text CStr makes from the integer and
            ' by the display name, so either "534" or "Diff Offset Coplanar Strips 1B2A" selects
            ' _DiffOffsetCoplanarStrips1B2A.
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarStrips1B2A), "Diff Offset Coplanar Strips 1B2A"
                l_Structure = _DiffOffsetCoplanarStrips1B2A
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarStrips2B2A), "Diff Offset Coplanar Strips 2B2A"
                l_Structure = _DiffOffsetCoplanarStrips2B2A
            ' These waveguide entries follow the same split as the strips above: the 1A variants
            ' match by display name only, and the 2A variants match by name or by number.
            Case "Diff Offset Coplanar Waveguide 1B1A"
                l_Structure = _DiffOffsetCoplanarWaveguide1B1A
            Case "Diff Offset Coplanar Waveguide 2B1A"
                l_Structure = _DiffOffsetCoplanarWaveguide2B1A
            ' As above, this pair is reached by the strings "334" and "335" and by the "Diff
            ' Offset Coplanar Waveguide ... 2A" display names.
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A), "Diff Offset Coplanar Waveguide 1B2A"
                l_Structure = _DiffOffsetCoplanarWaveguide1B2A
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A), "Diff Offset Coplanar Waveguide 2B2A"
                l_Structure = _DiffOffsetCoplanarWaveguide2B2A
            ' The "Diff Surface" entries use only the 1B and 2B suffixes, each in a plain form and
            ' a "With Lower GND" form.
            Case "Diff Surface Coplanar Strips 1B"
                l_Structure = _DiffSurfaceCoplanarStrips1B
            Case "Diff Surface Coplanar Strips 2B"
                l_Structure = _DiffSurfaceCoplanarStrips2B
            Case "Diff Surface Coplanar Strips With Lower GND 1B"
                l_Structure = _DiffSurfaceCoplanarStripsWithGround1B
            Case "Diff Surface Coplanar Strips With Lower GND 2B"
                l_Structure = _DiffSurfaceCoplanarStripsWithGround2B
            Case "Diff Surface Coplanar Waveguide 1B"
                l_Structure = _DiffSurfaceCoplanarWaveguide1B
            Case "Diff Surface Coplanar Waveguide 2B"
                l_Structure = _DiffSurfaceCoplanarWaveguide2B
            Case "Diff Surface Coplanar Waveguide With Lower GND 1B"
                l_Structure = _DiffSurfaceCoplanarWaveguideWithGround1B
            Case "Diff Surface Coplanar Waveguide With Lower GND 2B"
                l_Structure = _DiffSurfaceCoplanarWaveguideWithGround2B
            ' "Edge Coupled MicroCoax 1B1A" is the only MicroCoax name handled, so any other
            ' MicroCoax suffix falls through to the default.
            Case "Edge Coupled MicroCoax 1B1A"
                l_Structure = _EdgeCoupledMicroCoax1B1A
            Case "Edge Coupled Coated Microstrip 1B"
                l_Structure = _EdgeCoupledCoatedMicrostrip1B
            Case "Edge Coupled Coated Microstrip 2B"
                l_Structure = _EdgeCoupledCoatedMicrostrip2B
            Case "Edge Coupled Embedded Microstrip 1B1A"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip1B1A
            ' A name ending in 1R is a separate Case from the same name without it, so 1B1A and
            ' 1B1A1R select two different fields.
            Case "Edge Coupled Embedded Microstrip 1B1A1R"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip1B1A1R
            Case "Edge Coupled Embedded Microstrip 1B2A"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip1B2A
            Case "Edge Coupled Embedded Microstrip 1E1B2A"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip1E1B2A
            Case "Edge Coupled Embedded Microstrip 2B1A"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip2B1A
            Case "Edge Coupled Embedded Microstrip 2B1A1R"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip2B1A1R
            Case "Edge Coupled Embedded Microstrip 2B2A"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip2B2A
            Case "Edge Coupled Embedded Microstrip 2B2A1R"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip2B2A1R
            ' This group has 1R forms for 1B1A, 1B2A and 2B1A but not for 2B2A, so "Edge Coupled
            ' Offset Stripline 2B2A1R" returns the default object.
            Case "Edge Coupled Offset Stripline 1B1A"
                l_Structure = _EdgeCoupledOffsetStripline1B1A
            Case "Edge Coupled Offset Stripline 1B1A1R"
                l_Structure = _EdgeCoupledOffsetStripline1B1A1R
            Case "Edge Coupled Offset Stripline 1B2A"
                l_Structure = _EdgeCoupledOffsetStripline1B2A
            Case "Edge Coupled Offset Stripline 1B2A1R"
                l_Structure = _EdgeCoupledOffsetStripline1B2A1R
            Case "Edge Coupled Offset Stripline 2B1A"
                l_Structure = _EdgeCoupledOffsetStripline2B1A
            Case "Edge Coupled Offset Stripline 2B1A1R"
                l_Structure = _EdgeCoupledOffsetStripline2B1A1R
            Case "Edge Coupled Offset Stripline 2B2A"
                l_Structure = _EdgeCoupledOffsetStripline2B2A
            Case "Edge Coupled Surface Microstrip 1B"
                l_Structure = _EdgeCoupledSurfaceMicrostrip1B
            Case "Edge Coupled Surface Microstrip 2B"
                l_Structure = _EdgeCoupledSurfaceMicrostrip2B
            ' These two entries sit after the surface microstrip Cases instead of with their
            ' group; because no other Case uses their strings, moving them would not change any
            ' result.
            Case "Edge Coupled Embedded Microstrip 1B2A1R"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip1B2A1R
            Case "Edge Coupled Embedded Microstrip 1E1B1A"
                l_Structure = _EdgeCoupledEmbeddedMicrostrip1E1B1A
            ' These entries mirror the "Diff Embedded" ones above, matched by the same text
            ' without the "Diff " prefix.
            Case "Embedded Coplanar Strips 1B1A"
                l_Structure = _EmbeddedCoplanarStrips1B1A
            Case "Embedded Coplanar Strips 2B1A"
                l_Structure = _EmbeddedCoplanarStrips2B1A
            Case "Embedded Coplanar Strips With Lower GND 1B1A"
                l_Structure = _EmbeddedCoplanarStripsWithGround1B1A
            Case "Embedded Coplanar Strips With Lower GND 2B1A"
                l_Structure = _EmbeddedCoplanarStripsWithGround2B1A
            Case "Embedded Coplanar Waveguide 1B1A"
                l_Structure = _EmbeddedCoplanarWaveguide1B1A
            Case "Embedded Coplanar Waveguide 2B1A"
                l_Structure = _EmbeddedCoplanarWaveguide2B1A
            Case "Embedded Coplanar Waveguide With Lower GND 1B1A"
                l_Structure = _EmbeddedCoplanarWaveguideWithGround1B1A
            Case "Embedded Coplanar Waveguide With Lower GND 2B1A"
                l_Structure = _EmbeddedCoplanarWaveguideWithGround2B1A
            ' Names starting with 1E, such as 1E1B1A, are matched as their own strings, separately
            ' from 1B1A.
            Case "Embedded Microstrip 1B1A"
                l_Structure = _EmbeddedMicrostrip1B1A
            Case "Embedded Microstrip 1B2A"
                l_Structure = _EmbeddedMicrostrip1B2A
            Case "Embedded Microstrip 1E1B1A"
                l_Structure = _EmbeddedMicrostrip1E1B1A
            Case "Embedded Microstrip 1E1B2A"
                l_Structure = _EmbeddedMicrostrip1E1B2A
            Case "Embedded Microstrip 2B1A"
                l_Structure = _EmbeddedMicrostrip2B1A
            Case "Embedded Microstrip 2B2A"
                l_Structure = _EmbeddedMicrostrip2B2A
            Case "Embedded Coplanar Strips With Lower GND 1B1A"
                l_Structure = _EmbeddedCoplanarStripsWithGround1B1A
            ' As in the "Diff Offset" group, only the 2A variants below also accept enum-derived
            ' strings; the 1A entries here need the display name.
            Case "Offset Coplanar Strips 1B1A"
                l_Structure = _OffsetCoplanarStrips1B1A
            Case "Offset Coplanar Strips 2B1A"
                l_Structure = _OffsetCoplanarStrips2B1A
            ' This pair is reached by the strings "434" and "435" and by the "Offset Coplanar
            ' Strips 1B2A" or "2B2A" display names.
            Case CStr(eSTRUCTURE.OffsetCoplanarStrips1B2A), "Offset Coplanar Strips 1B2A"
                l_Structure = _OffsetCoplanarStrips1B2A
            Case CStr(eSTRUCTURE.OffsetCoplanarStrips2B2A), "Offset Coplanar Strips 2B2A"
                l_Structure = _OffsetCoplanarStrips2B2A
            Case "Offset Coplanar Waveguide 1B1A"
                l_Structure = _OffsetCoplanarWaveguide1B1A
            Case "Offset Coplanar Waveguide 2B1A"
                l_Structure = _OffsetCoplanarWaveguide2B1A
            ' This pair is reached by the strings "234" and "235" and by the "Offset Coplanar
            ' Waveguide 1B2A" or "2B2A" display names.
            Case CStr(eSTRUCTURE.OffsetCoplanarWaveguide1B2A), "Offset Coplanar Waveguide 1B2A"
                l_Structure = _OffsetCoplanarWaveguide1B2A
            Case CStr(eSTRUCTURE.OffsetCoplanarWaveguide2B2A), "Offset Coplanar Waveguide 2B2A"
                l_Structure = _OffsetCoplanarWaveguide2B2A
            ' Offset stripline has no enum-derived Cases, so its four fields are reachable only by
            ' display name.
            Case "Offset Stripline 1B1A"
                l_Structure = _OffsetStripline1B1A
            Case "Offset Stripline 1B2A"
                l_Structure = _OffsetStripline1B2A
            Case "Offset Stripline 2B1A"
                l_Structure = _OffsetStripline2B1A
            Case "Offset Stripline 2B2A"
                l_Structure = _OffsetStripline2B2A
            ' These surface entries use the 1B and 2B suffixes in plain and "With Lower GND"
            ' forms, like their "Diff Surface" counterparts.
            Case "Surface Coplanar Strips 1B"
                l_Structure = _SurfaceCoplanarStrips1B
            Case "Surface Coplanar Strips 2B"
                l_Structure = _SurfaceCoplanarStrips2B
            Case "Surface Coplanar Strips With Lower GND 1B"
                l_Structure = _SurfaceCoplanarStripsWithGround1B
            Case "Surface Coplanar Strips With Lower GND 2B"
                l_Structure = _SurfaceCoplanarStripsWithGround2B
            Case "Surface Coplanar Waveguide 1B"
                l_Structure = _SurfaceCoplanarWaveguide1B
            Case "Surface Coplanar Waveguide 2B"
                l_Structure = _SurfaceCoplanarWaveguide2B
            Case "Surface Coplanar Waveguide With Lower GND 1B"
                l_Structure = _SurfaceCoplanarWaveguideWithGround1B
            Case "Surface Coplanar Waveguide With Lower GND 2B"
                l_Structure = _SurfaceCoplanarWaveguideWithGround2B
            ' The two surface microstrip Cases close the list; any name still unmatched here, for
            ' example "Surface Microstrip 3B", leaves l_Structure holding the object built before
            ' the Select Case.
            Case "Surface Microstrip 1B"
                l_Structure = _SurfaceMicrostrip1B
            Case "Surface Microstrip 2B"
                l_Structure = _SurfaceMicrostrip2B
        End Select
        ' There is one exit. l_Structure holds either the field chosen by the matching Case or the default
        ' from the start of the function.
        Return l_Structure
    End Function
End Class
