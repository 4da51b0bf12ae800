' Stand-in for the report server behind DataServiceSoap, which can't be had here. It hosts the
' contract at the address and with the binding that the program's app.config names, and builds a
' plain HTML report from each reading it receives.
Imports System.Configuration
Imports System.Net
Imports System.ServiceModel
Imports System.ServiceModel.Configuration
Imports System.Text
Imports ReportServer.ServiceReference1

Public Class ReportService
    Implements DataServiceSoap

    Public Function HelloWorld() As String Implements DataServiceSoap.HelloWorld
        Return "Hello World"
    End Function

    ''' <summary>
    ''' A page with the client's name, a table of the reading's detail lines (time of reading,
    ''' vector, direction) in time order, and the four chart images inline. A reading with no
    ''' lines, such as one from an empty folder, is refused.
    ''' </summary>
    Public Function CreateReport(ByVal request As CreateReportRequest) As CreateReportResponse Implements DataServiceSoap.CreateReport
        Dim reading As SensorReading1 = request.Reading
        Dim html As New StringBuilder
        html.Append("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>Tilt report</title></head><body>")
        html.AppendFormat("<h1>Tilt report for {0}</h1>", WebUtility.HtmlEncode(request.ClientName))
        html.Append("<table border=""1""><tr><th>Time of reading</th><th>Vector (degrees)</th><th>Direction</th></tr>")
        Dim lines = From detail In reading.SensorReadingDetails Where detail.SensorReadingDetailLines IsNot Nothing
                    From line In detail.SensorReadingDetailLines Order By line.TimeOfReading Select line
        If Not lines.Any() Then
            Throw New FaultException("The reading holds no tilt lines to report.")
        End If
        For Each line As SensorReadingDetailLine1 In lines
            html.AppendFormat("<tr><td>{0:yyyy-MM-dd HH:mm:ss}</td><td>{1:0.000}</td><td>{2}</td></tr>",
                              line.TimeOfReading, line.Vector, WebUtility.HtmlEncode(line.Direction))
        Next
        html.Append("</table>")
        For Each image As Byte() In {reading.TiltGraphImage, reading.TiltGraphImageFixed, reading.ResultantGraphImage, reading.TemperatureImage}
            html.AppendFormat("<p><img src=""data:image/png;base64,{0}""></p>", Convert.ToBase64String(image))
        Next
        html.Append("</body></html>")
        Return New CreateReportResponse(Encoding.UTF8.GetBytes(html.ToString()))
    End Function
End Class

Module Program
    Sub Main()
        Dim client As ClientSection = CType(ConfigurationManager.GetSection("system.serviceModel/client"), ClientSection)
        Dim endpoint As ChannelEndpointElement = client.Endpoints(0)
        Using host As New ServiceHost(GetType(ReportService), endpoint.Address)
            host.AddServiceEndpoint(GetType(DataServiceSoap), New BasicHttpBinding(endpoint.BindingConfiguration), "")
            host.Open()
            Console.WriteLine("Report server listening at " & endpoint.Address.ToString())
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub
End Module
