''' <summary>
''' Passes the chosen session, bill origin and bill number to VVComm.AddCustomIssue. When that
''' returns 1, it downloads vote data before redrawing Form3's panel with "ALL". The link label
''' opens a web page.
''' </summary>
Public Class Form4

    Private Sub addCustomIssueNowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addCustomIssueNowButton.Click
        ' All three inputs are checked first because SelectedItem is Nothing when SelectedIndex is
        ' -1, and the ToString calls below would then throw.
        If sessionComboBox.SelectedIndex = -1 Or billOriginationComboBox.SelectedIndex = -1 Or billNumberTextBox.Text = "" Then
            MessageBox.Show("Please make sure all fields are filled out.")
        Else
            Dim result As Integer = 0
            result = VVComm.AddCustomIssue(sessionComboBox.SelectedItem.ToString, billOriginationComboBox.SelectedItem.ToString, billNumberTextBox.Text)
            ' Any result other than 1 leaves the form unchanged and shows no message.
            If result = 1 Then
                VVComm.DownloadVoteInfo(Nothing, Nothing, Nothing)
                Form3.RenderVoteNowPanel("ALL")
            End If

        End If

    End Sub

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub moreCustomIssueLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles moreCustomIssueLabel.LinkClicked
        Dim pii As New ProcessStartInfo
        pii.UseShellExecute = True
        pii.FileName = "http://www.civicbills.example/mobilecustombills.php"
        Process.Start(pii)
    End Sub
End Class
