''' <summary>
''' Shows a notice that a newer version, release or fix is available, using the update kind passed
''' to the constructor. The constructor stores that kind and turns the newest version's digits into
''' a dotted string. On Load, ApplyLanguage sets the button and close-label texts, the Select Case
''' picks the headline and detail texts for the kind, and the other labels show the current and
''' newest versions. The link label opens the download page in the default browser. Clicking the
''' form, OK or any label sets DialogResult to OK, which closes a dialog shown with ShowDialog.
''' </summary>
Public Class frm_Dlg01
    Dim NewType As String
    Dim NewestVersion As String
    Sub New(ByVal TmpNewType As String, ByVal TmpNewestVersion As String)
        ' This call is required by the designer.
        InitializeComponent()
        NewType = TmpNewType
        ' Only the first three characters are used, each becoming one dotted part, so "123" and
        ' "1234" both give "1.2.3", while "12" gives "1.2." because Mid returns an empty string
        ' when the start is past the end.
        NewestVersion = Mid(TmpNewestVersion, 1, 1) & "." & Mid(TmpNewestVersion, 2, 1) & "." & Mid(TmpNewestVersion, 3, 1)
    End Sub
    Private Sub frm_Dlg01_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplyLanguage()
        ' Any kind other than "Version", "Release" or "Fix" shows an error box and leaves lbl_1
        ' and lbl_3 with their designer text, while the lines below still run.
        Select Case NewType
            Case "Version"
                lbl_1.Text = txtF68T311
                lbl_3.Text = txtF68T312
            Case "Release"
                lbl_1.Text = txtF68T321
                lbl_3.Text = txtF68T322
            Case "Fix"
                lbl_1.Text = txtF68T331
                lbl_3.Text = txtF68T332
            Case Else
                MsgBox("ERROR in frm_Dlg01_Load")
        End Select
        lbl_2.Text = txtF68T341 & sp_thisGP_VersionDotReleaseDotFix & txtF68T342 & NewestVersion & "."
        lbl_4.Text = txtF68T343
        lbl_5.Text = txtF68T344
        llbl_ViewNewVersionInfo.Text = "www.download-site.example/download"
    End Sub
    Private Sub ApplyLanguage()
        btn_OK.Text = txtComT010
        lbl_Close.Text = txtF68T111
    End Sub
    
#Region "Open Homepage"
    Private Sub llbl_ViewNewVersionInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbl_ViewNewVersionInfo.LinkClicked
        ' Change the color of the link text by setting LinkVisited 
        ' to True.
        llbl_ViewNewVersionInfo.LinkVisited = True
        ' Call the Process.Start method to open the default browser 
        ' with a URL:
        System.Diagnostics.Process.Start("http://www.download-site.example/download")
    End Sub
#End Region

#Region "Click everywhere to exit"
    Private Sub frm_Dlg01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub lbl_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_1.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub lbl_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_2.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub lbl_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_3.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub lbl_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_4.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub lbl_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_5.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub lbl_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Close.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
#End Region

End Class
