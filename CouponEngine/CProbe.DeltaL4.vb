' Builds a fixed table of 41 probe footprint points, indices 0 to 40, in the class field
' _ProbeFootPrintArray_ATLAS_DELTA_L4, each giving a PointF position, a pad type and a shape. The
' first ReDim has no Preserve, so every call starts a fresh array and leaves the same 41 entries
' rather than appending to them. The points come in groups, one per labelled segment, then the
' main signal pad group. Most groups mirror across y = 0.05, the midline of the first rectangle's
' 0 to 0.1 band. Only entries 33 and 34 are SIGNAL pads with RECTANGLE shape; every other entry is
' NONE and ROUND.
Partial Public NotInheritable Class CProbe

   ''' <summary>
   ''' Grows the array one slot at a time: each ReDim Preserve allocates a new array one element
   ''' longer and copies the existing entries across. The assignments that follow then write to the
   ''' new last slot by its literal index. Those literals must stay in step with the UBound growth,
   ''' so inserting or removing a point in the middle means renumbering every later entry. Otherwise
   ''' an assignment lands on the wrong element or past the end of the array.
   ''' </summary>
   Public Sub Generate_ATLAS_DELTA_L4_ProbeFootprint()

      '                                             Single Ended   Single Ended      Single Ended
      '                                              Length 1        Length 2         Length 3
      ' X = 0   Y  = 0, 0.1
      ' X = 0.25 Y = 0, 0.1

      ReDim _ProbeFootPrintArray_ATLAS_DELTA_L4(0)

      '''''' Single Ended First Segment Length 1

      _ProbeFootPrintArray_ATLAS_DELTA_L4(0).Position = New PointF(0.0F, 0.0F)
      ' Each entry sets Type and Shape explicitly, even for the common NONE and ROUND case, so
      ' nothing depends on what value a freshly grown slot holds.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(0).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(0).Shape = eSHAPE.ROUND

      ' Entries 0 to 3 visit the corners of a 0.25 by 0.1 rectangle in order around its edge: (0,
      ' 0), (0, 0.1), (0.25, 0.1), (0.25, 0). They do not go row by row, and its midline y = 0.05
      ' is the axis most later groups mirror across.
      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(1).Position = New PointF(0.0F, 0.1F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(1).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(1).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(2).Position = New PointF(0.25F, 0.1F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(2).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(2).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(3).Position = New PointF(0.25F, 0.0F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(3).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(3).Shape = eSHAPE.ROUND

      ''' Single Ended Second Coupled Segment Length 2
      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 4 to 10 form a column at x = 0.091 stepping y by 0.02 from -0.01 to 0.11,
      ' overhanging the 0 to 0.1 band by 0.01 on each side. That gives seven points, with y = 0.05
      ' in the middle.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(4).Position = New PointF(0.091F, -0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(4).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(4).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(5).Position = New PointF(0.091F, 0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(5).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(5).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(6).Position = New PointF(0.091F, 0.03F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(6).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(6).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(7).Position = New PointF(0.091F, 0.05F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(7).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(7).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(8).Position = New PointF(0.091F, 0.07F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(8).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(8).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(9).Position = New PointF(0.091F, 0.09F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(9).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(9).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(10).Position = New PointF(0.091F, 0.11F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(10).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(10).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 11 to 16 repeat those rows 0.02 further right at x = 0.111, giving six points: the
      ' same y values except 0.05.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(11).Position = New PointF(0.111F, -0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(11).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(11).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(12).Position = New PointF(0.111F, 0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(12).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(12).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(13).Position = New PointF(0.111F, 0.03F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(13).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(13).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(14).Position = New PointF(0.111F, 0.07F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(14).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(14).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(15).Position = New PointF(0.111F, 0.09F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(15).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(15).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(16).Position = New PointF(0.111F, 0.11F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(16).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(16).Shape = eSHAPE.ROUND

      'Single ended Third Segment Length 3
      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 17 and 18 sit at x = 0.136 on the bottom and top edges of the 0 to 0.1 band.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(17).Position = New PointF(0.136F, 0.0F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(17).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(17).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(18).Position = New PointF(0.136F, 0.1F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(18).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(18).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 19 to 21 zigzag along the bottom edge. Their y alternates 0.01, 0.0, 0.01 while x
      ' steps by 0.02 from 0.166 to 0.206.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(19).Position = New PointF(0.166F, 0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(19).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(19).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(20).Position = New PointF(0.186F, 0.0F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(20).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(20).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(21).Position = New PointF(0.206F, 0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(21).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(21).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 22 to 24 mirror 19 to 21 across y = 0.05 at the same x values. For example, 0.01
      ' maps to 0.1 - 0.01 = 0.09 and 0.0 maps to 0.1.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(22).Position = New PointF(0.166F, 0.09F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(22).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(22).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(23).Position = New PointF(0.186F, 0.1F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(23).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(23).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(24).Position = New PointF(0.206F, 0.09F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(24).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(24).Shape = eSHAPE.ROUND

      'Single Ended 4th Segment in IO Region
      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 25 to 28 walk a 0.025 by 0.025 square: from (0.171, -0.015) up to 0.01, across to
      ' x = 0.196, and back down. This puts its lower edge below y = 0.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(25).Position = New PointF(0.171F, -0.015F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(25).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(25).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(26).Position = New PointF(0.171F, 0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(26).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(26).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(27).Position = New PointF(0.196F, 0.01F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(27).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(27).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(28).Position = New PointF(0.196F, -0.015F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(28).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(28).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 29 to 32 mirror that square across y = 0.05, so -0.015 becomes 0.1 + 0.015 = 0.115
      ' and 0.01 becomes 0.09. They walk the corners in the same order as before: up from (0.171,
      ' 0.09), across, then down.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(29).Position = New PointF(0.171F, 0.09F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(29).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(29).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(30).Position = New PointF(0.171F, 0.115F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(30).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(30).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(31).Position = New PointF(0.196F, 0.115F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(31).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(31).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(32).Position = New PointF(0.196F, 0.09F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(32).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(32).Shape = eSHAPE.ROUND

      '' Single Ended Main Signal Pad Footprint
      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 33 and 34 are the only SIGNAL, RECTANGLE pads, both at x = 0.146. They are offset
      ' 0.00984 either side of the midline: 0.05 - 0.00984 = 0.04016 and 0.05 + 0.00984 = 0.05984,
      ' giving a separation of 0.01968. Moving one without the other breaks that symmetry.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(33).Position = New PointF(0.146F, 0.04016F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(33).Type = ePADTYPE.SIGNAL
      _ProbeFootPrintArray_ATLAS_DELTA_L4(33).Shape = eSHAPE.RECTANGLE

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(34).Position = New PointF(0.146F, 0.05984F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(34).Type = ePADTYPE.SIGNAL
      _ProbeFootPrintArray_ATLAS_DELTA_L4(34).Shape = eSHAPE.RECTANGLE

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 35 and 36 at x = 0.186 sit 0.015 either side of the midline: 0.05 - 0.015 = 0.035
      ' and 0.05 + 0.015 = 0.065.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(35).Position = New PointF(0.186F, 0.035F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(35).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(35).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(36).Position = New PointF(0.186F, 0.065F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(36).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(36).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' Entries 37 to 40 mark a wider box with sides at x = 0.131 and 0.1703 and edges at y =
      ' -0.05 and 0.15. Those edges are 0.1 beyond the midline each way. Entries 37 and 38 are the
      ' lower pair.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(37).Position = New PointF(0.131F, -0.05F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(37).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(37).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(38).Position = New PointF(0.1703F, -0.05F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(38).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(38).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      ' The upper pair reuses the lower pair's x values exactly, so the box keeps vertical sides
      ' only if both pairs change together.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(39).Position = New PointF(0.131F, 0.15F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(39).Type = ePADTYPE.NONE
      _ProbeFootPrintArray_ATLAS_DELTA_L4(39).Shape = eSHAPE.ROUND

      ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L4(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L4) + 1)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(40).Position = New PointF(0.1703F, 0.15F)
      _ProbeFootPrintArray_ATLAS_DELTA_L4(40).Type = ePADTYPE.NONE
      ' Index 40 is the last UBound reached, so the array holds 41 entries when the method
      ' returns.
      _ProbeFootPrintArray_ATLAS_DELTA_L4(40).Shape = eSHAPE.ROUND

   End Sub
End Class
