Imports System.IO
Imports Xunit

''' <summary>
''' PerformServiceCall as a caller program uses it. Under Mono the test runner's AppDomain does not
''' resolve appSettings once a proxy exists, so each test runs the example program in a folder of
''' its own, with a config written for that test.
''' </summary>
Public Class PerformServiceCallTests
    Implements IClassFixture(Of StubFixture), IDisposable

    ' scott and tiger, encrypted as in example/App.config
    Private Const cstUID As String = "JmUcbQer84tey1MlPjR3rw=="
    Private Const cstPWD As String = "RP9k1+muS/tsf2VDsAz1Tg=="
    Private Const cstTwoParameters As String = "<FunctionParameters><FunctionParameterCount>2</FunctionParameterCount>" &
        "<FunctionParameter>CaseID=42</FunctionParameter><FunctionParameter>Year=2026</FunctionParameter></FunctionParameters>"

    Private ReadOnly strStubUrl As String
    ''' <summary>
    ''' Each test gets a fresh class instance under xunit, so each test gets its own random
    ''' temporary folder and RunExample writes its files into an empty place.
    ''' </summary>
    Private ReadOnly strFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' This folder is given to the program as its log path, so
    ''' LogLevelDecidesWhetherAGoodCallIsLogged can judge logging by whether QUADEVEX.log appears in
    ''' it.
    ''' </summary>
    Private ReadOnly strLogFolder As String = Path.Combine(strFolder, "log")

    Public Sub New(ByVal objStub As StubFixture)
        strStubUrl = objStub.Url
        ' CreateDirectory also creates the missing parent folder, so this one call makes both
        ' strFolder and its log folder.
        Directory.CreateDirectory(strLogFolder)
    End Sub

    ''' <summary>
    ''' Runs the example program with mono in the test's folder and returns what it printed. By
    ''' default it points at the stub, logs at Error level and sends the valid credentials; each
    ''' argument replaces one setting.
    ''' </summary>
    Private Function RunExample(ByVal strRequest As String, Optional ByVal strUrl As String = Nothing,
                                Optional ByVal strLogLevel As String = "Error",
                                Optional ByVal strUID As String = cstUID, Optional ByVal strPWD As String = cstPWD,
                                Optional ByVal blnWithUrl As Boolean = True) As String
        Dim strBuilt As String = AppDomain.CurrentDomain.BaseDirectory
        ' File.Copy without overwrite throws if the file already exists, so RunExample can run
        ' only once per test instance.
        For Each strFile As String In {"Example.exe", "QUADEVEX.dll"}
            File.Copy(Path.Combine(strBuilt, strFile), Path.Combine(strFolder, strFile))
        Next
        Dim objConfig As XElement =
            <configuration>
                <appSettings>
                    <add key="QUADEVEX.SERVICE.URL" value=<%= If(strUrl, strStubUrl) %>/>
                    <add key="QUADEVEX.SERVICE.UID" value=<%= strUID %>/>
                    <add key="QUADEVEX.SERVICE.PWD" value=<%= strPWD %>/>
                    <add key="QUADEVEX.SERVICE.EVENT.VIEWER.LOG.LEVEL" value=<%= strLogLevel %>/>
                    <add key="QUADEVEX.SERVICE.EVENT.VIEWER.LOG.PATH" value=<%= strLogFolder %>/>
                </appSettings>
            </configuration>
        ' The URL entry is the first add in the literal above, so removing First() drops only the
        ' service URL setting. Reordering the keys would remove a different setting.
        If Not blnWithUrl Then objConfig.<appSettings>.<add>.First().Remove()
        ' The file is named Example.exe.config so that it sits beside Example.exe as that
        ' program's application config.
        objConfig.Save(Path.Combine(strFolder, "Example.exe.config"))
        File.WriteAllText(Path.Combine(strFolder, "request.xml"), strRequest)

        Dim objStart As New ProcessStartInfo("mono", "Example.exe request.xml") With {
            .WorkingDirectory = strFolder, .UseShellExecute = False, .RedirectStandardOutput = True}
        objStart.EnvironmentVariables("MONO_IOMAP") = "all"
        Using objProcess As Process = Process.Start(objStart)
            ' All of stdout is read before WaitForExit so a full pipe cannot block the child.
            ' TrimEnd drops the newline that Console.WriteLine adds.
            RunExample = objProcess.StandardOutput.ReadToEnd().TrimEnd()
            objProcess.WaitForExit()
        End Using
    End Function

    Private Shared Sub AssertErrorReport(ByVal strReport As String, ByVal strErrorID As String, ByVal strParameters As String)
        ' The trailing '<' after the ID stops a longer error ID that begins with the same text
        ' from passing.
        Assert.StartsWith("<?xml version=""1.0"" ?><TALVEVANServiceError><TALVEVANException><TALVEVANFunctionErrorID>" & strErrorID & "<", strReport)
        Assert.Contains(strParameters, strReport)
        ' Parse throws on a malformed report, which fails the test.
        XDocument.Parse(strReport) ' exception texts under Mono hold '<'
    End Sub

    <Fact>
    Public Sub ReturnsTheServiceReply()
        ' The expected text is what the stub's Answer builds from the CaseID 42 / Year 2026
        ' request. It has no wrapper of its own, so the service result comes back as the program's
        ' whole output.
        Assert.Equal("<TALVEVAN_GetCaseData><Parameter name=""CaseID"">42</Parameter><Parameter name=""Year"">2026</Parameter></TALVEVAN_GetCaseData>",
                     RunExample(StubFixture.Request("TALVEVAN_GetCaseData")))
    End Sub

    <Fact>
    Public Sub UnknownProcedureNameGivesWRAP1003()
        AssertErrorReport(RunExample(StubFixture.Request("TALVEVAN_GetNothing")), "WRAP-1003", cstTwoParameters)
    End Sub

    ''' <summary>
    ''' There are two routes to WRAP-1004. One is a request with no TALVEVAN_ProcedureName element
    ''' and the URL set; the other is a named request with the URL key removed. In both cases the
    ''' report carries an empty parameter list.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, True)>
    <InlineData("TALVEVAN_GetCaseData", False)>
    Public Sub MissingProcedureNameOrServiceUrlGivesWRAP1004WithNoParameters(ByVal strProcedureName As String, ByVal blnWithUrl As Boolean)
        AssertErrorReport(RunExample(StubFixture.Request(strProcedureName), blnWithUrl:=blnWithUrl), "WRAP-1004", "<FunctionParameters></FunctionParameters>")
    End Sub

    <Fact>
    Public Sub ServiceNotListeningGivesWRAP1005()
        ' FreePort releases the port it found, so nothing is listening at this URL when the
        ' program calls it.
        AssertErrorReport(RunExample(StubFixture.Request("TALVEVAN_GetCaseData"),
            strUrl:="http://127.0.0.1:" & StubFixture.FreePort() & "/TALVEVANValidate/TALVEVANLookup.asmx"), "WRAP-1005", cstTwoParameters)
    End Sub

    <Fact>
    Public Sub RefusedCredentialsGiveWRAP1001()
        ' UID and PWD swapped: the service refuses tiger with the password scott.
        AssertErrorReport(RunExample(StubFixture.Request("TALVEVAN_GetCaseData"), strUID:=cstPWD, strPWD:=cstUID), "WRAP-1001", cstTwoParameters)
    End Sub

    <Theory>
    <InlineData("Information", True)>
    <InlineData("Error", False)>
    Public Sub LogLevelDecidesWhetherAGoodCallIsLogged(ByVal strLogLevel As String, ByVal blnLogged As Boolean)
        ' Only an Information level leaves a log file after a successful call. This works only
        ' because the log folder starts empty for each test.
        RunExample(StubFixture.Request("TALVEVAN_GetCaseData"), strLogLevel:=strLogLevel)
        Assert.Equal(blnLogged, File.Exists(Path.Combine(strLogFolder, "QUADEVEX.log")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes the copied binaries, the config, the request and any log, recursively.
        Directory.Delete(strFolder, True)
    End Sub
End Class
