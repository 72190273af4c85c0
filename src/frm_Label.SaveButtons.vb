' Copies the label print options chosen on one of several tabs into the shared Comp settings,
' slides the data panel up or down against the control panel, and sends every print button to
' PrintSigns. Each SaveAll routine writes the same set of F6 fields and sets False those its tab
' has no box for, so values left by another tab never carry over. All panel moves start through
' MovePanel.RePositionDataPanel from buttons, panel clicks or PageUp/PageDown, and every one of
' these entry points returns at once while MovePanel.InProgress is set. The two timer tick
' handlers advance the move and, once it has finished, store the final panel position when form 11
' is saved.
Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the T2 tab as an individual ("Ind") print: the heading, header, footer, extra text,
    ''' team, trainer and rider choices come from its check boxes.
    ''' </summary>
    Private Sub SaveAllT2()
        Comp.F6PrintType = "Ind"
        Comp.F6Heading = chbox_T2_Heading.Checked
        Comp.F6HeadingStd = rbtn_T2_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_T2_CustHeading.Checked
        Comp.F6Header = chbox_T2_Header.Checked
        Comp.F6Footer = chbox_T2_Footer.Checked
        Comp.F6AddText1 = chbox_T2_AddText1.Checked
        Comp.F6AddText2 = chbox_T2_AddText2.Checked
        Comp.F6GroupName = chbox_T2_TeamName.Checked
        Comp.F6TrainerName = chbox_T2_TrainerName.Checked
        Comp.F6TrainerPhone = chbox_T2_TrainerPhone.Checked
        Comp.F6RiderName = chbox_T2_RiderName.Checked
        Comp.F6RiderPhone = chbox_T2_RiderPhone.Checked
        ' The T2 tab has no pony box, so the flag is cleared rather than keeping a value another
        ' tab saved.
        Comp.F6PonyName = False
        ' The heading and extra-text boxes are shared by all tabs, so every SaveAll routine stores
        ' the same text, passed through M4.HideCRLFs with False.
        Comp.F6CustHeadingText = M4.HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = M4.HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = M4.HideCRLFs(tbox_AddText2.Text, False)
    End Sub

    ''' <summary>
    ''' Saves the P1 tab as a "Group" print, the only routine here that does, using the plural
    ''' rider-name, rider-phone and pony-name boxes.
    ''' </summary>
    Private Sub SaveAllP1()
        Comp.F6PrintType = "Group"
        Comp.F6Heading = chbox_P1_Heading.Checked
        Comp.F6HeadingStd = rbtn_P1_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_P1_CustHeading.Checked
        Comp.F6Header = chbox_P1_Header.Checked
        Comp.F6Footer = chbox_P1_Footer.Checked
        Comp.F6AddText1 = chbox_P1_AddText1.Checked
        Comp.F6AddText2 = chbox_P1_AddText2.Checked
        ' Group, trainer name and trainer phone have no P1 boxes and are cleared.
        Comp.F6GroupName = False
        Comp.F6TrainerName = False
        Comp.F6TrainerPhone = False
        Comp.F6RiderName = chbox_P1_RiderNames.Checked
        Comp.F6RiderPhone = chbox_P1_RiderPhones.Checked
        Comp.F6PonyName = chbox_P1_PonyNames.Checked
        Comp.F6CustHeadingText = M4.HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = M4.HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = M4.HideCRLFs(tbox_AddText2.Text, False)
    End Sub

    ''' <summary>
    ''' Saves the P2 tab as an "Ind" print; the group-name flag is taken from the pair-name box, and
    ''' trainer and pony fields are cleared.
    ''' </summary>
    Private Sub SaveAllP2()
        Comp.F6PrintType = "Ind"
        Comp.F6Heading = chbox_P2_Heading.Checked
        Comp.F6HeadingStd = rbtn_P2_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_P2_CustHeading.Checked
        Comp.F6Header = chbox_P2_Header.Checked
        Comp.F6Footer = chbox_P2_Footer.Checked
        Comp.F6AddText1 = chbox_P2_AddText1.Checked
        Comp.F6AddText2 = chbox_P2_AddText2.Checked
        Comp.F6GroupName = chbox_P2_PairName.Checked
        Comp.F6TrainerName = False
        Comp.F6TrainerPhone = False
        Comp.F6RiderName = chbox_P2_RiderName.Checked
        Comp.F6RiderPhone = chbox_P2_RiderPhone.Checked
        Comp.F6PonyName = False
        Comp.F6CustHeadingText = M4.HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = M4.HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = M4.HideCRLFs(tbox_AddText2.Text, False)
    End Sub

    ''' <summary>
    ''' Saves the I2 tab as an "Ind" print in which rider name and phone are the only person details
    ''' that can be switched on.
    ''' </summary>
    Private Sub SaveAllI2()
        Comp.F6PrintType = "Ind"
        Comp.F6Heading = chbox_I2_Heading.Checked
        Comp.F6HeadingStd = rbtn_I2_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_I2_CustHeading.Checked
        Comp.F6Header = chbox_I2_Header.Checked
        Comp.F6Footer = chbox_I2_Footer.Checked
        Comp.F6AddText1 = chbox_I2_AddText1.Checked
        Comp.F6AddText2 = chbox_I2_AddText2.Checked
        Comp.F6GroupName = False
        Comp.F6TrainerName = False
        Comp.F6TrainerPhone = False
        Comp.F6RiderName = chbox_I2_RiderName.Checked
        Comp.F6RiderPhone = chbox_I2_RiderPhone.Checked
        Comp.F6PonyName = False
        Comp.F6CustHeadingText = M4.HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = M4.HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = M4.HideCRLFs(tbox_AddText2.Text, False)
    End Sub

    ''' <summary>
    ''' Despite its name, this button asks for "MoveDown".
    ''' </summary>
    Private Sub btn_CtrlHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlHigh.Click
        If (MovePanel.InProgress = True) Then
            Exit Sub
        End If
        ' Under tpAutoTest, a data panel whose Y is already at or below the control panel's Y is
        ' reported through InternalError before the move is requested.
        If (tpAutoTest = True) Then
            If (pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y) Then
                Call InternalError(20200507010101)
            End If
        End If

        ' Both timers are passed so MovePanel can start the one the direction needs; the text
        ' height of lbl_CompName is handed over as a size measure for the layout.
        MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                            pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
    End Sub

    ''' <summary>
    ''' Counterpart of btn_CtrlHigh: it asks for "MoveUp", and under tpAutoTest it reports a data
    ''' panel whose Y is at or above the control panel's Y.
    ''' </summary>
    Private Sub btn_CtrlLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlLow.Click
        If (MovePanel.InProgress = True) Then
            Exit Sub
        End If
        If (tpAutoTest = True) Then
            If (pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y) Then
                Call InternalError(20200507010102)
            End If
        End If

        MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                            pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
    End Sub

    ''' <summary>
    ''' A header click moves the panel down only from the upper position: with data Y 40 and control
    ''' Y 120 the test passes and "MoveDown" starts, while with data Y 200 nothing happens.
    ''' </summary>
    Private Sub pnl_FormHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click
        If (MovePanel.InProgress = True) Then
            Exit Sub
        End If
        If (pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y) Then
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                            pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
        End If

    End Sub

    ''' <summary>
    ''' A data panel click reverses the header click: it moves up only when the data panel's Y is at
    ''' or below the control panel's Y (equal positions pass both tests).
    ''' </summary>
    Private Sub pnl_FormData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click
        If (MovePanel.InProgress = True) Then
            Exit Sub
        End If
        If (pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y) Then
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                            pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
        End If

    End Sub

    ''' <summary>
    ''' PageDown and PageUp use the same position tests as the header and data panel clicks, so each
    ''' key works only from the position it can leave.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (MovePanel.InProgress = True) Then
            Exit Sub
        End If
        If (e.KeyCode = Keys.PageDown) Then
            If (pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y) Then
                ' The key press is suppressed only when a move actually starts; otherwise the key
                ' is passed on as usual.
                e.SuppressKeyPress = True
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                                        pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
            End If
        End If
        If (e.KeyCode = Keys.PageUp) Then
            If (pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y) Then
                e.SuppressKeyPress = True
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, _
                            pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
            End If
        End If

    End Sub


    Private Sub frm_Label_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    End Sub

    ''' <summary>
    ''' Called on each tick of the up timer, passing the timer as sender together with the header,
    ''' data panel, both buttons and client height so MovePanel can step the panel and update the
    ''' buttons.
    ''' </summary>
    Private Sub handler_MoveDataPanelUp_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MovePanel.MoveDataPanelUpTick(sender, pnl_FormHeader, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, _
                                    Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName))

        ' InProgress turns False on the tick that completes the move, so the state is saved once
        ' at the end rather than on every step.
        If (MovePanel.InProgress = False) Then
            If (Comp.FormIsSaved(11) = True) Then
                Comp.DataPanelStateHighForm11 = True
                ' The high state is written to the competition file made from spCompFolder &
                ' sp_CompFileName, and only when form 11 already counts as saved.
                Call Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The down tick also receives pnl_FormCtrl and the text height of lbl_CompPlaceDate, neither
    ''' of which the up tick takes.
    ''' </summary>
    Private Sub handler_MoveDataPanelDown_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MovePanel.MoveDataPanelDownTick(sender, pnl_FormHeader, _
                                        pnl_FormCtrl, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, _
                                        Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName), _
                                        ControlTextHeight(lbl_CompPlaceDate))

        If (MovePanel.InProgress = False) Then
            If (Comp.FormIsSaved(11) = True) Then
                ' After a completed move down, the saved state is False, the reverse of the up
                ' handler.
                Comp.DataPanelStateHighForm11 = False
                Call Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each tab's Example button calls PrintSigns(True) and each All button calls
    ''' PrintSigns(False); no tab name is passed, so PrintSigns handles every tab through this one
    ''' flag.
    ''' </summary>
    Private Sub btn_T1_PrintExample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T1_PrintExample.Click
        Call PrintSigns(True)
    End Sub

    Private Sub btn_T1_PrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T1_PrintAll.Click
        Call PrintSigns(False)
    End Sub

    Private Sub btn_T2_PrintExample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T2_PrintExample.Click
        Call PrintSigns(True)
    End Sub

    Private Sub btn_T2_PrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T2_PrintAll.Click
        Call PrintSigns(False)
    End Sub
    Private Sub btn_P1_PrintExample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_P1_PrintExample.Click
        Call PrintSigns(True)
    End Sub

    Private Sub btn_P1_PrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_P1_PrintAll.Click
        Call PrintSigns(False)
    End Sub

    Private Sub btn_P2_PrintExample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_P2_PrintExample.Click
        Call PrintSigns(True)
    End Sub

    Private Sub btn_P2_PrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_P2_PrintAll.Click
        Call PrintSigns(False)
    End Sub
    Private Sub btn_I2_PrintExample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_I2_PrintExample.Click
        Call PrintSigns(True)
    End Sub

    Private Sub btn_I2_PrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_I2_PrintAll.Click
        Call PrintSigns(False)
    End Sub

End Class
