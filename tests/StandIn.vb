Imports System.Net
Imports System.Net.Sockets
Imports AppFxServer
Imports Blackbaud.AppFx.WebAPI

''' <summary>
''' Starts the stand-in service in-process on a free loopback port with the shipped seed, and
''' connects RPIClass and a provider to it the way the program does.
''' </summary>
Public NotInheritable Class StandIn
    Implements IDisposable

    Public Const User As String = "tester"
    Public Const Password As String = "secret"
    Public Const Database As String = "CRM Production"

    Public ReadOnly Service As StandInService
    Public ReadOnly Url As String

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Service = New StandInService(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"), User, Password)
        Service.Start(port)
        Url = String.Format("http://127.0.0.1:{0}/AppFxWebService.asmx", port)
    End Sub

    ''' <summary>
    ''' RPIClass after Init and InitSVC, as the COM client leaves it.
    ''' </summary>
    Public Function Connect() As RPIClass
        Dim rpi As New RPIClass
        Dim err As String = Nothing
        Assert.True(rpi.Init(Url, Database, "Tests", User, Password, "", err), err)
        Assert.True(rpi.InitSVC(Url, User, Password, "", err), err)
        Return rpi
    End Function

    Public Function Provider(Optional ByVal pass As String = Password) As AppFxWebServiceProvider
        Return New AppFxWebServiceProvider(Url, Database, "Tests") With {.Credentials = New NetworkCredential(User, pass)}
    End Function

    ''' <summary>
    ''' The lines the service logged that contain the text.
    ''' </summary>
    Public Function Logged(ByVal text As String) As String()
        SyncLock Service.Log
            Return Service.Log.Where(Function(l) l.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0).ToArray()
        End SyncLock
    End Function

    ''' <summary>
    ''' Waits for the stand-in to record a launch for the parameter set.
    ''' </summary>
    Public Sub WaitForLaunch(ByVal parameterSetId As String)
        For attempt = 1 To 100
            If Logged("parameter set " & parameterSetId).Any() Then Return
            Threading.Thread.Sleep(50)
        Next
        Throw New TimeoutException("No launch for " & parameterSetId)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Service.Stop()
    End Sub
End Class
