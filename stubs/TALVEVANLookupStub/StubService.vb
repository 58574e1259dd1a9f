' Stand-in for the TALVEVANLookup SOAP service (TALVEVANLookup.asmx), which can't be had here. It
' answers the seven operations of com.calvidor.hal1.TALVEVANLookup with XML built from the
' request alone: the operation's name and each parameter read from strParmXML. No data behind it.
' Run: mono TALVEVANLookupStub.exe PREFIX USER PASSWORD
'  e.g. mono TALVEVANLookupStub.exe http://127.0.0.1:8080/TALVEVANValidate/ scott tiger
Imports System.Net
Imports System.Text
Imports System.Threading

Public Module StubService
    Private ReadOnly xnsSoap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly xnsService As XNamespace = "http://localhost/TALVEVANValidate"

    Public Sub Main(ByVal args() As String)
        Start(args(0), args(1), args(2))
        Console.WriteLine("TALVEVANLookup stand-in listening on " & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Answers on strPrefix in the background, with Basic authentication against the user and
    ''' password given, until the returned listener is stopped.
    ''' </summary>
    Public Function Start(ByVal strPrefix As String, ByVal strUser As String, ByVal strPassword As String) As HttpListener
        Dim objListener As New HttpListener
        objListener.Prefixes.Add(strPrefix)
        objListener.AuthenticationSchemes = AuthenticationSchemes.Basic
        objListener.Start()
        Dim objThread As New Thread(Sub() Serve(objListener, strUser, strPassword))
        objThread.IsBackground = True
        objThread.Start()
        Return objListener
    End Function

    Private Sub Serve(ByVal objListener As HttpListener, ByVal strUser As String, ByVal strPassword As String)
        Do
            Dim objContext As HttpListenerContext
            Try
                objContext = objListener.GetContext()
            Catch objEx As Exception
                Return ' the listener was stopped
            End Try

            Dim objResponse As HttpListenerResponse = objContext.Response
            Dim objIdentity As HttpListenerBasicIdentity = Nothing
            If objContext.User IsNot Nothing Then objIdentity = TryCast(objContext.User.Identity, HttpListenerBasicIdentity)

            Try
                If objIdentity Is Nothing OrElse objIdentity.Name <> strUser OrElse objIdentity.Password <> strPassword Then
                    objResponse.StatusCode = 401
                    objResponse.AddHeader("WWW-Authenticate", "Basic realm=""TALVEVANValidate""")
                Else
                    Dim bytReply() As Byte = Encoding.UTF8.GetBytes(Answer(XDocument.Load(objContext.Request.InputStream)).ToString(SaveOptions.DisableFormatting))
                    objResponse.ContentType = "text/xml; charset=utf-8"
                    objResponse.OutputStream.Write(bytReply, 0, bytReply.Length)
                End If
            Catch objEx As Exception
                objResponse.StatusCode = 500
            End Try
            objResponse.Close()
        Loop
    End Sub

    ''' <summary>
    ''' Builds the SOAP reply to one request envelope: opResponse/opResult, whose text is XML naming
    ''' the operation and each parameter of strParmXML with its value.
    ''' </summary>
    Private Function Answer(ByVal objEnvelope As XDocument) As XDocument
        Dim objOperation As XElement = objEnvelope.Root.Element(xnsSoap + "Body").Elements().First()
        Dim strOperation As String = objOperation.Name.LocalName
        Dim objResult As New XElement(strOperation)
        Dim objParmXML As XElement = objOperation.Element(xnsService + "strParmXML")

        If objParmXML IsNot Nothing Then
            For Each objParameters As XElement In XDocument.Parse(objParmXML.Value).Descendants("TALVEVAN_ProcedureParameters")
                For Each objParameter As XElement In objParameters.Elements()
                    objResult.Add(New XElement("Parameter", New XAttribute("name", objParameter.Attributes().First().Value), _
                        objParameter.Element("ParameterValue").Value))
                Next
            Next
        End If

        Return New XDocument(New XElement(xnsSoap + "Envelope", New XElement(xnsSoap + "Body", _
            New XElement(xnsService + (strOperation & "Response"), _
                New XElement(xnsService + (strOperation & "Result"), objResult.ToString(SaveOptions.DisableFormatting))))))
    End Function
End Module
