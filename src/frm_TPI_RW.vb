''' <summary>
''' Notice shown after reading registration forms when some items in the folder were not read. The
''' caller follows it with one message per kind of item, listing the names.
''' </summary>
Public Class frm_TPI_RW

    Private Sub frm_TPI_RW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ApplyLanguage()
    End Sub

    Private Sub ApplyLanguage()
        Dim nl2 As String = vbCrLf & vbCrLf

        Me.Text = txtF03T200
        btn_OK.Text = txtComT010
        lbl_Heading.Text = "Not everything in the folder was read"
        ' The seven kinds match the messages frm_TPI shows after this notice, in the same order.
        tbox_Info.Text = "The registration forms for " & Comp.DisplayTypePlural(False) & " that could be read have been imported. " & _
                         "Some items in the Registration Form Input folder were not imported." & nl2 & _
                         "The messages that follow list them by kind:" & vbCrLf & _
                         "  - folders," & vbCrLf & _
                         "  - Excel files (xls) that could not be read," & vbCrLf & _
                         "  - Excel XML files (xlsx) that could not be read," & vbCrLf & _
                         "  - unknown files," & vbCrLf & _
                         "  - registration forms for a different competition type," & vbCrLf & _
                         "  - files that are not valid registration forms," & vbCrLf & _
                         "  - files that could not be read because of read errors." & nl2 & _
                         "Please check these files. To import a corrected form, put it alone in a folder and read that folder, " & _
                         "so that the forms already imported are not read twice."
        tbox_Info.SelectionLength = 0
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
