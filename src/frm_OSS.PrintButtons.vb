' Focus handlers take an integer index from the sending text box's name and set a flag in
' tbox_PP_ExecuteCode or tbox_TRRE_ExecuteCode, so each flag is True only while its box has focus.
' The print buttons pass a session label to PrintSessionResultsUserInput. That method opens
' frm_PrtSesSum with two Boolean arrays and, unless the dialog is cancelled, calls
' PrintSessionResults4 with the name and national-flag choices.
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    Public Sub Handler_tbox_PP_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' The PP box name is split on '.', so a name such as "3.x" gives index 3; a non-numeric
        ' first part throws on conversion.
        Dim Index As Integer = CType(CType(Sender, TextBox).Name.Split(New Char() {"."c})(0), Integer)
        Dim Session As Integer = CurrentlyDisplayedSession
        Dim Heat As Integer = CurrentlyDisplayedHeat
        tbox_PP_ExecuteCode(Index) = True
    End Sub
    Public Sub Handler_tbox_PP_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Index As Integer = CType(CType(Sender, TextBox).Name.Split(New Char() {"."c})(0), Integer)
        tbox_PP_ExecuteCode(Index) = False
    End Sub
    Public Sub Handler_tbox_TRRE_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' TRRE box names must be a whole integer, such as "5", which gives index 5.
        Dim Index As Integer = CType(CType(Sender, TextBox).Name, Integer)

        tbox_TRRE_ExecuteCode(Index) = True

    End Sub
    Public Sub Handler_tbox_TRRE_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Index As Integer = CType(CType(Sender, TextBox).Name, Integer)

        tbox_TRRE_ExecuteCode(Index) = False

    End Sub
    Private Sub btn_PrintSession1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession1.Click
        PrintSessionResultsUserInput(False, "1")
    End Sub

    Private Sub btn_PrintSession2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession2.Click
        PrintSessionResultsUserInput(False, "2")

    End Sub

    Private Sub btn_PrintSession3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession3.Click
        PrintSessionResultsUserInput(False, "3")

    End Sub

    Private Sub btn_PrintSession4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession4.Click
        PrintSessionResultsUserInput(False, "4")

    End Sub

    Private Sub btn_PrintSemiFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSemiFinal.Click
        ' The semifinal and final buttons pass session numbers from Comp as strings instead of a
        ' fixed label.
        PrintSessionResultsUserInput(False, CStr(Comp.FirstSemiFinal))
    End Sub

    Private Sub btn_PrintFinals1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintFinals1.Click
        PrintSessionResultsUserInput(False, CStr(Comp.FirstFinal))
    End Sub

    Private Sub btn_PrintFinalsAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintFinalsAll.Click
        PrintSessionResultsUserInput(False, CStr(Comp.LastFinal))
    End Sub
    Private Sub PrintSessionResultsUserInput(ByVal Upload As Boolean, ByVal PrintInfo As String)
        ' _Temp holds option values and Used marks which options are offered. Index 1 is names,
        ' offered only for "Pair" competitions. Index 2 is national flags, offered and preset on
        ' when Comp.UseNationalFlags is set. Used(0) is the inverse of Upload.
        Dim _Temp(2) As Boolean
        Dim Used(2) As Boolean
        If Upload Then
            Used(0) = False
        Else
            Used(0) = True
        End If
        If Comp.Type = "Pair" Then
            Used(1) = True
            _Temp(1) = False
        Else
            Used(1) = False
            _Temp(1) = False
        End If
        If Comp.UseNationalFlags Then
            Used(2) = True
            _Temp(2) = True
        Else
            Used(2) = False
            _Temp(2) = False
        End If

        ' The options are read back from _Temp after the dialog closes, so they are whatever the
        ' dialog leaves in this array.
        Dim frm = New frm_PrtSesSum(_Temp, Used)
        Dim r = frm.ShowDialog
        frm.Dispose()

        ' Cancel ends the method with nothing printed.
        If r = DialogResult.Cancel Then Exit Sub
        Dim PrnNames As Boolean = _Temp(1)
        Dim PrnNatFlags As Boolean = _Temp(2)

        ' On upload, both branches make the same single "All" call, and PrintInfo is ignored.
        If Upload Then
            If PrnNames = False Then
                PrintSessionResults4(False, "All", PrnNames, PrnNatFlags)
            End If
            If PrnNames = True Then
                PrintSessionResults4(False, "All", PrnNames, PrnNatFlags)
            End If
            Exit Sub
        End If

        ' Without upload, exactly one pair of these blocks runs, in order. For example, the
        ' Session 2 button with names off calls (False, "All") and then (True, "2").
        If PrnNames = False Then
            PrintSessionResults4(False, "All", PrnNames, PrnNatFlags)

        End If

        If PrnNames = False Then
            PrintSessionResults4(True, PrintInfo, PrnNames, PrnNatFlags)
        End If

        If PrnNames = True Then
            PrintSessionResults4(False, "All", PrnNames, PrnNatFlags)

        End If

        If PrnNames = True Then
            PrintSessionResults4(True, PrintInfo, PrnNames, PrnNatFlags)
        End If

    End Sub

End Class
