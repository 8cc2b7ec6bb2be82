' Downloads the file at URL into Utilities.UpdatePath once the form is shown. It waits on the
' asynchronous download by pumping messages and updates the progress bar as data arrives. Any
' download error goes to Utilities.ErrHandler, and the form always closes afterwards.
Imports System.IO
Imports System.Net

Public Class frmDownload
    Property URL As String = ""
    Private Sub frmDownload_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' The file name is the last segment of the URL path, appended directly to UpdatePath
            ' with no separator added.
            Dim filepath As String = String.Format("{0}{1}", _
                                                   Utilities.UpdatePath, Path.GetFileName(URL))

            Dim objWeb As New WebClient()
            'Now attach the progress changed event
            AddHandler objWeb.DownloadProgressChanged, AddressOf DownloadProgressChanged
            Dim done As Boolean = False
            Dim downloadError As Exception = Nothing
            AddHandler objWeb.DownloadFileCompleted, Sub(s As Object, args As System.ComponentModel.AsyncCompletedEventArgs)
                                                         downloadError = args.Error
                                                         done = True
                                                     End Sub

            'Call the download async method
            objWeb.DownloadFileAsync(New Uri(URL), filepath)
            ' The loop keeps spinning until the completed handler sets done, pumping messages so
            ' progress and completion events can run; a recorded error is then rethrown for the
            ' Catch.
            While Not done
                Utilities.DoEvents()
            End While
            If downloadError IsNot Nothing Then Throw downloadError
        Catch ex As Exception
            Utilities.ErrHandler(ex, "")
        Finally
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs on each progress report and copies the percentage to the bar.
    ''' </summary>
    Private Sub DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        prgBar1.Value = e.ProgressPercentage
        Utilities.DoEvents()
    End Sub
End Class
