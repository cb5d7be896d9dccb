' Stands in for the dosimetry SOAP service (GkSstServerService, SOAP 1.1 RPC/literal) that NormeNia's
' proxy calls: an HTTP server on 127.0.0.1 with Basic auth, reading and writing the envelopes in the
' wire format that the proxy's own attributes define.
' Start: DosiConService.exe <port> <datafile>
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization
Imports NormeNia.DosiCon

Module Program

    Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private m_Server As GkSstServer
    Private m_Codecs As New Dictionary(Of String, XmlSerializer())

    Function Main(ByVal args() As String) As Integer
        Dim lPort As Integer

        If args.Length < 2 OrElse Not Integer.TryParse(args(0), lPort) Then
            Console.Error.WriteLine("usage: DosiConService.exe <port> <datafile>")
            Return 2
        End If

        m_Server = New GkSstServer(DosiConData.Load(args(1)))

        Dim oListener As New HttpListener
        oListener.Prefixes.Add("http://127.0.0.1:" & lPort.ToString & "/")
        oListener.Start()
        Console.WriteLine("DosiConService: http://127.0.0.1:" & lPort.ToString & "/gksst/<version>/{demo|test|prod}/GkSstServer, data " & args(1))

        ' One request at a time: the data is changed and saved by the operations.
        Do
            Dim oContext As HttpListenerContext = oListener.GetContext()
            Try
                HandleRequest(oContext)
            Catch ex As Exception
                Console.Error.WriteLine("DosiConService: " & ex.Message)
            Finally
                oContext.Response.Close()
            End Try
        Loop
    End Function

    Private Sub HandleRequest(ByVal oContext As HttpListenerContext)
        Dim oRequest As HttpListenerRequest = oContext.Request
        Dim oResponse As HttpListenerResponse = oContext.Response

        ' The environment (demo, test, prod) is the path segment before GkSstServer.
        If Not Regex.IsMatch(oRequest.Url.AbsolutePath, "^/gksst/[^/]+/(demo|test|prod)/GkSstServer/?$", RegexOptions.IgnoreCase) Then
            oResponse.StatusCode = 404
            Exit Sub
        End If

        If Not IsAuthorized(oRequest.Headers("Authorization")) Then
            oResponse.StatusCode = 401
            oResponse.AddHeader("WWW-Authenticate", "Basic realm=""GkSstServer""")
            Exit Sub
        End If

        If oRequest.HttpMethod <> "POST" Then
            oResponse.StatusCode = 405
            Exit Sub
        End If

        Dim oDoc As New XmlDocument
        Dim oOperation As XmlElement = Nothing
        Dim sOperation As String = ""
        Try
            oDoc.Load(oRequest.InputStream)
            Dim oNsm As New XmlNamespaceManager(oDoc.NameTable)
            oNsm.AddNamespace("soap", SoapNs)
            oOperation = CType(oDoc.SelectSingleNode("/soap:Envelope/soap:Body/*", oNsm), XmlElement)
            If oOperation Is Nothing Then Throw New ArgumentException("no operation in the SOAP body")
            sOperation = oOperation.LocalName

            Dim aCodec() As XmlSerializer = GetCodec(sOperation, oOperation.NamespaceURI)
            If aCodec Is Nothing Then Throw New ArgumentException("unknown operation " & oOperation.NamespaceURI & ":" & sOperation)

            Dim aArgs() As Object
            Try
                aArgs = CType(aCodec(0).Deserialize(New XmlNodeReader(oOperation)), Object())
            Catch ex As InvalidOperationException
                Throw New ArgumentException(If(ex.InnerException, ex).Message)
            End Try
            Dim oResult As Object = m_Server.Invoke(sOperation, aArgs)

            WriteEnvelope(oResponse, 200, Sub(w) aCodec(1).Serialize(w, New Object() {oResult}))
            Console.WriteLine(sOperation & ": ok")

        Catch ex As Exception
            ' Faults in the request or the data asked for go to the client, others to the server.
            Dim sCode As String = If(TypeOf ex Is ArgumentException OrElse TypeOf ex Is XmlException, "soap:Client", "soap:Server")
            Console.WriteLine(sOperation & ": fault " & ex.Message)
            WriteEnvelope(oResponse, 500, Sub(w)
                                              w.WriteStartElement("soap", "Fault", SoapNs)
                                              w.WriteElementString("faultcode", sCode)
                                              w.WriteElementString("faultstring", ex.Message)
                                              ' With no detail the client reads the fault as one of the SOAP headers.
                                              w.WriteElementString("detail", "")
                                              w.WriteEndElement()
                                          End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Basic auth: the user of the data file and the lower-case MD5 hex (UTF-8) of its password.
    ''' </summary>
    Private Function IsAuthorized(ByVal sHeader As String) As Boolean
        If sHeader Is Nothing OrElse Not sHeader.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then Return False
        Dim sPair As String
        Try
            sPair = Encoding.UTF8.GetString(Convert.FromBase64String(sHeader.Substring(6).Trim))
        Catch ex As FormatException
            Return False
        End Try
        Dim lColon As Integer = sPair.IndexOf(":"c)
        If lColon < 0 Then Return False

        Dim sHash As New StringBuilder
        Using oMD5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            For Each b As Byte In oMD5.ComputeHash(Encoding.UTF8.GetBytes(If(m_Server.Data.Password, "")))
                sHash.Append(b.ToString("x2"))
            Next
        End Using
        Return sPair.Substring(0, lColon) = m_Server.Data.User AndAlso sPair.Substring(lColon + 1) = sHash.ToString
    End Function

    ''' <summary>
    ''' Request and response serializers of one operation, built the way the proxy builds them: the
    ''' parameters and the return value of its method with their Xml attributes, RPC/literal.
    ''' Nothing for an operation the proxy does not have or this stand-in does not answer.
    ''' </summary>
    Private Function GetCodec(ByVal sOperation As String, ByVal sNamespace As String) As XmlSerializer()
        If m_Codecs.ContainsKey(sOperation) Then Return m_Codecs(sOperation)

        Dim oMethod As MethodInfo = GetType(GkSstServerService).GetMethod(sOperation)
        If oMethod Is Nothing OrElse GetType(GkSstServer).GetMethod(sOperation) Is Nothing Then Return Nothing
        Dim oRpc As SoapRpcMethodAttribute = CType(Attribute.GetCustomAttribute(oMethod, GetType(SoapRpcMethodAttribute)), SoapRpcMethodAttribute)
        If oRpc Is Nothing OrElse oRpc.RequestNamespace <> sNamespace Then Return Nothing

        Dim aIn As New List(Of XmlReflectionMember)
        For Each oParam As ParameterInfo In oMethod.GetParameters()
            aIn.Add(New XmlReflectionMember With {.MemberName = oParam.Name, .MemberType = oParam.ParameterType, .XmlAttributes = New XmlAttributes(oParam)})
        Next
        Dim oOut As New XmlReflectionMember With {.MemberName = sOperation & "Result", .MemberType = oMethod.ReturnType,
                                                  .XmlAttributes = New XmlAttributes(oMethod.ReturnTypeCustomAttributes)}

        Dim oImporter As New XmlReflectionImporter
        oImporter.IncludeTypes(GetType(GkSstServerService))
        Dim aMappings() As XmlMapping = {
            oImporter.ImportMembersMapping(If(String.IsNullOrEmpty(oRpc.RequestElementName), sOperation, oRpc.RequestElementName), oRpc.RequestNamespace, aIn.ToArray, True, True),
            oImporter.ImportMembersMapping(If(String.IsNullOrEmpty(oRpc.ResponseElementName), sOperation & "Response", oRpc.ResponseElementName), oRpc.ResponseNamespace, {oOut}, True, True)}

        m_Codecs(sOperation) = XmlSerializer.FromMappings(aMappings)
        Return m_Codecs(sOperation)
    End Function

    Private Sub WriteEnvelope(ByVal oResponse As HttpListenerResponse, ByVal lStatus As Integer, ByVal WriteBody As Action(Of XmlWriter))
        Dim oBuffer As New MemoryStream
        Using w As XmlWriter = XmlWriter.Create(oBuffer, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartDocument()
            w.WriteStartElement("soap", "Envelope", SoapNs)
            w.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
            w.WriteStartElement("soap", "Body", SoapNs)
            WriteBody(w)
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using

        oResponse.StatusCode = lStatus
        oResponse.ContentType = "text/xml; charset=utf-8"
        oResponse.ContentLength64 = oBuffer.Length
        oResponse.OutputStream.Write(oBuffer.ToArray, 0, CInt(oBuffer.Length))
    End Sub

End Module
