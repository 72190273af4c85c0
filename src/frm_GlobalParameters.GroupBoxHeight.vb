' Sizes a group box to fit its contents.
Partial Public Class frm_GlobalParameters
    Inherits Form

    ''' <summary>
    ''' Returns the lowest bottom edge among the child controls plus 15, so controls ending at 40
    ''' and 70 give 85; an empty box gets 20.
    ''' </summary>
    Private Function GboxHeight(ByRef GBOX As GroupBox) As Integer
        Dim CtrlCount As Integer = 0
        Dim LastPointY1 As Integer = 0
        Dim LastPointY2 As Integer = 0
        For Each ctrl As Control In GBOX.Controls
            CtrlCount = CtrlCount + 1
            LastPointY2 = ctrl.Location.Y + ctrl.Height
            If LastPointY1 < LastPointY2 Then
                LastPointY1 = LastPointY2
            End If
        Next
        If CtrlCount = 0 Then
            Return 20
        Else
            Return LastPointY1 + 15
        End If
    End Function
End Class
