''' <summary>
''' The race catalogue of one category and type, RaceAndEquipment_&lt;cat&gt;_&lt;type&gt;.dat, through
''' RaceAdm: list, add, rename and delete races. The caller passes "Category:Type" in Text, for
''' example "Int:Ind". Nothing is written until Save &amp; Close.
''' </summary>
Public Class frm_ConfRace

    ''' <summary>
    ''' First part of the "Category:Type" text passed in Text. It is used both in the catalogue file
    ''' name (through RaceAdm) and in the heading, and stays Nothing until Load runs.
    ''' </summary>
    Dim RaceCategory As String = Nothing
    ''' <summary>
    ''' Stays Nothing when Text holds no colon, and is then passed to ReadAllRaces and SaveAllRaces
    ''' as Nothing.
    ''' </summary>
    Dim CompType As String = Nothing

    ''' <summary>
    ''' Set by Add, Rename and Delete, and never reset. An add followed by a delete of the same race
    ''' still counts as an update for Save.
    ''' </summary>
    Dim UpdatesHaveBeenDone As Boolean = False

    Private Sub frm_ConfRace_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The category and type come in Text as "Category:Type".
        Dim Parts() As String = Me.Text.Split(":"c)
        ' With no colon in Text, Split returns one element, so the whole text becomes the
        ' category.
        RaceCategory = Parts(0)
        If Parts.Length > 1 Then CompType = Parts(1)

        ' A missing file leaves an empty catalogue, which Save then creates.
        If RaceAdm.ReadAllRaces(RaceCategory, CompType) = False Then RaceAdm.ClearAllRaces()

        M4.ConfigurePopupWindow(Me)
        ' Must run after the category and type are parsed, because it reads them and then
        ' overwrites Me.Text, which cannot be parsed again afterwards.
        ApplyLanguage()

        ApplyButtonStyle(btn_Add)
        ApplyButtonStyle(btn_Rename)
        ApplyButtonStyle(btn_Delete)
        ApplyButtonStyle(btn_SaveClose)
        ApplyButtonStyle(btn_CancelClose)
        btn_SaveClose.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        btn_CancelClose.Font = btn_SaveClose.Font
        btn_Add.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        btn_Rename.Font = btn_Add.Font
        btn_Delete.Font = btn_Add.Font
        ' Matching the form colour and dropping the border makes the info box read as plain text
        ' rather than an input field.
        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.None

        LoadRaceList()

    End Sub

    Private Sub frm_ConfRace_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Focus is set in Shown rather than Load, because a control cannot take focus before the
        ' form is visible.
        tbox_RaceName.Focus()
    End Sub

    Private Sub ApplyLanguage()

        ' A code not listed below is shown as it stands, e.g. "Xyz" stays "Xyz" in the heading.
        Dim CategoryX As String = RaceCategory
        Select Case RaceCategory
            Case "Int"
                CategoryX = txtF44T152
            Case "Dom"
                CategoryX = txtF44T153
            Case "Cust"
                CategoryX = txtF44T155
            Case "Pony"
                CategoryX = txtF44T154
        End Select

        Dim TypeX As String = CompType
        Select Case CompType
            Case "Ind"
                TypeX = txtF44T172
            Case "Pair"
                TypeX = txtF44T173
            Case "Team"
                TypeX = txtF44T174
        End Select

        Me.Text = txtF00T205
        lbl_Heading.Text = txtF00T205 & ": " & CategoryX & " - " & TypeX

        Dim Text1 As String = "On this screen you can Add, Rename or Delete the Races." & vbCrLf
        Dim Text2 As String = "Type a name and press Add, or choose a race in the list, change its name and press Rename." & vbCrLf & vbCrLf
        Dim Text3 As String = "Press 'Save & Close' if you have made changes to the Races and intend to keep them." & vbCrLf
        Dim Text4 As String = "Otherwise press Cancel & Close."
        rtbox_Info.Text = Text1 & Text2 & Text3 & Text4

        btn_Rename.Text = txtComT014
        btn_Delete.Text = txtComT015

    End Sub

    ''' <summary>
    ''' The list shows the races in RaceAdm.AllRaceIDs order, so a list index is also a race index.
    ''' </summary>
    Private Sub LoadRaceList()

        ' Clearing sets SelectedIndex to -1, which raises SelectedIndexChanged; that handler
        ' returns early on a negative index.
        lbox_Races.Items.Clear()
        For Each RaceID As String In RaceAdm.AllRaceIDs
            lbox_Races.Items.Add(RaceAdm.Name(RaceID))
        Next

    End Sub

    Private Sub lbox_Races_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbox_Races.SelectedIndexChanged

        If lbox_Races.SelectedIndex < 0 Then Exit Sub
        ' Copying the name into the text box lets Rename start from the current name.
        tbox_RaceName.Text = lbox_Races.Items(lbox_Races.SelectedIndex).ToString

    End Sub

    ''' <summary>
    ''' Returns False, after telling the user, when the name is empty or already used by another race.
    ''' </summary>
    Private Function NameIsValid(ByVal NewName As String, ByVal OwnIndex As Integer) As Boolean

        ' Callers pass trimmed text, so a name made only of spaces is rejected here as empty.
        If NewName = "" Then
            gpMsgBox("Please type the name of the race.", "Race Name", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Return False
        End If
        For i As Integer = 0 To lbox_Races.Items.Count - 1
            ' The comparison ignores case, so "Race A" clashes with "race a". Skipping OwnIndex
            ' lets Rename change only the case of a race's own name.
            If i <> OwnIndex AndAlso String.Compare(lbox_Races.Items(i).ToString, NewName, True) = 0 Then
                gpMsgBox("There is already a race called '" & NewName & "'.", "Race Name", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Return False
            End If
        Next
        Return True

    End Function

    Private Sub btn_Add_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Add.Click

        Dim NewName As String = tbox_RaceName.Text.Trim
        Dim RaceID As String

        ' An index of -1 matches no list entry, so every existing name counts as a clash.
        If NameIsValid(NewName, -1) = False Then Exit Sub

        ' The first race of an empty catalogue gets r0001.
        If RaceAdm.NumRaces = 0 Then
            RaceID = "r" & PrefixInteger(1, 4, "0"c)
        Else
            RaceID = RaceAdm.NextFreeRaceID
        End If
        ' If the ID is refused, nothing changes and the flag stays unset.
        If RaceAdm.AddNewUniqueRaceID(RaceID) = False Then Exit Sub
        RaceAdm.Name(RaceID) = NewName

        UpdatesHaveBeenDone = True
        LoadRaceList()
        ' Selecting the last entry assumes the new ID is appended at the end of AllRaceIDs. The
        ' selection also copies the name back into the text box.
        lbox_Races.SelectedIndex = lbox_Races.Items.Count - 1

    End Sub

    Private Sub btn_Rename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Rename.Click

        Dim Index As Integer = lbox_Races.SelectedIndex
        Dim NewName As String = tbox_RaceName.Text.Trim

        If Index < 0 Then
            gpMsgBox("Please choose the race to rename in the list.", "Rename", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        If NameIsValid(NewName, Index) = False Then Exit Sub

        ' Because the list mirrors AllRaceIDs order, the list index maps straight to the race
        ' being renamed.
        RaceAdm.Name(RaceAdm.RaceIDFromIndex(Index, 0)) = NewName

        UpdatesHaveBeenDone = True
        LoadRaceList()
        ' Renaming keeps list order, so the same index points to the renamed race after the
        ' reload.
        lbox_Races.SelectedIndex = Index

    End Sub

    Private Sub btn_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Delete.Click

        Dim Index As Integer = lbox_Races.SelectedIndex

        If Index < 0 Then
            gpMsgBox("Please choose the race to delete in the list.", "Delete", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        ' Any answer other than Yes, including closing the box, leaves the race in place.
        If gpMsgBox("Do you want to delete the race '" & lbox_Races.Items(Index).ToString & "'?", "Delete", gpMsgBoxButtons.YesNo, gpMsgBoxIcon.Question, 2) <> DialogResult.Yes Then Exit Sub

        RaceAdm.DeleteRace(RaceAdm.RaceIDFromIndex(Index, 0))

        UpdatesHaveBeenDone = True
        LoadRaceList()
        ' After the reload nothing is selected, so the stale name is cleared to keep Rename from
        ' acting on it.
        tbox_RaceName.Text = ""

    End Sub

    Private Sub btn_SaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SaveClose.Click

        ' Save refuses to write an unchanged catalogue, so an unchanged file is never rewritten.
        If UpdatesHaveBeenDone = False Then
            Dim MsgTitle As String = "No Updates"
            Dim MsgText1 As String = "You have not made any updates to the Races." & vbCr & vbCr
            Dim MsgText2 As String = "Please use the button 'Cancel & Close'."
            gpMsgBox(MsgText1 & MsgText2, MsgTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        RaceAdm.SaveAllRaces(RaceCategory, CompType)
        ' OK tells the caller the file was written.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_CancelClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_CancelClose.Click
        ' Nothing is written to the file; the caller sees Cancel.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
