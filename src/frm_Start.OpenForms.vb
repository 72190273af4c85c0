Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens or reactivates the Races form (menu 2). Frm(1, n) holds at most one form per menu
    ''' number. It is created on first use and afterwards only brought to the front. Nothing happens
    ''' when form 2 is already the active one.
    ''' </summary>
    Private Sub OpenRaceForm()
        Const thisMenuNum As Integer = 2

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ' Only the first of the eight flags is True; the position of the True flag picks
                ' the form that is released.
                ReleaseOpenForms2("N/A", 1, True, False, False, False, False, False, False, False)  ' close the form that was already open and had never been saved.
                ' In auto-test runs this state is an internal error: End stops the whole process
                ' right after the message.
                If tpAutoTest Then MsgBox("Internal Error: Form " & thisMenuNum & " was already open, but had never been saved.") : End
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                ' Set before the form is created, so code run during its Load already sees the new
                ' active number.
                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    ' Set before New and Show, so it is True through construction and Load. It is
                    ' not cleared here.
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_Race
                    Frm(1, thisMenuNum).MdiParent = F0
                    ' The Integer is converted to text, so the form carries its own menu number.
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum
                    Frm(1, thisMenuNum).AccessibleName = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    ' Set before Activate and the maximize, since both can raise the child's
                    ' activation and resize events.
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as OpenRaceForm, for menu 3.
    ''' </summary>
    Private Sub OpenTPIForm()

        Const thisMenuNum As Integer = 3

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, True, False, False, False, False, False, False)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Internal Error: Form " & thisMenuNum & " was already open, but had never been saved.") : End
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_TPI()
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as OpenRaceForm, for menu 4.
    ''' </summary>
    Private Sub OpenDrawForm()

        Const thisMenuNum As Integer = 4

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, False, True, False, False, False, False, False)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Internal Error: Form " & thisMenuNum & " was already open, but had never been saved.") : End
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_Draw
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as OpenRaceForm, for menu 5.
    ''' </summary>
    Private Sub OpenFinalsForm()

        Const thisMenuNum As Integer = 5

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, False, False, True, False, False, False, False)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Internal Error: Form " & thisMenuNum & " was already open, but had never been saved.") : End
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_Finals
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as OpenRaceForm, for menu 6.
    ''' </summary>
    Private Sub OpenOSSForm()

        Const thisMenuNum As Integer = 6

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, False, False, False, True, False, False, False)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Internal Error: Form " & thisMenuNum & " was already open, but had never been saved.") : End
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_OSS
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Handles only the not-enabled case. UpdateMainMenuItems9 always sets menu 10 enabled.
    ''' </summary>
    Private Sub OpenAddDocForm()

        Const thisMenuNum As Integer = 10

        If Not tsmiEnabeledMenu(thisMenuNum) Then
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as OpenRaceForm, for menu 11. From here on, auto-test only informs about an
    ''' unsaved open form and carries on.
    ''' </summary>
    Private Sub OpenLabelForm()

        Const thisMenuNum As Integer = 11

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, False, False, False, False, True, False, False)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Form " & thisMenuNum & " was already open, but had never been saved." & vbCr & "It will be closed before it is reopened.", MsgBoxStyle.Information, "Form Never Saved")
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_Label
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    ' Maximized before Show, so it first appears maximized. The other forms are
                    ' maximized only when brought back.
                    Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern, for menu 12.
    ''' </summary>
    Private Sub OpenAPForm()

        Const thisMenuNum As Integer = 12

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, False, False, False, False, False, True, False)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Form " & thisMenuNum & " was already open, but had never been saved." & vbCr & "It will be closed before it is reopened.", MsgBoxStyle.Information, "Form Never Saved")
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    ' Menus 12 and 13 both create frm_Worker. The two instances are kept apart
                    ' only by their slot in Frm and by AccessibleDescription.
                    Frm(1, thisMenuNum) = New frm_Worker
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern, for menu 13.
    ''' </summary>
    Private Sub OpenARForm()

        Const thisMenuNum As Integer = 13

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, False, False, False, False, False, True, False)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Form " & thisMenuNum & " was already open, but had never been saved." & vbCr & "It will be closed before it is reopened.", MsgBoxStyle.Information, "Form Never Saved")
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_Worker
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern, for menu 14.
    ''' </summary>
    Private Sub OpenTimeArenaForm()

        Const thisMenuNum As Integer = 14

        If tsmiEnabeledMenu(thisMenuNum) Then
            If Frm(1, thisMenuNum) IsNot Nothing And Not FormIsSaved(thisMenuNum) Then
                ReleaseOpenForms2("N/A", 1, False, False, False, False, False, False, False, True)  ' close the form that was already open and had never been saved.
                If tpAutoTest Then MsgBox("Form " & thisMenuNum & " was already open, but had never been saved." & vbCr & "It will be closed before it is reopened.", MsgBoxStyle.Information, "Form Never Saved")
            End If

            If thisMenuNum <> sp_ActiveFormNum Or Frm(1, thisMenuNum) Is Nothing Then

                sp_ActiveFormNum = thisMenuNum

                If Frm(1, thisMenuNum) Is Nothing Then
                    sp_FormIsLoading(thisMenuNum) = True
                    Frm(1, thisMenuNum) = New frm_TimeArena
                    Frm(1, thisMenuNum).MdiParent = F0
                    Frm(1, thisMenuNum).AccessibleDescription = thisMenuNum

                    Frm(1, thisMenuNum).Show()

                Else
                    If tpAutoTest Then spDumpWhenBroughtToFront = True
                    spSuppressRebuildOfPanels = True
                    Frm(1, thisMenuNum).Activate() : Frm(1, thisMenuNum).WindowState = FormWindowState.Maximized
                End If

            End If
        Else
            DisplayMenuNotEnabeledMessage(thisMenuNum)
        End If

    End Sub

    ''' <summary>
    ''' Builds and shows the explanation for a gray main menu. thisMenuNum must be one of the Case
    ''' values, 1 to 6 or 11 to 14. Menu 10 has no case because it is always enabled.
    ''' </summary>
    Private Sub DisplayMenuNotEnabeledMessage(ByVal thisMenuNum As Integer)
        Dim Header As String = Nothing, Par1 As String = Nothing, Par2 As String = Nothing, Par3 As String = Nothing
        Dim Par4 As String = Nothing, Par5 As String = Nothing
        ' The fallbacks keep the header and text from showing an empty noun.
        Dim ptxtS As String = DisplayTypeSingel(False)   ' Display type in Singular
        If String.IsNullOrEmpty(ptxtS) Then ptxtS = "Participant"
        Dim ptxtP As String = DisplayTypePlural(False)   ' Display type in Plural
        If String.IsNullOrEmpty(ptxtP) Then ptxtP = "Participants"
        Dim MsgBoxText As String

        Select Case thisMenuNum
            Case 1
                Header = "The Competition Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do one of the following:" & vbCr & vbCr
                Par2 = "Open an existing competition using the 'File' Menu or " &
                       "Create a new competition using the 'File -> Create New Competition' Menu."

            Case 2
                Header = "The Races Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do one of the following:" & vbCr & vbCr
                Par2 = "Open an existing competition using the 'File' Menu or " &
                       "Create a new competition using the 'File -> Create New Competition' Menu."

            Case 3
                Header = "The " & ptxtP & " Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do one of the following:" & vbCr & vbCr
                Par2 = "Open an existing competition using the 'File' Menu or " &
                       "Create a new competition using the 'File -> Create New Competition' Menu."

            Case 4
                Header = "The Draw Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must add at least two " & ptxtP & " on the " & ptxtP & " form."

            Case 5
                Header = "The Finals Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must first create a draw on the Draw form."

            Case 6
                Header = "The Online Score Sheets Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do the following:" & vbCr & vbCr
                Par2 = "- Create the Race List." & vbCr
                Par3 = "- Add minimum 2 participants at the Participants (Individual Rider/Pair/Team) Screen." & vbCr
                Par4 = "- Create a Draw." & vbCr
                Par5 = "- Configure the Finals based on the Draw."


            Case 11
                Header = "The Paddock/Stable Signs Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must add at least one " & ptxtS & " on the " & ptxtS & " form."

            Case 12
                Header = "The Equipment Arena Party Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must first create a draw on the Draw form and then configure the Finals based on the Draw."

            Case 13
                Header = "The Assistant Referees Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must first create a draw on the Draw form and then configure the Finals based on the Draw."

            Case 14
                Header = "The Start-Time & Arena Menu is not Enabled"
                ' The wording follows hasSemiFinal, so it names the same form as the tsmi5 text
                ' "Semi && Finals".
                If hasSemiFinal() Then
                    Par1 = "For this Menu to be Enabled you must first configure the Number of Heats on the Draw form and then configure the Semi-Finals & the Finals on the Semi & Finals form."
                Else
                    Par1 = "For this Menu to be Enabled you must first configure the Number of Heats on the Draw form and then configure the Finals on the Finals form."
                End If

            ' On this path Header and all paragraphs are still Nothing.
            Case Else
                InternalError(20200221205100)

        End Select

        ' Par1 carries its own blank line whenever more text follows. Par2 to Par4 of case 6 each
        ' end with vbCr, so the steps stack one per line. Empty paragraphs are skipped.
        MsgBoxText = Par1
        If Not String.IsNullOrEmpty(Par2) Then MsgBoxText &= Par2
        If Not String.IsNullOrEmpty(Par3) Then MsgBoxText &= Par3
        If Not String.IsNullOrEmpty(Par4) Then MsgBoxText &= Par4
        If Not String.IsNullOrEmpty(Par5) Then MsgBoxText &= Par5

        gpMsgBox(MsgBoxText, Header, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

    End Sub

    ''' <summary>
    ''' Same as DisplayMenuNotEnabeledMessage, but keyed by sub-menu name. Every known name gives
    ''' the same instruction: close the open competition first.
    ''' </summary>
    Private Sub DisplaySubMenuNotEnabeledMessage(ByVal thisMenuName As String)
        Dim Header As String = Nothing, Par1 As String = Nothing, Par2 As String = Nothing, Par3 As String = Nothing
        Dim ptxtS As String = DisplayTypeSingel(False)   ' Display type in Singular
        If String.IsNullOrEmpty(ptxtS) Then ptxtS = "Participant"
        Dim ptxtP As String = DisplayTypePlural(False)   ' Display type in Plural
        If String.IsNullOrEmpty(ptxtP) Then ptxtP = "Participants"
        Dim MsgBoxText As String

        Select Case thisMenuName
            Case "ConfRace"
                Header = "The Configure Race Menu's are not Enabled"
                Par1 = "For this Menu to be Enabled you must do the following:" & vbCr & vbCr
                Par2 = "Close the existing competition using the menu option 'File -> Close Competition'."

            Case "ConfEqu"
                Header = "The Configure Equipment Menu's are not Enabled"
                Par1 = "For this Menu to be Enabled you must do the following:" & vbCr & vbCr
                Par2 = "Close the existing competition using the menu option 'File -> Close Competition'."

            Case "Backup"
                Header = "The Backup Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do the following:" & vbCr & vbCr
                Par2 = "Close the existing competition using the menu option 'File -> Close Competition'."

            Case "Restore"
                Header = "The Restore Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do the following:" & vbCr & vbCr
                Par2 = "Close the existing competition using the menu option 'File -> Close Competition'."

            Case "DelFiles"
                Header = "The Delete Files Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do the following:" & vbCr & vbCr
                Par2 = "Close the existing competition using the menu option 'File -> Close Competition'."

            Case "GP"
                Header = "The Start-up Parameters Menu is not Enabled"
                Par1 = "For this Menu to be Enabled you must do the following:" & vbCr & vbCr
                Par2 = "Close the existing competition using the menu option 'File -> Close Competition'."

            Case Else
                InternalError(20200416010101)

        End Select

        MsgBoxText = Par1
        If Not String.IsNullOrEmpty(Par2) Then MsgBoxText &= Par2
        If Not String.IsNullOrEmpty(Par3) Then MsgBoxText &= Par3

        gpMsgBox(MsgBoxText, Header, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

    End Sub


    Public Sub UpdateMainMenuItems9()

        ' The items stay Enabled on purpose. A disabled ToolStripMenuItem raises no Click, so a
        ' gray item could never explain itself. The real state is kept in tsmiEnabeledMenu and
        ' shown by a gray ForeColor instead.
        tsmi1.Enabled = True     ' must be first line of code in this Sub
        tsmi2.Enabled = True     ' must be first line of code in this Sub
        tsmi3.Enabled = True     ' must be first line of code in this Sub
        tsmi4.Enabled = True     ' must be first line of code in this Sub
        tsmi5.Enabled = True     ' must be first line of code in this Sub
        tsmi6.Enabled = True     ' must be first line of code in this Sub
        tsmi_M10.Enabled = True     ' must be first line of code in this Sub
        tsmi_M11.Enabled = True     ' must be first line of code in this Sub
        tsmi_M12.Enabled = True     ' must be first line of code in this Sub
        tsmi_M13.Enabled = True     ' must be first line of code in this Sub
        tsmi_M14.Enabled = True     ' must be first line of code in this Sub

        ' Every flag is cleared first, and every rule below only ever sets True. A menu is
        ' therefore enabled if any one rule matches, and the order of the rules does not matter.
        ' Indexes 7 to 9 are never set and stay False.
        For i = 1 To 14
            tsmiEnabeledMenu(i) = False
        Next

        If Frm(1, 1) IsNot Nothing Then tsmiEnabeledMenu(1) = True

        If FormIsSaved(1) AndAlso FormHasMandentoryData(1, 1) Then
            tsmiEnabeledMenu(2) = True
            tsmiEnabeledMenu(3) = True
            F0.tsmi_M1_Export.Enabled = True
        End If
        ' TotNumTPIs() > 1 means at least two, which matches the Draw message. With 1 entry the
        ' Draw menu stays gray; with 2 it is enabled once form 3 is saved and has its mandatory
        ' data.
        If FormIsSaved(3) AndAlso TotNumTPIs() > 1 Then
            If FormHasMandentoryData(1, 3) Then tsmiEnabeledMenu(4) = True
        End If
        ' Finals needs only a saved draw and two entries. The mandatory data of form 4 is not
        ' checked here.
        If FormIsSaved(4) AndAlso TotNumTPIs() > 1 Then tsmiEnabeledMenu(5) = True
        ' First of three routes to menu 6: races, draw and finals are all saved with their
        ' mandatory data, and there are at least two entries.
        If FormIsSaved(2) And FormIsSaved(4) And FormIsSaved(5) AndAlso TotNumTPIs() > 1 Then
            If FormHasMandentoryData(1, 2) And FormHasMandentoryData(1, 4) And FormHasMandentoryData(1, 5) Then tsmiEnabeledMenu(6) = True
        End If
        ' Second route to menu 6: xRaceOnlyPrintEmptySS and xDrawOnlyPrintEmptySS both return True
        ' and form 5 is saved. No entry count or mandatory data is checked on this route.
        If Frm(1, 1) IsNot Nothing Then
            If xRaceOnlyPrintEmptySS() And xDrawOnlyPrintEmptySS() And FormIsSaved(5) Then tsmiEnabeledMenu(6) = True
        End If
        ' Third route to menu 6, for a competition without finals. For example, with NumFinals = 0
        ' and forms 2 and 4 saved with data, menu 6 is enabled even though form 5 was never saved.
        If FormIsSaved(2) AndAlso FormIsSaved(4) AndAlso NumFinals = 0 AndAlso
                FormHasMandentoryData(1, 2) AndAlso FormHasMandentoryData(1, 4) Then tsmiEnabeledMenu(6) = True

        tsmiEnabeledMenu(10) = True    ' Add Document. Populating this Form is the user's responsibility.
        If FormIsSaved(3) AndAlso FormHasMandentoryData(1, 3) Then tsmiEnabeledMenu(11) = True    ' Paddock / Stable Signs
        If FormIsSaved(11) Then tsmiEnabeledMenu(11) = True    ' Paddock / Stable Signs. For Sub-forms use this statement too so that the last line of code can control whether the menu is enabled.

        ' Menus 12 and 13 always share the same rules.
        If FormIsSaved(4) AndAlso FormIsSaved(5) Then tsmiEnabeledMenu(12) = True    ' Equipment Arena Party.
        If FormIsSaved(4) AndAlso FormIsSaved(5) Then tsmiEnabeledMenu(13) = True    ' Assistant Refrees
        If FormIsSaved(4) AndAlso NumFinals = 0 Then tsmiEnabeledMenu(12) = True    ' If this Competition has No Finals, the Equipment Arena Party Menu should also be enabled so the S24 Report can be printed (without the need for a final).
        If FormIsSaved(4) AndAlso NumFinals = 0 Then tsmiEnabeledMenu(13) = True    ' If this Competition has No Finals, the Assistant Refrees Menu should also be enabled so the S25 Report can be printed (without the need for a final).
        If FormIsSaved(12) Then tsmiEnabeledMenu(12) = True    ' Equipment Arena Party. For Sub-forms use this statement too so that the last line of code can control whether the menu is enabled.
        If FormIsSaved(13) Then tsmiEnabeledMenu(13) = True    ' Assistant Refrees. For Sub-forms use this statement too so that the last line of code can control whether the menu is enabled.

        ' Menu 14 follows the rules of 12 and 13, but has no rule of its own for FormIsSaved(14).
        If FormIsSaved(4) AndAlso FormIsSaved(5) Then tsmiEnabeledMenu(14) = True    ' Start Times & Arena.
        If FormIsSaved(4) AndAlso NumFinals = 0 Then tsmiEnabeledMenu(14) = True    ' If this Competition has No Finals, the Start Times & Arena Menu should also be enabled so the S26 Report can be printed (without the need for a final).

        If Frm(1, 1) IsNot Nothing Then
            tsmi3.Text = DisplayTypePlural(False)
            If NumFinals = 0 Then
                ' With no finals, tsmi5 is hidden whatever tsmiEnabeledMenu(5) holds.
                tsmi5.Visible = False
            Else
                tsmi5.Visible = True
                If NumSemiFinals = 0 Then
                    tsmi5.Text = "Finals"
                Else
                    ' "&" in a ToolStripMenuItem text marks a mnemonic, so it is doubled to show
                    ' one literal ampersand.
                    tsmi5.Text = "Semi && Finals"
                End If
            End If
        Else
            ' Default labels used while no competition is loaded.
            tsmi3.Text = "Teams"
            tsmi5.Text = "Finals"
        End If

        ' ForeColor is the only visible sign of the state, since every item stays Enabled.
        If tsmiEnabeledMenu(1) Then tsmi1.ForeColor = System.Drawing.Color.Black Else tsmi1.ForeColor = System.Drawing.Color.Gray
        If tsmiEnabeledMenu(2) Then tsmi2.ForeColor = System.Drawing.Color.Black Else tsmi2.ForeColor = System.Drawing.Color.Gray
        If tsmiEnabeledMenu(3) Then tsmi3.ForeColor = System.Drawing.Color.Black Else tsmi3.ForeColor = System.Drawing.Color.Gray
        If tsmiEnabeledMenu(4) Then tsmi4.ForeColor = System.Drawing.Color.Black Else tsmi4.ForeColor = System.Drawing.Color.Gray
        If tsmiEnabeledMenu(5) Then tsmi5.ForeColor = System.Drawing.Color.Black Else tsmi5.ForeColor = System.Drawing.Color.Gray
        If tsmiEnabeledMenu(6) Then tsmi6.ForeColor = System.Drawing.Color.Black Else tsmi6.ForeColor = System.Drawing.Color.Gray

        If tsmiEnabeledMenu(10) Then tsmi_M10.ForeColor = System.Drawing.Color.Black Else tsmi_M10.ForeColor = System.Drawing.Color.Gray    ' Add Document. Populating this Form is the user's responsibility.
        If tsmiEnabeledMenu(11) Then tsmi_M11.ForeColor = System.Drawing.Color.Black Else tsmi_M11.ForeColor = System.Drawing.Color.Gray    ' Paddock / Stable Signs
        If tsmiEnabeledMenu(12) Then tsmi_M12.ForeColor = System.Drawing.Color.Black Else tsmi_M12.ForeColor = System.Drawing.Color.Gray    ' Equipment Arena Party
        If tsmiEnabeledMenu(13) Then tsmi_M13.ForeColor = System.Drawing.Color.Black Else tsmi_M13.ForeColor = System.Drawing.Color.Gray    ' Assistant Refrees
        If tsmiEnabeledMenu(14) Then tsmi_M14.ForeColor = System.Drawing.Color.Black Else tsmi_M14.ForeColor = System.Drawing.Color.Gray    ' Start Times & Arena


        ' All items are reset first, so at most one carries spActiveTSMIBackColor after the Select
        ' below.
        F0.tsmi1.BackColor = spMenuStripBackColor
        F0.tsmi2.BackColor = spMenuStripBackColor
        F0.tsmi3.BackColor = spMenuStripBackColor
        F0.tsmi4.BackColor = spMenuStripBackColor
        F0.tsmi5.BackColor = spMenuStripBackColor
        F0.tsmi6.BackColor = spMenuStripBackColor
        F0.tsmi_M10.BackColor = spMenuStripBackColor

        ' With no MDI child open, no item is highlighted.
        If F0.ActiveMdiChild IsNot Nothing Then     ' This is the main menu but it is best not to use the sub-form variable here so use Form0.
            Select Case sp_ActiveFormNum
                Case 1          ' Indicates that the current Form is Form 1. Applicable to Form 1 only
                    F0.tsmi1.BackColor = spActiveTSMIBackColor
                Case 2          ' Indicates that the current Form is Form 2. Applicable to Form 2 only
                    F0.tsmi2.BackColor = spActiveTSMIBackColor
                Case 3          ' Indicates that the current Form is Form 3. Applicable to Form 3 only
                    F0.tsmi3.BackColor = spActiveTSMIBackColor
                Case 4          ' Indicates that the current Form is Form 4. Applicable to Form 4 only
                    F0.tsmi4.BackColor = spActiveTSMIBackColor
                Case 5          ' Indicates that the current Form is Form 5. Applicable to Form 5 only
                    F0.tsmi5.BackColor = spActiveTSMIBackColor
                Case 6          ' Indicates that the current Form is Form 6. Applicable to Form 6 only
                    F0.tsmi6.BackColor = spActiveTSMIBackColor
                Case 11          ' Indicates that the current Form is Form 11. Applicable to Form 11 only
                    F0.tsmi_M10.BackColor = spActiveTSMIBackColor
                Case 12          ' Indicates that the current Form is Form 12. Applicable to Form 12 only
                    F0.tsmi_M10.BackColor = spActiveTSMIBackColor
                Case 13          ' Indicates that the current Form is Form 13. Applicable to Form 13 only
                    F0.tsmi_M10.BackColor = spActiveTSMIBackColor
                Case 14          ' Indicates that the current Form is Form 14. Applicable to Form 14 only
                    F0.tsmi_M10.BackColor = spActiveTSMIBackColor

                Case Else
                    ' An unknown number is reported only in auto-test runs. Otherwise every item
                    ' just keeps the base colour.
                    If tpAutoTest Then MsgBox("Invalid value in UpdateMenuItems9: " & sp_ActiveFormNum)
            End Select
        End If

        ' Runs last, after the texts and the visibility of tsmi5 are set, because both change
        ' where the items sit.
        DumpMainMenuCoordinates()

    End Sub

End Class
