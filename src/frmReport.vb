Imports System.IO

Public Class frmReport

    ''' <summary>
    ''' A cancelled dialog leaves the folder text unchanged.
    ''' </summary>
    Private Sub cmdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolder.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Uses the same FolderBrowserDialog1 as cmdFolder_Click; only the text box it fills differs.
    ''' </summary>
    Private Sub cmdControlFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdControlFolder.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtControlFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub cmdCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreate.Click
        Try
            Dim reading As New ServiceReference1.SensorReading1
            Dim sensorProcess As New TreeSensorProcess()
            ' The reading starts empty and is handed to ProcessReport with the two folders;
            ' whatever it holds afterwards is sent as it is.
            sensorProcess.ProcessReport(reading, txtFolder.Text, txtControlFolder.Text)

            Dim client As New ServiceReference1.DataServiceSoapClient()
            ' The service is called before the save dialog opens, so cancelling the dialog throws
            ' away a report that was already built.
            Dim report() As Byte = client.CreateReport(txtClient.Text, reading)
            client.Close()

            SaveFileDialog1.FileName = "Report.html"
            SaveFileDialog1.Filter = "Web page (*.html)|*.html"
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                File.WriteAllBytes(SaveFileDialog1.FileName, report)
            End If
        Catch ex As Exception
            ' Any failure in processing, in the service call or in the write ends here, and
            ' nothing is saved if the exception comes before the write.
            MsgBox("There was an error creating the report:" & ex.Message)
        End Try
    End Sub
End Class
