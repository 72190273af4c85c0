' Builds button captions for closing races and decides which heat button to show, and with what
' caption, for a given session and heat. The two caption functions turn each space in a stored
' text into a line break. ResetOpenCloseButtonStatus hides both heat buttons, then uses the
' session type and the heat's status to show at most one of them.
Imports System.Text.RegularExpressions
Imports ElteLix.M14

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Open/Close Race Button"
    Private Function CloseRaceButtonText() As String
        ' Only text with exactly one space is used; otherwise a fixed two-line error caption is
        ' returned.
        If txtF05T321.Count(Function(c As Char) c = " "c) = 1 Then
            ' Replace inserts a literal backslash-n, and Regex.Unescape turns it into a real
            ' newline, so "Close Race" becomes two lines.
            Return Regex.Unescape(txtF05T321.Replace(" ", "\n"))
        Else
            Return Regex.Unescape("LGU\nERROR")
        End If
    End Function
    Private Function CloseAllRacesButtonText() As String
        ' Requires exactly two spaces, so a valid text always yields three lines.
        If txtF05T322.Count(Function(c As Char) c = " "c) = 2 Then
            Return Regex.Unescape(txtF05T322.Replace(" ", "\n"))
        Else
            Return Regex.Unescape("LGU\nERROR")
        End If
    End Function
    Private Sub ResetOpenCloseButtonStatus(ByVal cS As Integer, ByVal cH As Integer)
        ' Both buttons are hidden first, so any status or session type that matches no branch
        ' leaves neither visible.
        btn_OpenHeat.Visible = False
        btn_CloseHeat.Visible = False

        ' Session type is tested in this order (session, semi-final, final), and the first match
        ' decides.
        If isSession(cS) = True Then
            If OssHS(cS, cH) = HeatStatus.Active Then
                btn_CloseHeat.Visible = True
                btn_CloseHeat.Text = "Close this Heat"

                ' When tpAutoTest is set, the caption becomes a fixed single word.
                If tpAutoTest Then btn_CloseHeat.Text = "Close_Heat"

            ElseIf OssHS(cS, cH) = HeatStatus.Closed Or OssHS(cS, cH) = HeatStatus.ClosedSorted Then
                ' Closed and ClosedSorted heats can both be reopened, just like heats not yet
                ' opened.
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Heat"
            ElseIf OssHS(cS, cH) = HeatStatus.NotOpenedYet Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Heat"
            Else
                MsgBox("Internal Error in LoadHeat! Heat Status not found (1).")
            End If

        ElseIf isSemiFinal(cS) = True Then
            'determine what heat to Close. SF has two or three heats
            If OssHS(cS, cH) = HeatStatus.Active Then
                btn_CloseHeat.Visible = True
                btn_CloseHeat.Text = "Close this Semi-Final"

                If tpAutoTest Then btn_CloseHeat.Text = "Close_Heat"

            ElseIf OssHS(cS, cH) = HeatStatus.Closed Or OssHS(cS, cH) = HeatStatus.ClosedSorted Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Semi-Final"
            ElseIf OssHS(cS, cH) = HeatStatus.NotOpenedYet Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Semi-Final"
            Else
                MsgBox("Internal Error in LoadHeat! Heat Status not found (2).")
            End If

        ElseIf isFinal(cS) = True Then
            'determine what heat to Close. Final two or three heats
            If OssHS(cS, cH) = HeatStatus.Active Then
                btn_CloseHeat.Visible = True
                btn_CloseHeat.Text = "Close this Final"

                If tpAutoTest Then btn_CloseHeat.Text = "Close_Heat"

            ElseIf OssHS(cS, cH) = HeatStatus.Closed Or OssHS(cS, cH) = HeatStatus.ClosedSorted Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Final"
            ElseIf OssHS(cS, cH) = HeatStatus.NotOpenedYet Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Final"
            Else
                MsgBox("Internal Error in LoadHeat! Heat Status not found (3).")
            End If
        Else
            MsgBox("Internal Error in LoadHeat! Session type not found.")
        End If

    End Sub
#End Region

End Class
