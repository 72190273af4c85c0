''' <summary>
''' Open Competition dialog. Lists the comp files in spCompFolder by name, place and date, newest
''' first. On OK the chosen CompID (the first 21 characters of the file name) is returned in
''' AccessibleName.
''' </summary>
Public Class frm_OpnComp

    Private Sub frm_OpnComp_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        btn_Cancel.Text = txtComT011

        Dim compFiles() As String
        Try
            compFiles = IO.Directory.GetFiles(spCompFolder)
        Catch ex As Exception
            compFiles = New String() {}
        End Try
        ' The CompID starts with the creation time, so a reverse sort puts the newest first.
        Array.Sort(compFiles)
        Array.Reverse(compFiles)

        Dim compID, compName, compPlace, compDate As String
        For Each compFile As String In compFiles
            Try
                SplitCompFileName2(IO.Path.GetFileName(compFile), compID, compName, compPlace, compDate)
            Catch ex As Exception
                ' A file whose name is not CompID_Name_Place_Date.dat is not listed.
                Continue For
            End Try
            Dim item As New ListViewItem(New String() {compName, compPlace, compDate})
            item.Tag = Strings.Left(IO.Path.GetFileName(compFile), 21)
            lview_Comps.Items.Add(item)
        Next

        If lview_Comps.Items.Count > 0 Then
            lview_Comps.Items(0).Selected = True
        End If
        btn_Open.Enabled = lview_Comps.Items.Count > 0

    End Sub

    Private Sub btn_Open_Click(sender As Object, e As EventArgs) Handles btn_Open.Click
        ReturnSelectedComp()
    End Sub

    Private Sub lview_Comps_DoubleClick(sender As Object, e As EventArgs) Handles lview_Comps.DoubleClick
        ReturnSelectedComp()
    End Sub

    Private Sub ReturnSelectedComp()
        If lview_Comps.SelectedItems.Count = 0 Then Exit Sub
        Me.AccessibleName = CStr(lview_Comps.SelectedItems(0).Tag)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
