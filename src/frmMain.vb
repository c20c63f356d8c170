''' <summary>
''' Lets the user pick one of four installer builds, save it to a chosen path and optionally run it.
''' Load fills the combo box and disables the download button, and choosing an item enables it. The
''' click handler turns the selected index into a source address and default file name, shows a save
''' dialog, downloads the file, then offers to launch it. The form closes after a completed or
''' cancelled save, but an exception leaves it open.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The button stays off until an item is chosen, so a click normally comes with a
            ' selection.
            cmdDownload.Enabled = False

            ' The order here must match the Case indices in cmdDownload_Click; the first item is
            ' index 0, the fourth is index 3.
            With cboDownload.Items
                .Add("Easy View - Version 3 (Recommended)")
                .Add("Easy View Terminal Server - Version 3")
                .Add("Easy View - Version 2")
                .Add("Easy View - Version 1")
            End With

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboDownload_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDownload.SelectedIndexChanged
        ' Every item is non-empty, so any selection enables the button, and nothing here turns it
        ' off again.
        If cboDownload.Text <> "" Then cmdDownload.Enabled = True
    End Sub

    Private Sub cmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
        Try

            'Select download links for the version selected 
            Dim filename As String
            Dim SourceURL As String
            ' Case Else covers index -1 (no selection) and falls back to the same file as index 0.
            Select Case cboDownload.SelectedIndex
                Case 0
                    'Version 3
                    SourceURL = "https://www.software-vendor.example/DL_files/EasyView/3/EasyView_3_Setup.msi"
                    filename = "EasyView_3_Setup.msi"
                Case 1
                    'Terminal Server Version 3
                    SourceURL = "https://www.software-vendor.example/DL_files/EasyViewTS/3/EasyViewTS_3_Setup.msi"
                    filename = "EasyViewTS_3_Setup.msi"
                Case 2
                    ' Version 2
                    SourceURL = "https://www.software-vendor.example/DL_files/EasyView/2/EasyView_2.1_Setup.exe"
                    filename = "EasyView_2_Setup.exe"
                Case 3
                    ' Version 1
                    SourceURL = "https://www.software-vendor.example/DL_files/EasyView/1/EasyView_1_Setup.exe"
                    filename = "EasyView_1_Setup.exe"
                Case Else
                    'Version 3 is default
                    SourceURL = "https://www.software-vendor.example/DL_files/EasyView/3/EasyView_3_Setup.msi"
                    filename = "EasyView_3_Setup.msi"
            End Select

            ' Perform the save file and download
            Dim dlg As New SaveFileDialog
            With dlg
                .Title = "Save Easy View install files"
                .FileName = filename
                ' Only the names for indices 2 and 3 end in ".exe"; the other two get the .msi
                ' filter.
                If filename.EndsWith(".exe") Then
                    .Filter = "Installation file (*.exe)|*.exe|All Files (*.*)|*.*"
                Else ' Set filter for *.msi
                    .Filter = "Installation file (*.msi)|*.msi|All Files (*.*)|*.*"
                End If

                ' Any result other than Cancel proceeds, and .FileName then holds the path the
                ' user chose.
                If .ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                    ' The arguments pass empty credentials, show a progress dialog, set a 100000
                    ' ms (100 second) timeout and overwrite any existing file at that path.
                    My.Computer.Network.DownloadFile(SourceURL, .FileName, "", "", True, 100000, True)

                    ' Advise the user
                    If My.Computer.FileSystem.FileExists(.FileName) Then
                        If MessageBox.Show("The file download is complete." & vbCrLf & "Would you like to start the installation now?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' Automatically start the installation if the user wishes
                            System.Diagnostics.Process.Start(.FileName)
                        End If

                    End If
                End If

                ' Close this application 
                Me.Close()

            End With


        Catch ex As Exception
            ' The form stays open after an error, so the user can try again.
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub lblWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWebsite.LinkClicked
        Try
            ' Any failure to open the page is ignored.
            System.Diagnostics.Process.Start("http://www.software-vendor.example/Products/EasyView_Main.php")
        Catch ex As Exception
            ' Disregard error, don't display to user.
        End Try
    End Sub

End Class
