' Handles the Leave event of many data textboxes in one place and decides whether a field's text
' must be passed on for processing. Each textbox's Name carries a member key and a slot index
' separated by a dot. The key selects a case, and the index picks the element in per-slot control
' and flag arrays. A field goes to ProcessUserInputSubData only when its ExecuteCode2 flag is set
' and its text differs from the value Comp holds for the unit currently shown. Otherwise control
' jumps to the NoChangeOfContent label at the end, and each flag is cleared as soon as it is read.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There is no Handles clause, so each textbox's Leave event must be attached with AddHandler
    ''' for this to run. Sender must be a TextBox, or the CType cast throws InvalidCastException.
    ''' </summary>
    Public Sub CommonHandler_tbox_SubData_Leave(ByVal Sender As Object, ByVal e As System.EventArgs)

        ' In auto-test mode each entry is appended to a trace log. The True argument opens the
        ' file for appending, and Using closes it before the handler goes on, so the log gets one
        ' line per Leave.
        If tpAutoTest Then
            Using outputFile As New IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                outputFile.WriteLine("Executing: CommonHandler_tbox_SubData_Leave")
            End Using
        End If

        ' iSub indexes the per-slot arrays for the rider, pony, guardian, groom, arena party,
        ' AssRef and nationality fields. The unit, trainer and AddInfo cases parse it but never
        ' read it.
        Dim iSub As Integer
        Dim cMember As String
        Dim cUnitId As String
        ' Stays at its default of 0 unless the AddInfo case sets it to 2. It reaches
        ' ProcessUserInputSubData unchanged, so every other member reports reason 0.
        Dim lnReasonCode As Byte

        ' The Name must have the form Member.Index. For example, "RiderName.2" splits into
        ' "RiderName" and "2", giving cMember "RiderName" and iSub 2. A name without a dot makes
        ' cPartsOfName(1) throw IndexOutOfRangeException, and a non-numeric second part makes the
        ' Integer conversion throw.
        Dim cPartsOfName() As String = CType(Sender, TextBox).Name.Split("."c)
        cMember = cPartsOfName(0)
        iSub = CType(cPartsOfName(1), Integer)
        ' Every comparison below reads the stored values of this unit, so it must be the same unit
        ' whose data the textboxes currently show.
        cUnitId = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)

        ' Every case follows the same pattern: if the flag is False, skip; otherwise clear it,
        ' then compare. Because Not is applied after the = comparison, the empty Then branch runs
        ' when the text differs, which leaves the Select and reaches ProcessUserInputSubData.
        ' Equal text takes the Else branch and jumps past it.
        Select Case cMember
            Case "UnitName"
                If tbox2_UnitName_ExecuteCode2 Then
                    ' The flag is cleared before comparing, so even an unchanged value consumes
                    ' it. A later Leave on the same box skips processing until the flag is True
                    ' again.
                    tbox2_UnitName_ExecuteCode2 = False
                    ' The whole text is compared with the stored name, so any difference, such as
                    ' an added or removed space, counts as a change.
                    If Not tbox2_UnitName.Text = Comp.UnitName(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            ' The UnitColor key is checked against Comp.RidingColor, so the key and the stored
            ' getter differ in name.
            Case "UnitColor"
                If tbox2_UnitColor_ExecuteCode2 Then
                    tbox2_UnitColor_ExecuteCode2 = False
                    If Not tbox2_UnitColor.Text = Comp.RidingColor(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "UnitClub"
                If tbox2_UnitClub_ExecuteCode2 Then
                    tbox2_UnitClub_ExecuteCode2 = False
                    If Not tbox2_UnitClub.Text = Comp.UnitClub(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "UnitPhone"
                If tbox2_UnitPhone_ExecuteCode2 Then
                    tbox2_UnitPhone_ExecuteCode2 = False
                    If Not tbox2_UnitPhone.Text = Comp.UnitPhone(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "UnitEmail"
                If tbox2_UnitEmail_ExecuteCode2 Then
                    tbox2_UnitEmail_ExecuteCode2 = False
                    If Not tbox2_UnitEmail.Text = Comp.UnitEmail(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            ' Trainer fields, like unit fields, use single controls and scalar flags, so iSub
            ' plays no part in them.
            Case "TrainerName"
                If tbox2_TrainerName_ExecuteCode2 Then
                    tbox2_TrainerName_ExecuteCode2 = False
                    If Not tbox2_TrainerName.Text = Comp.TrainerName(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "TrainerClub"
                If tbox2_TrainerClub_ExecuteCode2 Then
                    tbox2_TrainerClub_ExecuteCode2 = False
                    If Not tbox2_TrainerClub.Text = Comp.TrainerClub(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "TrainerLicence"
                If tbox2_TrainerLicence_ExecuteCode2 Then
                    tbox2_TrainerLicence_ExecuteCode2 = False
                    If Not tbox2_TrainerLicence.Text = Comp.TrainerLicence(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "TrainerAge"
                If tbox2_TrainerAge_ExecuteCode2 Then
                    tbox2_TrainerAge_ExecuteCode2 = False
                    If Not tbox2_TrainerAge.Text = Comp.TrainerAge(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "TrainerPhone"
                If tbox2_TrainerPhone_ExecuteCode2 Then
                    tbox2_TrainerPhone_ExecuteCode2 = False
                    If Not tbox2_TrainerPhone.Text = Comp.TrainerPhone(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "TrainerEmail"
                If tbox2_TrainerEmail_ExecuteCode2 Then
                    tbox2_TrainerEmail_ExecuteCode2 = False
                    If Not tbox2_TrainerEmail.Text = Comp.TrainerEmail(cUnitId) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If


            ' From here on, the controls and flags are arrays indexed by iSub, and the Comp
            ' getters take the same index. iSub must lie within each array's bounds, or the lookup
            ' throws IndexOutOfRangeException.
            Case "RiderName"
                ' For the textbox "RiderName.2", flag element 2 is tested and cleared, and
                ' tbox2_RiderName(2).Text is compared with Comp.RiderName(cUnitId, 2). The flags
                ' of other slots are left untouched.
                If tbox2_RiderName_ExecuteCode2(iSub) Then
                    tbox2_RiderName_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderName(iSub).Text = Comp.RiderName(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "RiderClub"
                If tbox2_RiderClub_ExecuteCode2(iSub) Then
                    tbox2_RiderClub_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderClub(iSub).Text = Comp.RiderClub(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "RiderLicence"
                If tbox2_RiderLicence_ExecuteCode2(iSub) Then
                    tbox2_RiderLicence_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderLicence(iSub).Text = Comp.RiderLicence(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "RiderAge"
                If tbox2_RiderAge_ExecuteCode2(iSub) Then
                    tbox2_RiderAge_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderAge(iSub).Text = Comp.RiderAge(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "RiderPhone"
                If tbox2_RiderPhone_ExecuteCode2(iSub) Then
                    tbox2_RiderPhone_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderPhone(iSub).Text = Comp.RiderPhone(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "RiderEmail"
                If tbox2_RiderEmail_ExecuteCode2(iSub) Then
                    tbox2_RiderEmail_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderEmail(iSub).Text = Comp.RiderEmail(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "RiderHeight"
                If tbox2_RiderHeight_ExecuteCode2(iSub) Then
                    tbox2_RiderHeight_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderHeight(iSub).Text = Comp.RiderHeight(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "RiderWeight"
                If tbox2_RiderWeight_ExecuteCode2(iSub) Then
                    tbox2_RiderWeight_ExecuteCode2(iSub) = False
                    If Not tbox2_RiderWeight(iSub).Text = Comp.RiderWeight(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If


            ' Pony fields repeat the indexed pattern with their own flag arrays, so leaving a pony
            ' box never clears a rider flag of the same slot.
            Case "PonyName"
                If tbox2_PonyName_ExecuteCode2(iSub) Then
                    tbox2_PonyName_ExecuteCode2(iSub) = False
                    If Not tbox2_PonyName(iSub).Text = Comp.PonyName(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "PonyLicence"
                If tbox2_PonyLicence_ExecuteCode2(iSub) Then
                    tbox2_PonyLicence_ExecuteCode2(iSub) = False
                    If Not tbox2_PonyLicence(iSub).Text = Comp.PonyLicence(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "PonyAge"
                If tbox2_PonyAge_ExecuteCode2(iSub) Then
                    tbox2_PonyAge_ExecuteCode2(iSub) = False
                    If Not tbox2_PonyAge(iSub).Text = Comp.PonyAge(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "PonyHeight"
                If tbox2_PonyHeight_ExecuteCode2(iSub) Then
                    tbox2_PonyHeight_ExecuteCode2(iSub) = False
                    If Not tbox2_PonyHeight(iSub).Text = Comp.PonyHeight(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "PonySex"
                If tbox2_PonySex_ExecuteCode2(iSub) Then
                    tbox2_PonySex_ExecuteCode2(iSub) = False
                    If Not tbox2_PonySex(iSub).Text = Comp.PonySex(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "PonyOwner"
                If tbox2_PonyOwner_ExecuteCode2(iSub) Then
                    tbox2_PonyOwner_ExecuteCode2(iSub) = False
                    If Not tbox2_PonyOwner(iSub).Text = Comp.PonyOwner(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If


            ' The key is Guardian, but the controls and flags used are the tbox2_Parent arrays,
            ' while the stored value comes from the Comp.Guardian getters. Renaming either side
            ' must keep this mapping.
            Case "GuardianName"
                If tbox2_ParentName_ExecuteCode2(iSub) Then
                    tbox2_ParentName_ExecuteCode2(iSub) = False
                    If Not tbox2_ParentName(iSub).Text = Comp.GuardianName(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "GuardianPhone"
                If tbox2_ParentPhone_ExecuteCode2(iSub) Then
                    tbox2_ParentPhone_ExecuteCode2(iSub) = False
                    If Not tbox2_ParentPhone(iSub).Text = Comp.GuardianPhone(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "GuardianEmail"
                If tbox2_ParentEmail_ExecuteCode2(iSub) Then
                    tbox2_ParentEmail_ExecuteCode2(iSub) = False
                    If Not tbox2_ParentEmail(iSub).Text = Comp.GuardianEmail(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If


            ' Groom fields use the same per-slot arrays and compare with the Comp.Groom getters
            ' for the same iSub.
            Case "GroomName"
                If tbox2_GroomName_ExecuteCode2(iSub) Then
                    tbox2_GroomName_ExecuteCode2(iSub) = False
                    If Not tbox2_GroomName(iSub).Text = Comp.GroomName(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "GroomPhone"
                If tbox2_GroomPhone_ExecuteCode2(iSub) Then
                    tbox2_GroomPhone_ExecuteCode2(iSub) = False
                    If Not tbox2_GroomPhone(iSub).Text = Comp.GroomPhone(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "GroomEmail"
                If tbox2_GroomEmail_ExecuteCode2(iSub) Then
                    tbox2_GroomEmail_ExecuteCode2(iSub) = False
                    If Not tbox2_GroomEmail(iSub).Text = Comp.GroomEmail(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If


            ' ArenaPartyName and ArenaPartyClub index both their controls and the Comp getters
            ' with iSub, like the rider fields.
            Case "ArenaPartyName"
                If tbox2_ArenaPartyName_ExecuteCode2(iSub) Then
                    tbox2_ArenaPartyName_ExecuteCode2(iSub) = False
                    If Not tbox2_ArenaPartyName(iSub).Text = Comp.ArenaPartyName(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "ArenaPartyClub"
                If tbox2_ArenaPartyClub_ExecuteCode2(iSub) Then
                    tbox2_ArenaPartyClub_ExecuteCode2(iSub) = False
                    If Not tbox2_ArenaPartyClub(iSub).Text = Comp.ArenaPartyClub(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            ' The AssRef keys map one to one onto same-named controls, flags and Comp getters.
            Case "AssRefName"
                If tbox2_AssRefName_ExecuteCode2(iSub) Then
                    tbox2_AssRefName_ExecuteCode2(iSub) = False
                    If Not tbox2_AssRefName(iSub).Text = Comp.AssRefName(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "AssRefClub"
                If tbox2_AssRefClub_ExecuteCode2(iSub) Then
                    tbox2_AssRefClub_ExecuteCode2(iSub) = False
                    If Not tbox2_AssRefClub(iSub).Text = Comp.AssRefClub(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "AssRefLevel"
                If tbox2_AssRefLevel_ExecuteCode2(iSub) Then
                    tbox2_AssRefLevel_ExecuteCode2(iSub) = False
                    If Not tbox2_AssRefLevel(iSub).Text = Comp.AssRefLevel(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "AssRefAge"
                If tbox2_AssRefAge_ExecuteCode2(iSub) Then
                    tbox2_AssRefAge_ExecuteCode2(iSub) = False
                    If Not tbox2_AssRefAge(iSub).Text = Comp.AssRefAge(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            Case "Nationality"
                If tbox2_Nationality_ExecuteCode2(iSub) Then
                    tbox2_Nationality_ExecuteCode2(iSub) = False
                    ' The text is read from the tbox2_NationalFlag array, not a Nationality array,
                    ' although the flag checked is tbox2_Nationality_ExecuteCode2.
                    If Not tbox2_NationalFlag(iSub).Text = Comp.Nationality(cUnitId, iSub) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If


            ' AddInfo is a single control with a scalar flag, so iSub is ignored here as well.
            Case "AddInfo"
                If tbox2_AddInfo_ExecuteCode2 Then
                    tbox2_AddInfo_ExecuteCode2 = False
                    ' The reason code is set before the comparison, so it is 2 only when the flag
                    ' was set. If the text matches, the jump skips processing and the value is
                    ' never used.
                    lnReasonCode = 2
                    ' The stored text goes through RetrieveCRLFs before comparing, so the box is
                    ' matched against what RetrieveCRLFs returns, not against the raw stored
                    ' string.
                    If Not tbox2_AddInfo.Text = RetrieveCRLFs(Comp.AddInfo(cUnitId)) Then
                    Else
                        GoTo NoChangeOfContent
                    End If
                Else
                    GoTo NoChangeOfContent
                End If

            ' An unrecognised key only shows a message, and only in auto-test mode. With no GoTo
            ' here, it still falls through to ProcessUserInputSubData with that key, iSub and
            ' reason 0.
            Case Else
                If tpAutoTest Then
                    MsgBox("CommonHandler_tbox_SubData_Leave: Unknown cName = <" & cMember & ">")
                End If
        End Select

        ' Reached only by falling out of the Select, either after a detected change in a known
        ' field or from Case Else. Passes the key, slot index and reason code on for the actual
        ' handling.
        ProcessUserInputSubData(cMember, iSub, lnReasonCode)

' Target of every skip. The label ends the handler with no further action, so an unchanged or
' unflagged field leaves the stored data, and the flags of other fields, as they were.
NoChangeOfContent:

    End Sub

End Class
