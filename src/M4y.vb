Option Explicit On
Option Infer On


''' <summary>
''' Pushes one competition's name and a combined place-and-date line into the header labels of forms
''' held in the shared Frm array, casting each slot to the form type expected there.
''' </summary>
Public Module M4y

    ''' <summary>
    ''' Sets the competition name and "place, date" headers on whichever of forms 2 to 6 are open in
    ''' row 1. Empty slots are skipped.
    ''' </summary>
    Sub UpdateFormHeaders(ByVal SlotNum As Integer, ByVal CompName As String, ByVal CompPlace As String, ByVal CompDate As String)

        ' A slot holding Nothing is left alone, but a filled slot whose form is not a frm_Race
        ' would make DirectCast throw.
        If Frm(1, 2) Is Nothing Then
        Else
            DirectCast(Frm(1, 2), frm_Race).lbl_CompName.Text = CompName
            ' Place and date are joined with a comma and a space, so "Hall A" and "day 2" show as
            ' "Hall A, day 2".
            DirectCast(Frm(1, 2), frm_Race).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

        If Frm(1, 3) Is Nothing Then
        Else
            DirectCast(Frm(1, 3), frm_TPI).lbl_CompName.Text = CompName
            DirectCast(Frm(1, 3), frm_TPI).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

        If Frm(1, 4) Is Nothing Then
        Else
            DirectCast(Frm(1, 4), frm_Draw).lbl_CompName.Text = CompName
            DirectCast(Frm(1, 4), frm_Draw).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

        If Frm(1, 5) Is Nothing Then
        Else
            ' Slots 4 and 5 both hold frm_Draw forms, so they get identical header text.
            DirectCast(Frm(1, 5), frm_Draw).lbl_CompName.Text = CompName
            DirectCast(Frm(1, 5), frm_Draw).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

        If Frm(1, 6) Is Nothing Then
        Else
            ' Slot 6 is the last one updated, and slot 1 is never touched.
            DirectCast(Frm(1, 6), frm_OSS).lbl_CompName.Text = CompName
            DirectCast(Frm(1, 6), frm_OSS).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

    End Sub


End Module
