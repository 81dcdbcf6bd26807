' Stand-in for the UpdateInfo .asmx web service that AutoUpdate's web references call, which can't
' be had here. It answers their SOAP 1.1 calls BuildNo, ReleaseNotes, UpdateURL and UpdateSize
' (document/literal, wrapped) from a data file, in the namespace of each request, so both
' references work. A program that the data file doesn't hold gets empty strings.
'
' mono UpdateInfoServer.exe <prefix, such as http://localhost:8080/AutoUpdate/> <data file>
Module UpdateInfoServer
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"

    Sub Main(ByVal args() As String)
        Dim programs As XElement = XElement.Load(args(1))
        Dim listener As New HttpListener
        listener.Prefixes.Add(args(0))
        listener.Start()
        Console.WriteLine("UpdateInfo answers at " & args(0))

        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim request As XElement = XElement.Load(context.Request.InputStream).Element(Soap + "Body").Elements().First()
            Dim ns As XNamespace = request.Name.Namespace
            Dim method As String = request.Name.LocalName
            Dim entry As XElement = programs.Elements("Program").FirstOrDefault(Function(p) p.@Name = request.Element(ns + "Program").Value)
            Dim answer As String = If(entry Is Nothing, "", entry.Element(method).Value)

            Dim envelope As XElement = <soap:Envelope xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/">
                                           <soap:Body>
                                               <%= New XElement(ns + (method & "Response"), New XElement(ns + (method & "Result"), answer)) %>
                                           </soap:Body>
                                       </soap:Envelope>
            Dim body As Byte() = Text.Encoding.UTF8.GetBytes(envelope.ToString())
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub
End Module
