''' <summary>
''' Edits one print language: its name and the RL_* texts of the race-list print, saved with
''' WritePrintLanguageFile to &lt;name&gt;.dat in the print language folder. An MDI child held in FC6;
''' the caller keeps Text = "PL" and passes in AccessibleDescription the PL index as text, or ""
''' for a new language, which Save adds to PL() and to the print language menu.
''' </summary>
Public Class frm_Plgu

    ''' <summary>
    ''' The PL index being edited; 0 until a new language is first saved.
    ''' </summary>
    Private PLIndex As Integer = 0

    ''' <summary>
    ''' One row per text, in the order of the print language file.
    ''' </summary>
    Private ReadOnly Captions() As String = {"Language Name", "Race List", "Session", "Final", "1st. Final", "2nd. Final", "Tie break"}
    Private tbox_Text() As TextBox

    Private Sub frm_Plgu_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        If Me.AccessibleDescription <> "" Then PLIndex = CInt(Me.AccessibleDescription)

        ApplyLanguage()
        Me.BackColor = Color.Wheat
        rtbox_Info.BackColor = Me.BackColor
        ApplyButtonStyle(btn_Save)
        ApplyButtonStyle(btn_Close)
        btn_Save.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        btn_Close.Font = btn_Save.Font

        ReDim tbox_Text(Captions.Length - 1)
        For i As Integer = 0 To Captions.Length - 1
            Dim lbl As New Label
            lbl.AutoSize = True
            lbl.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
            lbl.Text = Captions(i)
            lbl.Location = New Point(25, rtbox_Info.Bottom + 23 + 45 * i)
            Me.Controls.Add(lbl)

            tbox_Text(i) = New TextBox
            tbox_Text(i).Font = New Font("Arial", 12, FontStyle.Bold)
            tbox_Text(i).Width = 400
            tbox_Text(i).Location = New Point(250, rtbox_Info.Bottom + 20 + 45 * i)
            Me.Controls.Add(tbox_Text(i))
        Next

        If PLIndex > 0 Then
            tbox_Text(0).Text = PL(PLIndex).LanguageName
            tbox_Text(1).Text = PL(PLIndex).RL_RaceList
            tbox_Text(2).Text = PL(PLIndex).RL_Session
            tbox_Text(3).Text = PL(PLIndex).RL_Final
            tbox_Text(4).Text = PL(PLIndex).RL_1Final
            tbox_Text(5).Text = PL(PLIndex).RL_2Final
            tbox_Text(6).Text = PL(PLIndex).RL_TieBreak
        End If

    End Sub

    Private Sub ApplyLanguage()

        If PLIndex > 0 Then
            lbl_Heading.Text = txtF00T209 & ": " & PL(PLIndex).LanguageName
        Else
            lbl_Heading.Text = txtF00T228
        End If
        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002
        rtbox_Info.Text = "Type the name of the print language and, for each English text on the left, the text to print in its place on the Race List." & vbCrLf & vbCrLf &
            "Press Save to keep the print language."

    End Sub

    Private Sub btn_Save_Click(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click

        Dim NewName As String = tbox_Text(0).Text.Trim
        Dim OldName As String = Nothing

        If NewName = "" OrElse NewName.IndexOfAny(IO.Path.GetInvalidFileNameChars) >= 0 OrElse NewName.Contains("\") Then
            gpMsgBox("Please type a name for the print language that can be used as a file name.", txtF00T209, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        For i As Integer = 1 To spNumPrintLanguages
            If i <> PLIndex AndAlso String.Compare(PL(i).LanguageName, NewName, True) = 0 Then
                gpMsgBox("There is already a print language called '" & NewName & "'.", txtF00T209, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Exit Sub
            End If
        Next

        If PLIndex = 0 Then
            ' A new language takes the next PL index, as Create_PrintLanguageMenuItems numbers them.
            spNumPrintLanguages += 1
            PLIndex = spNumPrintLanguages
            ReDim Preserve PL(spNumPrintLanguages)
            ReDim Preserve spUseThisLanguage(spNumPrintLanguages)
            PL(PLIndex) = New PrintLanguage
            Dim tsmi As New ToolStripMenuItem(NewName, Nothing, New System.EventHandler(AddressOf F0.Handler_PrintLanguageMenuItem_Click))
            tsmi.Name = CStr(PLIndex)
            F0.tsmi_ConfPrintLanguages.DropDownItems.Add(tsmi)
            Me.AccessibleDescription = CStr(PLIndex)
        Else
            OldName = PL(PLIndex).LanguageName
        End If

        PL(PLIndex).LanguageName = NewName
        PL(PLIndex).RL_RaceList = tbox_Text(1).Text
        PL(PLIndex).RL_Session = tbox_Text(2).Text
        PL(PLIndex).RL_Final = tbox_Text(3).Text
        PL(PLIndex).RL_1Final = tbox_Text(4).Text
        PL(PLIndex).RL_2Final = tbox_Text(5).Text
        PL(PLIndex).RL_TieBreak = tbox_Text(6).Text
        WritePrintLanguageFile(NewName & ".dat", PLIndex)

        ' A renamed language leaves its old file and menu text behind otherwise.
        If OldName IsNot Nothing AndAlso OldName <> NewName Then
            If String.Compare(OldName, NewName, True) <> 0 Then IO.File.Delete(spPrintLanguageFolder & OldName & ".dat")
            For Each tsmi As ToolStripItem In F0.tsmi_ConfPrintLanguages.DropDownItems
                If tsmi.Name = CStr(PLIndex) Then tsmi.Text = NewName
            Next
        End If

        ApplyLanguage()
        gpMsgBox("The print language '" & NewName & "' has been saved.", txtF00T209, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_Plgu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The menu handlers open a new screen only while FC6 is Nothing.
        FC6 = Nothing
    End Sub

End Class
