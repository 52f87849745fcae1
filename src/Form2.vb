''' <summary>
''' Shows itself during loading and, on the UI thread, runs a fixed series of VVComm calls, raising
''' loadprogressbar in steps to 100 between them.
''' </summary>
Public Class Form2


    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load fires before the form is displayed, so showing it and pumping messages lets it
        ' paint before the blocking calls start.
        Me.Show()
        Application.DoEvents()

        ' Each Sleep blocks the UI thread, so the form stays unresponsive until this method
        ' returns.
        System.Threading.Thread.Sleep(1000)
        VVComm.GetUIDFromServer()
        VVComm.CheckForFBSync()
        VVComm.DownloadVoteTitles()
        VVComm.DownloadCategories()
        loadprogressbar.Value = 10
        System.Threading.Thread.Sleep(100)
        VVComm.DownloadPresidentInfo()
        loadprogressbar.Value = 25

        System.Threading.Thread.Sleep(100)
        VVComm.DownloadRepInfo()
        loadprogressbar.Value = 50

        System.Threading.Thread.Sleep(100)
        VVComm.DownloadRepApprovalRatings()
        loadprogressbar.Value = 75

        System.Threading.Thread.Sleep(100)

        VVComm.DownloadVoteInfo(Nothing, Nothing, Nothing)
        loadprogressbar.Value = 90

        System.Threading.Thread.Sleep(100)
        VVComm.DownloadRepPictures()
        VVComm.DownloadLensInfo()
        VVComm.CheckForProfile()

        loadprogressbar.Value = 100
        System.Threading.Thread.Sleep(100)
    End Sub

End Class
