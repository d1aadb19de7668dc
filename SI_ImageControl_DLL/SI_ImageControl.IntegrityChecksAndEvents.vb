' Validates combinations of structure type, substrate counts above and below the trace, trace
' inversion, trace count and coplanar ground setting. It covers single-ended and differential
' structures, their coplanar variants, and differential broadside. Each check starts from True and
' runs every test, clearing the flag on any failure, so the result is False if any single rule
' fails. The rest of the file handles the UserControl's events: painting delegates to the current
' structure object, resizing keeps a 3:2 shape and rebuilds that structure, and highlighting marks
' the parameter label under a given point.
Option Explicit On
Option Strict On



Imports System.Drawing.Drawing2D

Partial Public Class SI_ImageControl
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' A structure type that matches no branch here, such as BROADSIDE, skips the substrate tests,
    ''' leaving only the trace count and the coplanar setting to decide the result. For example,
    ''' EMBEDDED with 0 substrates above fails even when every other argument is valid.
    ''' </summary>
    Private Function Check_DifferentialCoplanarStructureIntegrity(ByVal pint_StructureType As Integer, ByVal pbln_TraceIsInverted As Boolean, ByVal pint_NumOfSubstratesBelowTrace As Integer, ByVal pint_NumOfSubstratesAboveTrace As Integer, ByVal pint_TotalNumOfTraces As Integer, ByVal pint_GroundStripsOrWaveguide As Integer) As Boolean
        Dim lblnStructureIntegrity As Boolean = True

        'Ensure that the subtrate counts are in range under various structure types
        If (pint_StructureType = MConstants.eStructureType.SURFACE) OrElse (pint_StructureType = MConstants.eStructureType.COATED) OrElse (pint_StructureType = MConstants.eStructureType.DUAL_COATED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            ' The upper bound here is a literal 0, so any substrate above the trace makes SURFACE,
            ' COATED and DUAL_COATED fail.
            If (pint_NumOfSubstratesAboveTrace < _intMIN_SUBSTRATESABOVETRACE) OrElse (pint_NumOfSubstratesAboveTrace > 0) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.EMBEDDED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            ' Embedded and offset structures need at least one substrate above the trace; a count
            ' of 0 fails whatever the minimum constant is.
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.OFFSET) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        End If

        'Differential structures traces must equal 2
        If pint_TotalNumOfTraces <> _intDIFFERENTIAL_TRACES Then lblnStructureIntegrity = False

        ' Only the two eCoplanarType values, 0 and 1, pass; for example, 2 clears the flag.
        If (pint_GroundStripsOrWaveguide <> MConstants.eCoplanarType.GROUNDSTRIPS) AndAlso (pint_GroundStripsOrWaveguide <> MConstants.eCoplanarType.WAVEGUIDE) Then lblnStructureIntegrity = False

        Return lblnStructureIntegrity
    End Function


    ''' <summary>
    ''' Unlike the differential coplanar check, this one rejects BROADSIDE outright and has no
    ''' branch for DUAL_COATED. A dual-coated request is therefore judged only on its trace count
    ''' and coplanar setting.
    ''' </summary>
    Private Function Check_SingleEndedCoplanarStructureIntegrity(ByVal pint_StructureType As Integer, ByVal pbln_TraceIsInverted As Boolean, ByVal pint_NumOfSubstratesBelowTrace As Integer, ByVal pint_NumOfSubstratesAboveTrace As Integer, ByVal pint_TotalNumOfTraces As Integer, ByVal pint_GroundStripsOrWaveguide As Integer) As Boolean
        Dim lblnStructureIntegrity As Boolean = True

        'Ensure that the subtrate counts are in range under various structure types
        If pint_StructureType = MConstants.eStructureType.BROADSIDE Then
            lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.SURFACE) OrElse (pint_StructureType = MConstants.eStructureType.COATED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < _intMIN_SUBSTRATESABOVETRACE) OrElse (pint_NumOfSubstratesAboveTrace > 0) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.EMBEDDED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.OFFSET) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        End If

        'Single ended structures traces must equal 1
        If pint_TotalNumOfTraces <> _intSINGLE_ENDED_TRACES Then lblnStructureIntegrity = False

        If (pint_GroundStripsOrWaveguide <> MConstants.eCoplanarType.GROUNDSTRIPS) AndAlso (pint_GroundStripsOrWaveguide <> MConstants.eCoplanarType.WAVEGUIDE) Then lblnStructureIntegrity = False

        Return lblnStructureIntegrity
    End Function

    Private Function Check_Differential_BroadsideStructureIntegrity(ByVal pint_TotalNumOfBroadsideSubstrates As Integer, ByVal pint_TotalNumOfTraces As Integer, ByVal pbln_TraceIsInverted As Boolean) As Boolean
        Dim lblnStructureIntegrity As Boolean = True
        ' The substrate count must equal one of the two bounds exactly; a value strictly between
        ' them fails, just like one outside them.
        If (pint_TotalNumOfBroadsideSubstrates <> _intMIN_BROADSIDE_SUBSTRATES) AndAlso (pint_TotalNumOfBroadsideSubstrates <> _intMAX_BROADSIDE_SUBSTRATES) Then lblnStructureIntegrity = False
        If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False
        If pint_TotalNumOfTraces <> _intDIFFERENTIAL_TRACES Then lblnStructureIntegrity = False

        Return lblnStructureIntegrity
    End Function

    ''' <summary>
    ''' Works like the coplanar version but without the ground-setting test. DUAL_COATED and
    ''' BROADSIDE fall through every branch, and the EMBEDDED branch does not test inversion, so an
    ''' inverted embedded trace passes here.
    ''' </summary>
    Private Function Check_Differential_Non_BroadsideStructureIntegrity(ByVal pint_StructureType As Integer, ByVal pbln_TraceIsInverted As Boolean, ByVal pint_NumOfSubstratesBelowTrace As Integer, ByVal pint_NumOfSubstratesAboveTrace As Integer, ByVal pint_TotalNumOfTraces As Integer) As Boolean
        Dim lblnStructureIntegrity As Boolean = True

        'Ensure that the subtrate counts are in range under various structure types
        If (pint_StructureType = MConstants.eStructureType.SURFACE) OrElse (pint_StructureType = MConstants.eStructureType.COATED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < _intMIN_SUBSTRATESABOVETRACE) OrElse (pint_NumOfSubstratesAboveTrace > 0) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.EMBEDDED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.OFFSET) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        End If

        'Differential structures traces must equal 2
        If pint_TotalNumOfTraces <> _intDIFFERENTIAL_TRACES Then lblnStructureIntegrity = False

        Return lblnStructureIntegrity
    End Function

    ''' <summary>
    ''' BROADSIDE always fails. As in the differential non-broadside check, DUAL_COATED skips the
    ''' substrate tests and the EMBEDDED branch accepts an inverted trace. For example, EMBEDDED
    ''' with 0 substrates above fails on the above-count test even when everything else is valid.
    ''' </summary>
    Private Function Check_SingleEndedStructureIntegrity(ByVal pint_StructureType As Integer, ByVal pbln_TraceIsInverted As Boolean, ByVal pint_NumOfSubstratesBelowTrace As Integer, ByVal pint_NumOfSubstratesAboveTrace As Integer, ByVal pint_TotalNumOfTraces As Integer) As Boolean
        Dim lblnStructureIntegrity As Boolean = True
        If pint_StructureType = MConstants.eStructureType.BROADSIDE Then
            lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.SURFACE) OrElse (pint_StructureType = MConstants.eStructureType.COATED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < _intMIN_SUBSTRATESABOVETRACE) OrElse (pint_NumOfSubstratesAboveTrace > 0) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.EMBEDDED) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False

        ElseIf (pint_StructureType = MConstants.eStructureType.OFFSET) Then
            If (pint_NumOfSubstratesBelowTrace < _intMIN_SUBSTRATESBELOWTRACE) OrElse (pint_NumOfSubstratesBelowTrace > _intMAX_SUBSTRATESBELOWTRACE) Then lblnStructureIntegrity = False
            If (pint_NumOfSubstratesAboveTrace < 1) OrElse (pint_NumOfSubstratesAboveTrace > _intMAX_SUBSTRATESABOVETRACE) Then lblnStructureIntegrity = False
            If pbln_TraceIsInverted = True Then lblnStructureIntegrity = False

        End If

        'Single ended structures traces must equal 1
        If pint_TotalNumOfTraces <> _intSINGLE_ENDED_TRACES Then lblnStructureIntegrity = False

        Return lblnStructureIntegrity
    End Function

    Private Sub SI_ImageControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

    Private Sub SI_ImageControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Nothing is drawn until a structure exists, so after RemoveStructureGraphics the control
        ' shows only its background.
        If _CurrentDrawnStructure Is Nothing Then Exit Sub
        _CurrentDrawnStructure.Draw(e.Graphics)
    End Sub

    Public Sub RemoveStructureGraphics()
        ' Dropping the reference and invalidating makes the next paint exit early, which clears
        ' the drawing. Resize rebuilds only while a structure is present, so it does not bring
        ' this one back.
        _CurrentDrawnStructure = Nothing
        Me.Invalidate()
    End Sub

    Private Sub SI_ImageControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Forces a 3:2 width-to-height ratio based on the width; a width of 600 gives a height of
        ' 400, with CInt rounding the result to an integer.
        Me.Height = CInt(Me.Width / 1.5)
        Me.Size = Me.Size

        With lnklblPolarDotCom
            ' Centers the link label horizontally and puts it on the bottom edge. A width of 600
            ' and a label width of 100 give Left = 250, and Top is the control height minus the
            ' label height.
            .Left = CInt((Me.Width / 2) - (lnklblPolarDotCom.Width / 2))
            .Top = Me.Height - lnklblPolarDotCom.Height
            .BackColor = Color.DarkSlateGray
        End With

        ' Recreates the current structure from its saved name, mirror state and both hatching
        ' states so it is rebuilt after the size change. When no structure is shown, nothing is
        ' rebuilt.
        If _CurrentDrawnStructure IsNot Nothing Then Me.CreateStructure_ByName(_currentStructureName, _blnCurrentStructureMirrorState, _blnCurrentStructureLowerGNDHatchingState, _blnCurrentStructureUpperGNDHatchingState)

        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Calls UnHighlightAllParameters before looking up the label at the point, then sets
    ''' ParameterIsHighlighted on the label found and returns its Name. It returns Nothing when no
    ''' structure is shown or no label is found. Whenever a structure exists, the control is
    ''' invalidated even with no hit, so a cleared highlight is repainted.
    ''' </summary>
    Public Function HighlightParameterUnderMouse(ByVal ppntMouseCursor As Point) As String
        Dim lstrParameterName As String = Nothing
        If _CurrentDrawnStructure IsNot Nothing Then
            Dim lCParamLabel As CParamLabel

            _CurrentDrawnStructure.UnHighlightAllParameters()
            lCParamLabel = _CurrentDrawnStructure.GetParameterInRegion(ppntMouseCursor)

            If lCParamLabel IsNot Nothing Then
                lCParamLabel.ParameterIsHighlighted = True
                lstrParameterName = lCParamLabel.Name
            End If
            Me.Invalidate()
        End If
        Return lstrParameterName
    End Function

    Private Sub lnklblPolarDotCom_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblPolarDotCom.LinkClicked
        ' Process.Start hands the fixed web address to the system's default handler.
        Process.Start("http://www.vendor.example/")
    End Sub

    Private Sub lnklblPolarDotCom_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblPolarDotCom.MouseEnter
        ' The link turns blue while the pointer is over it and gray after the pointer leaves.
        lnklblPolarDotCom.LinkColor = Color.Blue
    End Sub

    Private Sub lnklblPolarDotCom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblPolarDotCom.MouseLeave
        lnklblPolarDotCom.LinkColor = Color.Gray
    End Sub

End Class
