<Assembly: AssemblyFixture(GetType(Tests.StandIn))>
<Assembly: Xunit.v3.Parallelization(Mode:=Xunit.Sdk.ParallelMode.None)>

''' <summary>
''' Starts the stand-ins in this process, once for all tests, on the ports that App.config names:
''' 18080 for the SOAP service and recpCloud's test host, 18081 for recpCloud's production host.
''' </summary>
Public Class StandIn
    Public Const ApiKey As String = "key-1"
    Public Const Secret As String = "secret-1"
    Public ReadOnly Test As New StubServer(18080, ApiKey, Secret)
    Public ReadOnly Production As New StubServer(18081, ApiKey, Secret)

    Public Sub New()
        Test.Start()
        Production.Start()
    End Sub
End Class
