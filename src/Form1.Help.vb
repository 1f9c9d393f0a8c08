' Opens the help file in the application's startup folder when the help menu item is clicked.
#Region "Form1"
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Delegate Sub DspMsgDelegate(ByVal sMsg As String, ByVal iMode As Integer)

    Private Sub ヘルプHToolStripMenuItem_Click( _
         ByVal sender As System.Object, _
         ByVal e As System.EventArgs _
         ) Handles ヘルプHToolStripMenuItem.Click

        ' Any failure to start the process, such as a missing file, is caught and ignored, so the
        ' click never raises an error.
        Try
            Dim sHelpPath As String
            sHelpPath = Application.StartupPath & "\Musasi.chm"
            System.Diagnostics.Process.Start(sHelpPath)
        Catch ex As Exception
        End Try
    End Sub
End Class
#End Region
