''' <summary>
''' Holds the string constants that DHFSCOM depends on: the WRAP error IDs with their short and
''' detail texts for error reports, the XML element names it reads from requests, the app-settings
''' keys it reads, the passphrase and IV used to decrypt the stored credentials, and the three
''' accepted log-level names. Changing an XML name or settings key changes what requests and config
''' files must contain, and the level names are compared case-sensitively.
''' </summary>
Module QuadeVex_AppConstants

    ''QUADEVEX ERRORS
    Public Const cst_FAIL_INVOKE As String = "WRAP-1001"
    ''' <summary>
    ''' These IDs go into the TALVEVANFunctionErrorID element of the error report.
    ''' </summary>
    Public Const cst_FAIL_GETTYPE As String = "WRAP-1002"
    Public Const cst_FAIL_GETMETHOD As String = "WRAP-1003"
    Public Const cst_FAIL_GENERIC As String = "WRAP-1004"
    ''' <summary>
    ''' Used only when the web call fails with a connection failure; timeouts are reported under
    ''' cst_FAIL_INVOKE.
    ''' </summary>
    Public Const cst_FAIL_ACCESS As String = "WRAP-1005"

    ''' <summary>
    ''' Also used for failed invokes that are not web errors, including signature mismatches and
    ''' SOAP faults.
    ''' </summary>
    Public Const cstWRAP1001 As String = "Error calling web service within invoke code"
    Public Const cstWRAP1001Detail As String = "There was a general error invoking the web service within the  PerformServiceCallMethod. Review web service logs and configuration."

    'Calls to Web Service Now dynamic, and log file errors are in XML structure as well.
    Public Const cstQUADEVEX_NAME As String = "QUADEVEX.dll"

    ' WARNING, ERROR AND INFO STATEMENTS

    Public Const cstWRAP1002 As String = "Error getting generic type from service for  dynamic procedure call."
    Public Const cstWRAP1002Detail As String = "There was an error getting the generic object type using the GetType method of the service reference."

    Public Const cstWRAP1003 As String = "Error getting method definition for dynamic procedure call."
    Public Const cstWRAP1003Detail As String = "There was an error getting the generic method type using reflection when determining which method to call by name."

    Public Const cstWRAP1004 As String = "A General error occurred when running the dynamic procedure call. Please check the associated System Exception for related information."
    Public Const cstWRAP1004Detail As String = "A General error in the PerformServiceCall method has occurred resulting in a general system exception. Please review the system exception for details."

    Public Const cstWRAP1005 As String = "The application was not able to connect to the validation service"
    Public Const cstWRAP1005Detail As String = "An connection failure occured when attempting to invoke the method specified within the the XML request document. Check to see that the server is up and the connectivity to the server can be verified fom the client."

    Public Const cstWRAP1006 As String = "A timeout occurred when performing the call to the service"
    Public Const cstWRAP1006Detail As String = "A timeout occurred when performing the call to the web service. There may bea problem with the service."

    ' XML Literals
    Public Const cstXMLProcedureName As String = "TALVEVAN_ProcedureName"
    ''' <summary>
    ''' Found anywhere in the request through a "//" XPath; each child element needs an attribute
    ''' that supplies the parameter name.
    ''' </summary>
    Public Const cstXMLParmsNodeName As String = "TALVEVAN_ProcedureParameters"
    ''' <summary>
    ''' Searched only as a direct child of each parameter element, not at any depth.
    ''' </summary>
    Public Const cstXMLParmSearchName As String = "ParameterValue"

    'CONFIG FILE ENTRIES
    Public Const cstApConfigURL As String = "QUADEVEX.SERVICE.URL"
    ''' <summary>
    ''' Both credential settings hold encrypted text that SecureLogin decrypts with the passphrase
    ''' and IV below; a missing key aborts the call with WRAP-1004.
    ''' </summary>
    Public Const cstApConfigUID As String = "QUADEVEX.SERVICE.UID"
    Public Const cstApConfigPWD As String = "QUADEVEX.SERVICE.PWD"
    ''' <summary>
    ''' Must equal one of the level names at the end of this module exactly; any other value, or a
    ''' missing key, means Error.
    ''' </summary>
    Public Const cstApConfigLogLevel As String = "QUADEVEX.SERVICE.EVENT.VIEWER.LOG.LEVEL"
    ''' <summary>
    ''' Folder for QUADEVEX.log; a trailing backslash is added when absent.
    ''' </summary>
    Public Const cstApConfigLogPath As String = "QUADEVEX.SERVICE.EVENT.VIEWER.LOG.PATH"

    Public Const cstPassPhrase As String = "PASSPHRASE_PLACEHOLDER"      ' can be any string
    Public Const cstInitVector As String = "IV_PLACEHOLDER16" ' must be 16 bytes

    'EVENTLOG LEVELS FOR THE QUADEVEX

    Public Const cstInformation As String = "Information"
    Public Const cstWarning As String = "Warning"
    ''' <summary>
    ''' Also the fallback level, under which only Error entries are written.
    ''' </summary>
    Public Const cstError As String = "Error"

End Module
