''' <summary>
''' Checks frmMain's opening state, its Close button and its product-page link, each through Ui.Run;
''' every step ends with cmdCancel so the application exits and Run returns instead of timing out.
''' </summary>
Public Class StartTests
    <Fact>
    Sub ListsTheFourVersionsAndEnablesDownloadOnceOneIsChosen()
        Run(Sub(main As EasyViewDownloader.frmMain)
                Assert.Equal({"Easy View - Version 3 (Recommended)", "Easy View Terminal Server - Version 3",
                              "Easy View - Version 2", "Easy View - Version 1"}, main.cboDownload.Items.Cast(Of String)())
                Assert.False(main.cmdDownload.Enabled)
                main.cboDownload.SelectedIndex = 1
                Assert.True(main.cmdDownload.Enabled)
                main.cmdCancel.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Sub CloseClosesTheWindow()
        Dim shown As EasyViewDownloader.frmMain = Nothing
        Run(Sub(main As EasyViewDownloader.frmMain)
                shown = main
                main.cmdCancel.PerformClick()
            End Sub)
        ' shown outlives Run, so the form can still be checked after the application has ended.
        Assert.True(shown.IsDisposed)
    End Sub

    <Fact>
    Sub TheProductPageLinkDisregardsAFailedStart()
        Run(Sub(main As EasyViewDownloader.frmMain)
                ' OnLinkClicked is protected, so reflection raises LinkClicked as a click would;
                ' any exception it throws becomes Run's failure.
                GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(main.lblWebsite, {New LinkLabelLinkClickedEventArgs(main.lblWebsite.Links(0))})
                main.cmdCancel.PerformClick()
            End Sub)
    End Sub
End Class
