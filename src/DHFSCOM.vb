' Forwards an XML request to a SOAP web service proxy, picking the proxy method at run time from a
' procedure name inside the XML, and returns either the service's string reply or an XML error
' report. PerformServiceCall reads the log settings, decrypts the credentials, and sets them and
' the service URL on the proxy. It then parses the request twice: once for the procedure name and
' once for a name=value parameter list that is used only in error reports. Failures inside its
' outer Try are returned as TALVEVANServiceError documents from BuildErrorReport rather than
' thrown. LogEvent appends trace lines to a text file, filtered by the threshold kept in
' intLogLevel.
Imports System.Reflection
Imports System.Configuration
Imports QUADEVEX.com.calvidor.hal1
Imports System.Xml
Imports System.Net
Imports System.Web.Services.Protocols

''' <summary>
''' Each call reconfigures the proxy and the log threshold held in the fields below, so calls made
''' on one instance share that state.
''' </summary>
Public Class DHFSCOM
    ''' <summary>
    ''' The proxy is a field, so its Credentials and Url are set again on every call and stay set
    ''' between calls on the same object.
    ''' </summary>
    Private objValidateProdReference As New QUADEVEX.com.calvidor.hal1.TALVEVANLookup
    ''' <summary>
    ''' Holds the numeric EventLogEntryType threshold that LogEvent compares against. It stays 0
    ''' until PerformServiceCall sets it, and at 0 nothing is written, because every level value is
    ''' at least 1.
    ''' </summary>
    Private intLogLevel As Integer


    'PerformServiceCall is the public startup method. It receives the XML procedure, and returns the response XML file.
    'The routine reads the procedure name from the XML, reflects the method on the service reference, makes the call by name, and returns the value
    Public Function PerformServiceCall(ByVal strProcedureXML As String, ByVal strCallerID As String) As String
        Dim settingsReader As AppSettingsReader = New AppSettingsReader
        Dim strServiceLogLevel As String
        Dim strServiceLog As String
        Dim strProcedureName As String
        Dim strMessage As String
        Dim objType As Type
        Dim objMethod As MethodInfo
        ' Invoke receives this one-element array, so the target web method must take exactly one
        ' parameter that accepts the whole request XML string. Any other signature makes Invoke
        ' throw without an inner exception, which yields the WRAP-1001 report.
        Dim objArgument(0) As String
        Dim strUID As String
        Dim strPWD As String
        Dim objReturn As Object
        ' Stays Nothing if anything fails before GetXMLParameters returns, and the error report
        ' then carries an empty FunctionParameters element.
        Dim strParms() As String
        ' The UID and PWD config values must be ones this passphrase and IV can decrypt.
        Dim objSecPwd As SecureLogin = New SecureLogin(cstPassPhrase, cstInitVector)

        Try
            '--------------------------------------------------------------------
            'Begin reading external config file items
            '--------------------------------------------------------------------

            Try
                ' AppSettingsReader.GetValue throws InvalidOperationException for a missing key,
                ' so if either of these two settings is missing, both level and path are reset to
                ' the defaults in the Catch.
                strServiceLogLevel = CType(settingsReader.GetValue(cstApConfigLogLevel, GetType(System.String)), String)
                strServiceLog = CType(settingsReader.GetValue(cstApConfigLogPath, GetType(System.String)), String)

            Catch objExcept As SystemException
                'default to error and empty entry

                strServiceLogLevel = "Error"
                ' An empty path makes LogEvent write QUADEVEX.log in the process's current
                ' directory.
                strServiceLog = ""

            End Try

            ' Must run before the first LogEvent call, because LogEvent filters on intLogLevel.
            intLogLevel = GetLogLevel(strServiceLogLevel)
            ' Unlike the log settings, missing credential keys or a failed decryption are not
            ' defaulted; the exception reaches the outer Catch and returns the WRAP-1004 report.
            strUID = objSecPwd.Decrypt(settingsReader.GetValue(cstApConfigUID, GetType(System.String)))
            strPWD = objSecPwd.Decrypt(settingsReader.GetValue(cstApConfigPWD, GetType(System.String)))

            objValidateProdReference.Credentials = New NetworkCredential(strUID, strPWD)
            objValidateProdReference.Url = CType(settingsReader.GetValue(cstApConfigURL, GetType(System.String)), String)

            '--------------------------------------------------------------------
            ' End reading external config file items
            '--------------------------------------------------------------------

            objArgument(0) = strProcedureXML

            'get the Name of the procedure.
            strProcedureName = GetProcedureName(strProcedureXML, strServiceLog)
            ' The parsed parameters are never sent to the service; they only fill the
            ' FunctionParameters section of error reports.
            strParms = GetXMLParameters(strProcedureXML, strServiceLog)
            'load type for service reference
            objType = objValidateProdReference.GetType()

            If objType Is Nothing Then
                LogEvent("PerformServiceCall", "GetType returned null", EventLogEntryType.Error, strServiceLog)
                Return BuildErrorReport(strParms, cst_FAIL_GETTYPE, cstWRAP1002, _
                cstWRAP1002Detail, CStr(Date.Now), "objvalidateProdReference.GetType", strProcedureName, _
                CStr(settingsReader.GetValue(cstApConfigURL, GetType(System.String))), "None", "None")
            End If

            'get the call by name, limited to the web methods of the service reference.
            objMethod = objType.GetMethod(strProcedureName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            ' GetMethod matches names case-sensitively and, with DeclaredOnly, skips inherited
            ' members. An overloaded name makes it throw AmbiguousMatchException, which ends in
            ' the outer Catch. This check then drops declared methods that are not SOAP
            ' operations, so they are reported as not found.
            If objMethod IsNot Nothing AndAlso Not IsServiceMethod(objMethod) Then
                objMethod = Nothing
            End If

            If objMethod Is Nothing Then
                ' Reached for a name that the proxy does not declare as a public instance method,
                ' or whose method carries no SOAP method attribute.
                LogEvent("PerformServiceCall", "GetMethod(" & strProcedureName & ") returned null", EventLogEntryType.Error, strServiceLog)
                Return BuildErrorReport(strParms, cst_FAIL_GETMETHOD, cstWRAP1003, _
                cstWRAP1003Detail, CStr(Date.Now), "objGenericObject.GetMethod", strProcedureName, _
                CStr(settingsReader.GetValue(cstApConfigURL, GetType(System.String))), "None", "None")
            End If

            Try
                ' Request and response entries use the Information level, so they are written only
                ' when the configured level is Information.
                LogEvent("PerformServiceCall-Request", "calling web service", EventLogEntryType.Information, strServiceLog)
                ' call Service Reference Method.
                objReturn = objMethod.Invoke(objValidateProdReference, objArgument)
                'log response and return
                LogEvent("PerformServiceCall-Response", "strReturnString is " + objReturn, EventLogEntryType.Information, strServiceLog)
                Return CStr(objReturn)

            Catch objInvokeException As System.Exception

                ' MethodInfo.Invoke wraps whatever the web method throws in a
                ' TargetInvocationException, so the network error is found in InnerException
                ' rather than in the caught exception itself.
                If TypeOf objInvokeException.InnerException Is WebException Then
                    Dim objWebException As WebException = CType(objInvokeException.InnerException, WebException)

                    ' Only connection failures get the WRAP-1005 ID. A timeout carries the
                    ' WRAP-1006 texts under the WRAP-1001 ID, and every other status, or any
                    ' non-web exception such as a SOAP fault, uses WRAP-1001 throughout.
                    If objWebException.Status = WebExceptionStatus.ConnectFailure Then
                        strMessage = BuildErrorReport(strParms, cst_FAIL_ACCESS, cstWRAP1005, _
                        cstWRAP1005Detail, CStr(Date.Now), "objmethod.invoke", CStr(objWebException.Status), objWebException.GetType.ToString, _
                        CStr(settingsReader.GetValue(cstApConfigURL, GetType(System.String))), objInvokeException.Message)
                    ElseIf objWebException.Status = WebExceptionStatus.Timeout Then
                        strMessage = BuildErrorReport(strParms, cst_FAIL_INVOKE, cstWRAP1006, _
                        cstWRAP1006Detail, CStr(Date.Now), "objmethod.invoke", objInvokeException.ToString, objInvokeException.GetType.ToString, _
                        CStr(settingsReader.GetValue(cstApConfigURL, GetType(System.String))), objInvokeException.Message)
                    Else
                        strMessage = BuildErrorReport(strParms, cst_FAIL_INVOKE, cstWRAP1001, _
                        cstWRAP1001Detail, CStr(Date.Now), "objmethod.invoke", objInvokeException.ToString, objInvokeException.GetType.ToString, _
                        CStr(settingsReader.GetValue(cstApConfigURL, GetType(System.String))), objInvokeException.Message)

                    End If

                Else

                    strMessage = BuildErrorReport(strParms, cst_FAIL_INVOKE, cstWRAP1001, _
                    cstWRAP1001Detail, CStr(Date.Now), "objmethod.invoke", objInvokeException.ToString, objInvokeException.GetType.ToString, _
                    CStr(settingsReader.GetValue(cstApConfigURL, GetType(System.String))), objInvokeException.Message)


                End If

                LogEvent("PerformServiceCall-Exception", "Error calling Web Service: " & strMessage, EventLogEntryType.Error, strServiceLog)

                ' Assigning to the function name instead of returning lets control leave the Catch
                ' and reach End Function with this value.
                PerformServiceCall = strMessage
            End Try


            '-----------------------------------------------------------------------
            'Error handling - Errors get sent back to processor as XML return code
            '-----------------------------------------------------------------------

        Catch objGeneral As System.Exception
            ' ConfigurationManager.AppSettings yields Nothing for a missing key instead of
            ' throwing, so building this report does not fail again when the URL setting itself is
            ' the missing one.
            strMessage = BuildErrorReport(strParms, cst_FAIL_GENERIC, cstWRAP1004, _
            cstWRAP1004Detail, CStr(Date.Now), "objmethod.invoke", objGeneral.ToString, objGeneral.GetType.ToString, _
            CStr(ConfigurationManager.AppSettings(cstApConfigURL)), objGeneral.Message)

            LogEvent("PerformServiceCall", "objGeneralException is " & strMessage, EventLogEntryType.Error, strServiceLog)

            PerformServiceCall = strMessage
        End Try
    End Function

    ''' <summary>
    ''' Accepts only methods that carry SoapDocumentMethodAttribute or SoapRpcMethodAttribute; the
    ''' False argument ignores attributes declared on overridden base methods.
    ''' </summary>
    Private Function IsServiceMethod(ByVal objMethod As MethodInfo) As Boolean
        Return objMethod.IsDefined(GetType(SoapDocumentMethodAttribute), False) _
            OrElse objMethod.IsDefined(GetType(SoapRpcMethodAttribute), False)
    End Function

    ''' <summary>
    ''' Builds the error document by string concatenation in a fixed order: TALVEVANException holds
    ''' the ID, texts, date, caller label, failed item and parameter list, and SystemException holds
    ''' description, type and message. Only the failed item, the parameters and the SystemException
    ''' fields pass through SecurityElement.Escape. The first five values are inserted as given, so
    ''' they must not contain XML markup characters.
    ''' </summary>
    Private Function BuildErrorReport(ByVal objArguments() As String, ByVal strTALVEVANFunctionErrorID As String, _
        ByVal strTALVEVANFunctionError As String, ByVal strTALVEVANFunctionErrorDetail As String, _
        ByVal strTALVEVANFunctionErrorDateTime As String, ByVal strTALVEVANFunctionErrorCallerID As String, ByVal strTALVEVANFunctionErrored As String, _
        ByVal strSystemExceptionDescription As String, ByVal strSystemExceptionType As String, _
        ByVal strSystemExceptionMessage As String) As String

        Dim strErrorReport As String
        Dim strSystemException As String

        Dim strArguments As String

        strErrorReport = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " ?>"
        strErrorReport = strErrorReport & "<TALVEVANServiceError><TALVEVANException>"

        strErrorReport = strErrorReport & "<TALVEVANFunctionErrorID>" & strTALVEVANFunctionErrorID & "</TALVEVANFunctionErrorID> "
        strErrorReport = strErrorReport & "<TALVEVANFunctionError>" & strTALVEVANFunctionError & "</TALVEVANFunctionError>"

        strErrorReport = strErrorReport & "<TALVEVANFunctionErrorDetail>" & strTALVEVANFunctionErrorDetail & "</TALVEVANFunctionErrorDetail> "
        strErrorReport = strErrorReport & "<TALVEVANFunctionErrorDateTime>" & strTALVEVANFunctionErrorDateTime & "</TALVEVANFunctionErrorDateTime>"
        strErrorReport = strErrorReport & "<TALVEVANFunctionErrorCallerID>" & strTALVEVANFunctionErrorCallerID & "</TALVEVANFunctionErrorCallerID>"
        strErrorReport = strErrorReport & "<TALVEVANFunctionErrored>" & System.Security.SecurityElement.Escape(strTALVEVANFunctionErrored) & "</TALVEVANFunctionErrored>"

        strErrorReport = strErrorReport & "<FunctionParameters>"

        'Handle function call parameters

        If objArguments Is Nothing Then
            ' do nothing
        ElseIf objArguments.Length = 0 Then
            strArguments = "<FunctionParameterCount>0</FunctionParameterCount>"
        Else
            ' Example: {"sku=A1","qty=2"} gives a count of 2 followed by two FunctionParameter
            ' elements, each escaped, so an & in a value becomes &amp;.
            strArguments = "<FunctionParameterCount>" & CStr(objArguments.Length) & "</FunctionParameterCount>"
            ' The loop runs from 1 to Length and reads index intLoop - 1, which covers every
            ' element of the zero-based array.
            For intLoop As Integer = 1 To objArguments.Length
                strArguments = strArguments & "<FunctionParameter>" & System.Security.SecurityElement.Escape(objArguments(intLoop - 1)) & "</FunctionParameter>"
            Next
        End If

        ' When objArguments is Nothing, strArguments is still Nothing here; VB concatenation
        ' treats it as empty, so the element closes with no count inside.
        strArguments = strArguments & "</FunctionParameters>"
        strErrorReport = strErrorReport & strArguments & "</TALVEVANException>"

        'handle System Exceptions

        strSystemException = "<SystemException><SystemExceptionDescription>" & System.Security.SecurityElement.Escape(strSystemExceptionDescription) & "</SystemExceptionDescription>"
        strSystemException = strSystemException & "<SystemExceptionType>" & System.Security.SecurityElement.Escape(strSystemExceptionType) & "</SystemExceptionType>"
        strSystemException = strSystemException & "<SystemExceptionMessage>" & System.Security.SecurityElement.Escape(strSystemExceptionMessage) & "</SystemExceptionMessage>"
        strSystemException = strSystemException & "</SystemException>"

        strErrorReport = strErrorReport & strSystemException & "</TALVEVANServiceError>"

        BuildErrorReport = strErrorReport

    End Function

    'LogEvent logs Event information into a text file path
    'strMethodName defines the name within the wrap solution used to log the trace
    'strMessage defines the long description for the event
    'logLevel defines the message importance - error, information, warning etc. 
    'strLogPath is the folder configured within the application config file. 
    Private Sub LogEvent(ByVal strMethodName As String, ByVal strMessage As String, ByVal logLevel As EventLogEntryType, _
    ByVal strLogPath As String)
        Dim objFileWriter As IO.StreamWriter

        ' EventLogEntryType values are Error 1, Warning 2 and Information 4, so a threshold of 4
        ' writes all three kinds while a threshold of 1 writes only errors.
        If intLogLevel >= logLevel Then
            Try
                Dim strFile As String
                Dim strEntry As String

                'store in event log path

                Try
                    ' Example: "C:\logs" becomes "C:\logs\QUADEVEX.log". A Nothing path throws
                    ' here, and the empty Catch drops the entry.
                    If (strLogPath.Length > 0 AndAlso strLogPath.EndsWith("\") = False) Then strLogPath = strLogPath & "\"
                    strFile = strLogPath & "QUADEVEX.log"

                    ' Produces lines such as "<time>: DHFSCOM::GetProcedureName - procedure name
                    ' is X", with the time in the current culture's default format.
                    strEntry = String.Format("{0}: DHFSCOM::{1} - {2}", DateTime.Now, strMethodName, strMessage)

                    ' New StreamWriter creates the file and AppendText extends an existing one, so
                    ' entries accumulate across calls.
                    If Not (IO.File.Exists(strFile)) Then
                        objFileWriter = New IO.StreamWriter(strFile)
                    Else
                        objFileWriter = IO.File.AppendText(strFile)
                    End If

                    objFileWriter.WriteLine(strEntry)
                    ' Any write error is swallowed by the empty Catch, so logging never changes
                    ' what PerformServiceCall returns.
                    objFileWriter.Close()
                Catch objEx As Exception
                End Try
            Finally
                ' Closes the writer when the write failed after it was opened; on the normal path
                ' it was already closed above, and a second Close has no effect.
                If (objFileWriter IsNot Nothing) Then
                    objFileWriter.Close()
                End If
            End Try
        End If
    End Sub

    'GetLogLevel accepts the string from the Application config file, determines which enumeration is required
    'and returns it
    Private Function GetLogLevel(ByVal strLevel As String) As Integer

        ' String.Equals is case-sensitive, so values such as "information" or "Error " fall
        ' through to the Error default.
        If strLevel.Equals(cstInformation) Then
            Return CInt(EventLogEntryType.Information)
        ElseIf strLevel.Equals(cstWarning) Then
            Return CInt(EventLogEntryType.Warning)
        ElseIf strLevel.Equals(cstError) Then
            Return CInt(EventLogEntryType.Error)
        Else
            Return CInt(EventLogEntryType.Error)
        End If
    End Function

    'GetProcedureName reads the procedure name from the XML string
    Private Function GetProcedureName(ByVal strXML As String, ByVal strConfigLogPath As String) As String
        Dim objXMLDoc As New XmlDocument
        Dim objXMLNode As XmlNode
        Dim strProcedureName As String

        'load problem XML So that we can read procedure name
        objXMLDoc.XmlResolver = Nothing
        ' A malformed request makes LoadXml throw XmlException. Because the name is read before
        ' the parameters, PerformServiceCall then returns the WRAP-1004 report with no parameter
        ' list.
        objXMLDoc.LoadXml(strXML)

        'Select Node by Name cstXMLProcedureName
        objXMLNode = objXMLDoc.SelectSingleNode("//" & cstXMLProcedureName)
        ' XPath names are case-sensitive, so the element must be exactly TALVEVAN_ProcedureName.
        ' If it is absent, the node is Nothing, this line throws, and the caller returns a general
        ' error report.
        strProcedureName = objXMLNode.InnerText

        LogEvent("GetProcedureName", "procedure name is " & strProcedureName, EventLogEntryType.Information, strConfigLogPath)
        Return strProcedureName
    End Function

    ''' <summary>
    ''' Turns each child of the first TALVEVAN_ProcedureParameters element into "name=value", taking
    ''' the name from the child's first attribute and the value from its ParameterValue child
    ''' element. Example: &lt;Parameter
    ''' id="sku"&gt;&lt;ParameterValue&gt;A1&lt;/ParameterValue&gt;&lt;/Parameter&gt; yields
    ''' "sku=A1".
    ''' </summary>
    Private Function GetXMLParameters(ByVal strXML As String, ByVal strConfigLogPath As String) As String()
        Dim objXMLDoc As New XmlDocument
        Dim objParameters As XmlNode
        Dim intIndex As Integer
        Dim strValue As String
        Dim strAttributeName As String
        Dim objXmlNode As XmlNode

        ' The whole request XML goes into the log whenever the level is Information.
        LogEvent("GetXMLParameters", "load xml from  " & strXML, EventLogEntryType.Information, strConfigLogPath)
        ' Clearing XmlResolver stops the parser from resolving external DTDs or entities
        ' referenced by the request.
        objXMLDoc.XmlResolver = Nothing
        objXMLDoc.LoadXml(strXML)

        objParameters = objXMLDoc.SelectSingleNode("//" & cstXMLParmsNodeName)

        ' A missing parameters element yields a one-element array holding Nothing, which
        ' BuildErrorReport shows as a count of 1 with one empty FunctionParameter.
        If objParameters Is Nothing Then
            LogEvent("GetXMLParameters", "no XML parameters found.", EventLogEntryType.Information, strConfigLogPath)
            Dim tempList(0) As String
            Return tempList
        End If

        If (objParameters.ChildNodes.Count > 0) Then

            ' The array is sized from ChildNodes.Count, so every child node, comments included,
            ' must have an attribute and a ParameterValue child. Otherwise a Nothing reference
            ' throws below and the outer handler returns WRAP-1004.
            Dim intHighBound As Integer = objParameters.ChildNodes.Count - 1
            Dim tempList(intHighBound) As String
            intIndex = 0

            For Each objItem As XmlNode In objParameters.ChildNodes
                strAttributeName = objItem.Attributes(0).Value
                objXmlNode = objItem.SelectSingleNode(cstXMLParmSearchName)
                strValue = objXmlNode.InnerText

                tempList(intIndex) = strAttributeName + "=" + strValue
                LogEvent("GetXMLParameters", "parameters: " & tempList(intIndex), EventLogEntryType.Information, strConfigLogPath)
                intIndex = intIndex + 1
            Next

            Return tempList
        End If

        ' Reached only when the element exists but has no children. The returned array is Nothing
        ' rather than zero-length, so error reports for such requests omit the parameter count.
        LogEvent("GetXMLParameters", "Returning empty list of parameters", EventLogEntryType.Information, strConfigLogPath)
        Dim emptyList() As String
        Return emptyList


    End Function

End Class
