Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' TCP client for an IPv4 server. DataReceived is raised on a socket callback thread, so UI
''' handlers must marshal to the UI thread.
''' </summary>
Friend Class SocketClient
    Public Class StateObject 'Used as a way to pass data into our callback function
        Public WorkSocket As Socket
        Public DataBuffer() As Byte = New [Byte](1023) {}
    End Class

    Public ServerAddress As String
    Private serverPort As Integer
    'Result of the pending asynchronous receive operation.
    Private receiveResult As IAsyncResult
    Public ReceiveCallback As AsyncCallback

    'The Socket is our sockets interface to the world, it is our end of the communication line.
    'The socket is what actually communicates with the other socket (on the server).
    Public ClientSocket As Socket
    Private spareBuffer() As Byte = New Byte(9) {}

    Public Sub New(ByVal address As String, Optional ByVal port As Integer = 8000)
        ServerAddress = address
        serverPort = port
    End Sub

    Public Sub Connect() 'Connect to the Server
        Try
            ClientSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ' ServerAddress must be a literal IPv4 address. Parse throws FormatException, which
            ' the SocketException handler below does not catch.
            Dim serverIp As IPAddress = IPAddress.Parse(ServerAddress)
            Dim endPoint As New IPEndPoint(serverIp, serverPort)
            ClientSocket.Connect(endPoint)
            If ClientSocket.Connected Then
                WaitForData()
            End If
        Catch connectEx As SocketException
            Dim errorMessage As String
            errorMessage = (ControlChars.Lf & "Connection failed, is the server running?" & ControlChars.Lf & connectEx.Message)
            MessageBox.Show(errorMessage)
        End Try
    End Sub

    Public Sub Disconnect() 'Close the socket connection
        If (ClientSocket IsNot Nothing) Then
            ClientSocket.Close()
            ClientSocket = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Needs a connected ClientSocket. After Disconnect, the NetworkStream constructor throws
    ''' outside this handler.
    ''' </summary>
    Public Sub SendLine(ByVal line As String) 'Send a string to the connected socket(server)
        Try
            Dim netStream As New NetworkStream(ClientSocket)
            Dim writer As New System.IO.StreamWriter(netStream)
            writer.WriteLine(line)
            writer.Flush()
        Catch sendEx As SocketException
            MessageBox.Show(sendEx.Message)
        End Try
    End Sub

    Public Sub SendText(ByVal data As Object)
        Try
            ' ASCII turns non-ASCII characters into '?', and no terminator is added. Does nothing
            ' once disconnected.
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(data.ToString())
            If (ClientSocket IsNot Nothing) Then
                ClientSocket.Send(bytes)
            End If
        Catch sendEx As SocketException
            MessageBox.Show(sendEx.Message)
        End Try
    End Sub

    Public Sub WaitForData() 'Starts the Asynchronous socket reader, Callback is used because this function will return immediatly and will not wait for data. On Data Received will get called when data is received.
        Try
            If ReceiveCallback Is Nothing Then
                ReceiveCallback = AddressOf OnDataReceived
            End If
            Dim state As New StateObject()
            state.WorkSocket = ClientSocket
            ' Each receive takes at most 1024 bytes, so one server message can arrive split across
            ' several events.
            receiveResult = ClientSocket.BeginReceive(state.DataBuffer, 0, state.DataBuffer.Length, SocketFlags.None, ReceiveCallback, state)
        Catch receiveEx As SocketException
            MessageBox.Show(receiveEx.Message)
        End Try
    End Sub

    Public Delegate Sub DataReceivedHandler(ByVal data As String) 'Declare the delegate type

    'Declare an event that uses the delegate type. Events can use the delegate type.
    Public Event DataReceived As DataReceivedHandler

    Public Sub OnDataReceived(ByVal ar As IAsyncResult) 'Async callback function. The Asynchronous socket reader will call this function when it receives data.
        Try
            Dim state As StateObject = CType(ar.AsyncState, StateObject)
            Dim bytesRead As Integer = state.WorkSocket.EndReceive(ar)
            If bytesRead = 0 Then Return 'The server closed the connection.
            Dim chars(bytesRead - 1) As [Char]
            ' A new decoder per chunk means a UTF-8 character split between two reads is not
            ' rejoined.
            Dim utf8Decoder As Decoder = System.Text.Encoding.UTF8.GetDecoder()
            Dim charCount As Integer = utf8Decoder.GetChars(state.DataBuffer, 0, bytesRead, chars, 0)
            Dim received As New [String](chars, 0, charCount)
            ' Throws NullReferenceException when no handler is attached, and that exception is not
            ' caught here.
            DataReceivedEvent.Invoke(received) 'Pass the received data to the subscribers
            received = ""
            WaitForData() 'Start listening for more data from the server again.
        Catch disposedEx As ObjectDisposedException
            Debugger.Log(0, "1", (ControlChars.Lf & "OnDataReceived: Socket has been closed" & ControlChars.Lf))
        Catch socketEx As SocketException
            MessageBox.Show(socketEx.Message)
        End Try
    End Sub

End Class
