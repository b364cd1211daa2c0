Imports System.Collections.Concurrent
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The list sorter and the TCP client, which no screen uses yet.
''' </summary>
Public Class ListSorterAndSocketTests

    <Fact>
    Public Sub ColumnSorterFollowsTheListsSortingDirection()
        ' The sorter is given no order; Compare follows the Sorting of the list its items belong
        ' to.
        Dim list As New ListView With {.Sorting = SortOrder.Ascending}
        Dim b As ListViewItem = list.Items.Add("b")
        Dim a As ListViewItem = list.Items.Add("a")
        Dim sorter As New ListViewColumnSorter()

        Assert.True(sorter.Compare(a, b) < 0)
        list.Sorting = SortOrder.Descending
        Assert.True(sorter.Compare(a, b) > 0)
    End Sub

    <Fact>
    Public Sub SocketClientPassesTheServersTextOnAndStopsWhenItCloses()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Port 0 lets the system choose a free port, which is read back from the listener's
        ' endpoint.
        Dim client As New SocketClient(IPAddress.Loopback.ToString(), CType(listener.LocalEndpoint, IPEndPoint).Port)
        Dim received As New BlockingCollection(Of String)
        ' A BlockingCollection lets the test wait, with a timeout, for text raised by the client.
        AddHandler client.DataReceived, Sub(data) received.Add(data)
        client.Connect()
        Dim chunk As String = Nothing
        Using server As TcpClient = listener.AcceptTcpClient()
            server.GetStream().Write(System.Text.Encoding.UTF8.GetBytes("abc"), 0, 3)
            Assert.True(received.TryTake(chunk, 5000))
        End Using
        Assert.Equal("abc", chunk)

        ' Once the server side is closed, no further event, not even an empty one, arrives within
        ' half a second.
        Assert.False(received.TryTake(chunk, 500))
        client.Disconnect()
        listener.Stop()
    End Sub

End Class
