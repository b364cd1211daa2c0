' Plain stand-in for Microsoft.FlightSimulator.SimConnect (the simulator's client library): the simulator is not here, so no connection is ever made and nothing is sent.
Namespace Microsoft.FlightSimulator.SimConnect

    Public Enum SIMCONNECT_DATA_SET_FLAG
        [DEFAULT] = 0
    End Enum

    Public Structure SIMCONNECT_DATA_INITPOSITION
        Public Bank As Double
    End Structure

    Public Class SimConnect
        Implements IDisposable

        ' No simulator runs here, so nothing can open a connection.
        Private Sub New()
        End Sub

        Public Sub ReceiveMessage()
        End Sub

        Public Sub SetDataOnSimObject(ByVal defineID As [Enum], ByVal objectID As UInteger, ByVal flags As SIMCONNECT_DATA_SET_FLAG, ByVal data As Object)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
