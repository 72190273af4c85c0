''' <summary>
''' Shows a modal notice that a newer version is available and lets the user close it or open the
''' download page. The constructor stores the update kind and reformats the digit string of the
''' newest version. Load then picks the heading texts by that kind and fills the version line. A
''' click on the form, the OK button or any text label sets DialogResult to OK, which closes a
''' dialog shown with ShowDialog.
''' </summary>
Public Class frm_Dlg01
    Private NewType            As String
    Private NewestVersion      As String

    Public Sub New(TmpNewType As String, ByVal TmpNewestVersion As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.NewType = TmpNewType
        ' Takes the first three characters one by one and puts dots between them, so "305" becomes
        ' "3.0.5". Any characters after the third are dropped, and a shorter input leaves empty
        ' parts, so "3" becomes "3..".
        Me.NewestVersion = Mid(TmpNewestVersion, 1, 1) & "." & Mid(TmpNewestVersion, 2, 1) & "." & Mid(TmpNewestVersion, 3, 1)
    End Sub

    Private Sub frm_Dlg01_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.ApplyLanguage()
        ' Only these three exact values are recognised. Any other value shows an error box, leaves
        ' lbl_1 and lbl_3 with their designer text, and lets loading continue.
        Select Case NewType
            Case "Version"
                Me.lbl_1.Text = txtF68T311
                Me.lbl_3.Text = txtF68T312
            Case "Release"
                Me.lbl_1.Text = txtF68T321
                Me.lbl_3.Text = txtF68T322
            Case "Fix"
                Me.lbl_1.Text = txtF68T331
                Me.lbl_3.Text = txtF68T332
            Case Else
                MsgBox("ERROR in frm_Dlg01_Load")
        End Select
        ' Builds one sentence from the running version and the dotted newest version made in the
        ' constructor.
        Me.lbl_2.Text = txtF68T341 & sp_thisGP_VersionDotReleaseDotFix & txtF68T342 & NewestVersion & "."
        Me.lbl_4.Text = txtF68T343
        Me.lbl_5.Text = txtF68T344
        Me.llbl_ViewNewVersionInfo.Text            = "www.updates.example/download"
    End Sub

    Private Sub ApplyLanguage()
        Me.btn_OK.Text                  = txtComT010
        Me.lbl_Close.Text               = txtF68T111
    End Sub

    Private Sub llbl_ViewNewVersionInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbl_ViewNewVersionInfo.LinkClicked
        ' The link is marked visited before the browser is launched.
        Me.llbl_ViewNewVersionInfo.LinkVisited = True
        ShellOpen("http://www.updates.example/download")
    End Sub

    Private Sub frm_Dlg01_Click(sender As Object, e As EventArgs) Handles Me.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lbl_1_Click(sender As System.Object, e As System.EventArgs) Handles lbl_1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lbl_2_Click(sender As System.Object, e As System.EventArgs) Handles lbl_2.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lbl_3_Click(sender As System.Object, e As System.EventArgs) Handles lbl_3.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lbl_4_Click(sender As System.Object, e As System.EventArgs) Handles lbl_4.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lbl_5_Click(sender As System.Object, e As System.EventArgs) Handles lbl_5.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Despite the handler's name, this is wired to lbl_Close.
    ''' </summary>
    Private Sub lbl_9_Click(sender As System.Object, e As System.EventArgs) Handles lbl_Close.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
