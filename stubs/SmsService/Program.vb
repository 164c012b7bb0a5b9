' Stand-in for the stock management web service that the program's proxy (wsSMS.Service1) calls.
' A SOAP 1.1 document/literal server on 127.0.0.1 at /smsservice/Service1.asmx, keeping its data
' in one XML file (SmsData). Usage: SmsService.exe PORT DATAFILE
Imports System.IO
Imports System.Net
Imports System.Text

Module Program
    Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8080)
        Dim data As New SmsData(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmsData.xml")))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/smsservice/")
        listener.Start()
        Console.WriteLine("Stock management service stand-in on http://127.0.0.1:" & port & "/smsservice/Service1.asmx")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context, data)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext, ByVal data As SmsData)
        Dim body As New MemoryStream
        Dim operation As String = ""
        Try
            Dim request As New XmlDocument
            request.Load(context.Request.InputStream)
            Dim call_ As XmlElement = request.GetElementsByTagName("Body", SoapNs).Cast(Of XmlElement)().Single().ChildNodes.OfType(Of XmlElement)().First()
            operation = call_.LocalName
            Dim result As Object = data.Invoke(operation, call_.ChildNodes.OfType(Of XmlElement)().ToDictionary(Function(e) e.LocalName))
            Console.WriteLine(operation)
            Write(body, Sub(w)
                            w.WriteStartElement(operation & "Response", SmsData.Ns)
                            If result IsNot Nothing Then
                                w.WriteStartElement(operation & "Result")
                                If TypeOf result Is DataSet Then
                                    CType(result, DataSet).WriteXmlSchema(w)
                                    CType(result, DataSet).WriteXml(w, XmlWriteMode.DiffGram)
                                Else
                                    w.WriteString(If(TypeOf result Is Date, XmlConvert.ToString(CDate(result), XmlDateTimeSerializationMode.Unspecified), CStr(result)))
                                End If
                                w.WriteEndElement()
                            End If
                            w.WriteEndElement()
                        End Sub)
            context.Response.StatusCode = 200
        Catch ex As Exception
            Console.Error.WriteLine(operation & ": " & ex.Message)
            body.SetLength(0)
            Write(body, Sub(w)
                            w.WriteStartElement("soap", "Fault", SoapNs)
                            w.WriteElementString("faultcode", "", "soap:Server")
                            w.WriteElementString("faultstring", "", ex.Message)
                            ' A fault of the body's processing carries a detail element.
                            w.WriteElementString("detail", "", "")
                            w.WriteEndElement()
                        End Sub)
            context.Response.StatusCode = 500
        End Try
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = body.Length
        body.WriteTo(context.Response.OutputStream)
        context.Response.Close()
    End Sub

    ''' <summary>Writes a SOAP envelope whose body holds what content writes.</summary>
    Private Sub Write(ByVal stream As Stream, ByVal content As Action(Of XmlWriter))
        Using w As XmlWriter = XmlWriter.Create(stream, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartDocument()
            w.WriteStartElement("soap", "Envelope", SoapNs)
            w.WriteStartElement("soap", "Body", SoapNs)
            content(w)
            w.WriteEndElement()
            w.WriteEndElement()
        End Using
    End Sub
End Module
