''' <summary>
''' The program's start, through the main window as My.Application creates
''' it, under the licence stand-in, which refuses every claim. The licence dialogs are shown with
''' ShowDialog; a timer on the test thread ticks inside their modal loop, notes and closes them.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub Startup_With_Refused_Licence_Shows_NotActivated_And_Leaves_Licensed_Styles_Disabled()
        Dim frm As CouponGen.frmMain = Nothing
        Dim lstDialogs As List(Of String) = AnsweringDialogs(Sub()
                                                                 frm = CouponGen.My.MyProject.Forms.frmMain
                                                                 frm.Show()
                                                             End Sub)
        Try
            Assert.True(frm.Visible)
            Assert.Contains("frmNotActivated", lstDialogs)
            Assert.False(frm.MenuItem_Tools_GenerateCoupon_StyleSPP.Enabled)
            Assert.False(frm.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL.Enabled)
            Assert.False(frm.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3.Enabled)
            Assert.False(frm.MenuItem_Tools_GenerateCoupon_Style_Ingun.Enabled)
            Assert.False(frm.ToolStripButton_Generate_Style_Ingun.Enabled)
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
