' Writes the values entered on the coupon properties form into the coupon engine, either for a
' single tab or for all tabs, depending on the update mode passed in. In the single-tab mode, the
' tab is chosen by matching _CurrentSelectedTabName against fixed tab page names. That field must
' therefore already hold the last selected tab before this method runs. The method does nothing
' unless IsOpen is True.
Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    '************************************************
    ' CurrentSelectedTabName contains the most recently
    ' selected tab.
    '************************************************

    Private Sub Save_FormData_To_CouponEngine_Members(ByVal peUpdateMode As eUPDATE_MODE)


        ' When the form is not open, the method returns without writing anything, so calls made
        ' while it is closed are silently ignored.
        If (Me.IsOpen = True) Then

            '*********************************************
            ' Save the form data into the Coupon Engine 
            ' data structures.
            '*********************************************

            If (peUpdateMode = eUPDATE_MODE.UPDATE_MODE_UPDATE_MOST_RECENTLY_SELECTED_TAB_ONLY) Then

                ' Names are compared as whole strings. A name not listed here, such as an empty or
                ' renamed tab, matches no case, and nothing is saved.
                Select Case _CurrentSelectedTabName

                    ' Each case sends one tab page name to its own save routine, so a new tab page
                    ' also needs a case here before its edits can be saved in this mode.
                    Case "TabPage_GlobalSettings"
                        Save_FormData_To_CouponEngine_Members_Global_Properties()

                    Case "TabPage_CopperThieving"
                        Save_FormData_To_CouponEngine_Members_CopperThieving_Properties()

                    Case "TabPage_CouponStyle1"
                        Save_FormData_To_CouponEngine_Members_Style1_Properties()

                    Case "TabPage_CouponStyle1M"
                        Save_FormData_To_CouponEngine_Members_Style1M_Properties()

                    Case "TabPage_CouponStyle2_3"
                        Save_FormData_To_CouponEngine_Members_Style2_3_Properties()

                    Case "TabPage_CouponStyle4"
                        Save_FormData_To_CouponEngine_Members_Style4_Properties()

                    Case "TabPage_CouponStyle_SMA1"
                        Save_FormData_To_CouponEngine_Members_StyleSMA1_Properties()

                    Case "TabPage_CouponStyle_SMA2"
                        Save_FormData_To_CouponEngine_Members_StyleSMA2_Properties()

                    Case "TabPage_CouponStyle_RIE"
                        Save_FormData_To_CouponEngine_Members_StyleRIE_Properties()

                    Case "TabPage_CouponStyle_Ingun"
                        Save_FormData_To_CouponEngine_Members_Style_INGUN_Properties()

                    Case "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3"
                        Save_FormData_To_CouponEngine_Members_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Properties()

                    Case "TabPage_CouponStyle_ATLAS_SPP"
                        Save_FormData_To_CouponEngine_Members_Style_ATLAS_SPP_Properties()

                    Case "TabPage_CouponStyle_ATLAS_DELTA_L3"
                        Save_FormData_To_CouponEngine_Members_Style_ATLAS_DELTA_L3_Properties()

                    Case "TabPage_CouponStyle_ATLAS_DELTA_L4"
                        Save_FormData_To_CouponEngine_Members_Style_ATLAS_DELTA_L4_Properties()

                End Select

            Else

                ' Every mode other than the most-recently-selected one comes here, so all tabs are
                ' written no matter which tab was last shown.
                Save_FormData_To_CouponEngine_Members_All_Tabs()

            End If

        End If
    End Sub

End Class
