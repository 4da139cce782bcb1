Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The GPRS server that stations report to. It listens on every address, serves at most MaxClient
''' clients at once, closes a client that sends nothing for TimeOut seconds and raises its events
''' on its own threads: DataArrived once per receive, ClientClose when a client goes, Exception for
''' errors.
''' </summary>
Public Class TCPServer
    ''' <summary>
    ''' value holds exactly the bytes received, so Len always equals value.Length. Port is the
    ''' client's remote port as text.
    ''' </summary>
    Public Event DataArrived(ByVal value() As Byte, ByVal Len As Integer, ByVal IPAddress As String, ByVal Port As String)
    Public Event ClientClose(ByVal IP As String, ByVal Port As String)
    Public Event Exception(ByVal ex As Exception)

    Private ReadOnly myPort As Integer
    Private ReadOnly myMaxClient As Integer
    Private ReadOnly myBufferSize As Integer
    Private ReadOnly myTimeOut As Integer
    Private myListener As TcpListener
    ''' <summary>
    ''' The accept, receive, send and close-all code share this list, and each of them locks it
    ''' before use.
    ''' </summary>
    Private ReadOnly myClients As New List(Of TcpClient)

    Public Sub New(ByVal Port As Integer, ByVal MaxClient As Integer, ByVal BufferSize As Integer, ByVal TimeOut As Integer)
        myPort = Port
        myMaxClient = MaxClient
        myBufferSize = BufferSize
        myTimeOut = TimeOut
    End Sub

    Public Sub StartServer()
        myListener = New TcpListener(IPAddress.Any, myPort)
        ' ReuseAddress lets the port be bound again while an earlier socket on it is still
        ' lingering.
        myListener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        myListener.Start()
        ' Background threads do not keep the process alive after the form closes.
        Dim T As New Thread(AddressOf AcceptClients) With {.IsBackground = True}
        T.Start()
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                Dim client As TcpClient = myListener.AcceptTcpClient()
                SyncLock myClients
                    ' At the limit, the new connection is closed at once and no event is raised.
                    ' With MaxClient 10, an eleventh concurrent client is dropped.
                    If myClients.Count >= myMaxClient Then
                        client.Close()
                        Continue Do
                    End If
                    myClients.Add(client)
                End SyncLock
                ' One thread per client blocks on that client's reads.
                Dim T As New Thread(AddressOf ReceiveClient) With {.IsBackground = True}
                T.Start(client)
            Loop
        Catch ex As SocketException
            ' The listener was stopped by Close.
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub ReceiveClient(ByVal state As Object)
        Dim client As TcpClient = state
        ' The endpoint is read once, up front, because the Finally block still reports it after
        ' the socket is closed.
        Dim remote As IPEndPoint = client.Client.RemoteEndPoint
        Dim IP As String = remote.Address.ToString
        Dim Port As String = remote.Port.ToString
        Dim buffer(myBufferSize - 1) As Byte
        Try
            ' With TimeOut 60, a Read that waits 60000 ms throws IOException and ends the client.
            ' A TimeOut of 0 gives 0 ms, which .NET treats as no timeout.
            client.ReceiveTimeout = myTimeOut * 1000
            Dim stream As NetworkStream = client.GetStream()
            Do
                Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                ' Read returns 0 when the client has closed its side.
                If count = 0 Then Exit Do
                ' The bytes are copied because buffer is reused by the next Read while handlers
                ' may still hold value.
                Dim value(count - 1) As Byte
                Array.Copy(buffer, value, count)
                ' This event is raised on the client's own thread, so handlers that touch controls
                ' must marshal to the UI thread.
                RaiseEvent DataArrived(value, count, IP, Port)
            Loop
        Catch ex As IO.IOException
            ' The client timed out or its connection was closed.
        Catch ex As ObjectDisposedException
        Catch ex As System.Exception
            RaiseEvent Exception(ex)
        Finally
            ' Finally runs on every exit, so the slot is freed for a new connection whatever ended
            ' the loop.
            SyncLock myClients
                myClients.Remove(client)
            End SyncLock
            client.Close()
            RaiseEvent ClientClose(IP, Port)
        End Try
    End Sub

    Public Sub SendData(ByVal data() As Byte, ByVal IP As String, ByVal Port As String)
        Try
            SyncLock myClients
                For Each client As TcpClient In myClients
                    Dim remote As IPEndPoint = client.Client.RemoteEndPoint
                    ' A client is matched by the text of its remote address and port. Only the
                    ' first match is written to, and an unknown pair sends nothing and raises
                    ' nothing.
                    If remote.Address.ToString = IP And remote.Port.ToString = Port Then
                        ' The write happens inside the lock, so a slow client delays new accepts,
                        ' other sends and removals.
                        client.GetStream().Write(data, 0, data.Length)
                        Exit For
                    End If
                Next
            End SyncLock
        Catch ex As System.Exception
            RaiseEvent Exception(ex)
        End Try
    End Sub

    Public Sub CloseAllClient()
        SyncLock myClients
            ' Closing a socket makes its receive thread's Read throw. That thread's Finally then
            ' waits for this lock, so clients are removed only after this loop ends.
            For Each client As TcpClient In myClients
                Try
                    client.Client.Shutdown(SocketShutdown.Both)
                    client.Close()
                Catch ex As System.Exception
                    RaiseEvent Exception(ex)
                End Try
            Next
        End SyncLock
    End Sub

    Public Sub Close()
        ' Stopping the listener makes AcceptTcpClient throw, which ends the accept thread.
        ' Connected clients stay open until CloseAllClient runs, and StartServer must have run
        ' first or myListener is Nothing.
        myListener.Stop()
    End Sub
End Class
