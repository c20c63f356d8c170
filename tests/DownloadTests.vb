Imports System.IO
Imports System.Net
Imports EasyViewDownloader

''' <summary>
''' Each test drives the program through Ui.Run with one step per form that comes to the front:
''' frmMain, then the save dialog, then a message box.
''' </summary>
Public Class DownloadTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh random temp path for each test instance, typed into the save dialog; Dispose deletes
    ''' it, and File.Delete raises nothing when no file was written.
    ''' </summary>
    ReadOnly saved As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Shared Function Choose(version As Integer) As Action(Of Form)
        ' version is the list index, not the version number: 2 picks "Easy View - Version 2" and 0
        ' picks version 3.
        Return Sub(main As frmMain)
                   main.cboDownload.SelectedIndex = version
                   main.cmdDownload.PerformClick()
               End Sub
    End Function

    ' Checks the name and filter that the save dialog proposes, types the file name and presses the button.
    Function Save(proposed As String, filter As String, Optional button As String = "Save") As Action(Of Form)
        Return Sub(dialog)
                   ' Only a check: Find throws, failing the step, if no filter entry matches.
                   Find(Of ComboBox)(dialog, "Installation file (" & filter & ")")
                   Find(Of ComboBox)(dialog, proposed).Text = saved
                   Find(Of Button)(dialog, button).PerformClick()
               End Sub
    End Function

    Shared Function Answer(button As String) As Action(Of Form)
        Return Sub(box) Find(Of Button)(box, button).PerformClick()
    End Function

    <Fact>
    Sub SavesTheServedInstallerOfVersion2AndNoCloses()
        ' Run fails when a form stays in front for 50 ticks with no steps left, so this passes
        ' only if the program closes by itself after No.
        Run(Choose(2), Save("EasyView_2_Setup.exe", "*.exe"), Answer("No"))
        Dim served = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/site/DL_files/EasyView/2/EasyView_2.1_Setup.exe")
        Assert.Equal(File.ReadAllBytes(served), File.ReadAllBytes(saved))
    End Sub

    <Fact>
    Sub YesStartsTheSavedSetupOfVersion3AndCloses()
        Run(Choose(0), Save("EasyView_3_Setup.msi", "*.msi"), Answer("Yes"))
    End Sub

    <Fact>
    Sub CancellingTheSaveDialogSavesNothingAndCloses()
        Run(Choose(1), Save("EasyViewTS_3_Setup.msi", "*.msi", "Cancel"))
        Assert.False(File.Exists(saved))
    End Sub

    <Fact>
    Sub AFailingDownloadShowsTheErrorAndStaysOpen()
        Dim proxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:1")
        Try
            ' With the proxy swapped, the download fails, so an OK box is expected and frmMain
            ' must still be open for the Close click.
            Run(Choose(3), Save("EasyView_1_Setup.exe", "*.exe"), Answer("OK"),
                Sub(main As frmMain) main.cmdCancel.PerformClick())
        Finally
            WebRequest.DefaultWebProxy = proxy
        End Try
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        File.Delete(saved)
    End Sub
End Class
