Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The stand-in lookup service on a free loopback port, for one test class, and the request that
''' the tests send it.
''' </summary>
Public Class StubFixture
    Implements IDisposable

    Public Const User As String = "scott"
    Public Const Password As String = "tiger"
    Public ReadOnly Url As String
    Private ReadOnly objListener As HttpListener

    Public Sub New()
        Dim intPort As Integer = FreePort()
        objListener = TALVEVANLookupStub.StubService.Start("http://127.0.0.1:" & intPort & "/TALVEVANValidate/", User, Password)
        Url = "http://127.0.0.1:" & intPort & "/TALVEVANValidate/TALVEVANLookup.asmx"
    End Sub

    Public Shared Function FreePort() As Integer
        Dim objSocket As New TcpListener(IPAddress.Loopback, 0)
        objSocket.Start()
        FreePort = CType(objSocket.LocalEndpoint, IPEndPoint).Port
        objSocket.Stop()
    End Function

    ''' <summary>
    ''' A request naming strProcedureName, or none when it is Nothing, with the parameters CaseID 42
    ''' and Year 2026.
    ''' </summary>
    Public Shared Function Request(ByVal strProcedureName As String) As String
        Dim objRequest As XElement =
            <TALVEVAN_Request>
                <TALVEVAN_ProcedureParameters>
                    <Parameter name="CaseID"><ParameterValue>42</ParameterValue></Parameter>
                    <Parameter name="Year"><ParameterValue>2026</ParameterValue></Parameter>
                </TALVEVAN_ProcedureParameters>
            </TALVEVAN_Request>
        If strProcedureName IsNot Nothing Then objRequest.AddFirst(<TALVEVAN_ProcedureName><%= strProcedureName %></TALVEVAN_ProcedureName>)
        Return objRequest.ToString()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        objListener.Stop()
    End Sub
End Class
