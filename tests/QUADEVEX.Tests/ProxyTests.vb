Imports System.Net
Imports QUADEVEX.com.calvidor.hal1
Imports Xunit

''' <summary>
''' Calls the generated proxy directly against the stub in three ways: blocking, Begin/End and
''' event-based async. It also checks that wrong credentials fail with a 401.
''' </summary>
Public Class ProxyTests
    Implements IClassFixture(Of StubFixture)

    ''' <summary>
    ''' A new proxy is made for each test instance, so the wrong password set in
    ''' WrongCredentialsFailWith401 does not reach the other tests.
    ''' </summary>
    Private ReadOnly objProxy As New TALVEVANLookup
    Private ReadOnly strRequest As String = StubFixture.Request("TALVEVAN_GetCaseData")

    Public Sub New(ByVal objStub As StubFixture)
        objProxy.Url = objStub.Url
        objProxy.Credentials = New NetworkCredential(StubFixture.User, StubFixture.Password)
    End Sub

    <Fact>
    Public Sub BlockingCallReturnsBothParameterValues()
        Assert.Equal("<TALVEVAN_GetCaseData><Parameter name=""CaseID"">42</Parameter><Parameter name=""Year"">2026</Parameter></TALVEVAN_GetCaseData>",
                     objProxy.TALVEVAN_GetCaseData(strRequest))
    End Sub

    <Fact>
    Public Sub BeginEndCallReturnsTheReply()
        Dim objCall As IAsyncResult = objProxy.BeginTALVEVAN_GetWorkerInfo(Nothing, Nothing)
        ' An empty element is what the stub's Answer builds when it finds no parameters to echo.
        Assert.Equal("<TALVEVAN_GetWorkerInfo />", objProxy.EndTALVEVAN_GetWorkerInfo(objCall))
    End Sub

    <Fact>
    Public Async Function AsyncCallRaisesCompletedWithTheResult() As Task
        Dim objResult As New TaskCompletionSource(Of String)
        AddHandler objProxy.TALVEVAN_GetWorkerInformationCompleted,
            Sub(sender, e) objResult.SetResult(If(e.Error Is Nothing, e.Result, e.Error.ToString()))
        objProxy.TALVEVAN_GetWorkerInformationAsync(strRequest)

        ' If the ten-second delay finishes first, WhenAny returns that task and Assert.Same fails.
        Assert.Same(objResult.Task, Await Task.WhenAny(objResult.Task, Task.Delay(10000)))
        Assert.StartsWith("<TALVEVAN_GetWorkerInformation><Parameter name=""CaseID"">42</Parameter>", objResult.Task.Result)
    End Function

    <Fact>
    Public Sub WrongCredentialsFailWith401()
        ' The stub checks the Basic password and answers 401, which the proxy raises as a
        ' WebException carrying the response.
        objProxy.Credentials = New NetworkCredential(StubFixture.User, "wrong")
        Dim objError As WebException = Assert.Throws(Of WebException)(Function() objProxy.TALVEVAN_GetCaseData(strRequest))
        Assert.Equal(HttpStatusCode.Unauthorized, CType(objError.Response, HttpWebResponse).StatusCode)
    End Sub
End Class
