' Wraps a TCP socket in event-raising classes and sends UDP requests. After Connect or Assign,
' SDSocket starts two threads that run while cIsConnected stays True. One polls the socket every
' 100 ms, strips ping markers and raises DataArrived. The other only waits for the flag to clear.
' Disconnect clears the flag, raises Disconnected and closes the socket. Udp_Lib sends one
' datagram, then waits on a background thread for a single reply before closing its client.
Option Compare Text

Imports System
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Text

Public Class SDSocket

    ''' <summary>
    ''' Every received chunk has this marker text removed before DataArrived is raised.
    ''' </summary>
    Private Const sdPING As String = "«SDSocketsPING»"
    Private cSocket As System.Net.Sockets.Socket
    Private cSocketID As String
    ''' <summary>
    ''' Both monitor threads use this flag as their loop condition, so setting it False ends both
    ''' loops.
    ''' </summary>
    Private cIsConnected As Boolean = False
    Private cMessageChk As Threading.Thread
    Private cConnectionChk As Threading.Thread

    Event Connected(ByVal aSender As SDSocket)
    Event Disconnected(ByVal aSender As SDSocket, ByVal aError As SDSocketErrorType)
    Event DataArrived(ByVal aSender As SDSocket, ByVal aData As String)

    ReadOnly Property SocketID() As String
        Get
            SocketID = cSocketID
        End Get
    End Property

    ReadOnly Property IsConnected() As Boolean
        Get
            IsConnected = cIsConnected
        End Get
    End Property

    Sub New()
        MyBase.New()
        Dim cGuid As Guid
        cGuid = Guid.NewGuid()
        cSocketID = cGuid.ToString
    End Sub

    Sub Connect(ByVal RemoteHost As String, ByVal Port As Short)
        Dim cIPHost As IPHostEntry
        Dim cIPAdd As IPAddress
        Dim cIPEndPoint As IPEndPoint

        ' Only the first resolved address is tried, over an IPv4 socket.
        cIPHost = System.Net.Dns.Resolve(RemoteHost)
        cIPAdd = cIPHost.AddressList(0)
        cIPEndPoint = New IPEndPoint(cIPAdd, Port)
        cSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Try
            cSocket.Connect(cIPEndPoint)
        Catch ex As Exception
            ' Because cIsConnected is still False here, Disconnect raises Disconnected with
            ' ServerUnavailable instead of Connected.
            cSocket.Close()
            Me.Disconnect()
            Exit Sub
        End Try

        cIsConnected = True
        StartMonitoring()
        RaiseEvent Connected(Me)
    End Sub

    ''' <summary>
    ''' The socket is taken as already connected, and Connected is not raised.
    ''' </summary>
    Sub Assign(ByVal aSocket As System.Net.Sockets.Socket)
        cSocket = aSocket
        cIsConnected = True
        StartMonitoring()
    End Sub

    Sub Disconnect()
        ' A second call finds the flag False and raises Disconnected again, this time with
        ' ServerUnavailable.
        If cIsConnected = True Then
            cIsConnected = False
            RaiseEvent Disconnected(Me, SDSocketErrorType.ConnectionSevered)
            cSocket.Close()
            cSocket = Nothing
            StopMonitoring()
        Else
            RaiseEvent Disconnected(Me, SDSocketErrorType.ServerUnavailable)
        End If
    End Sub

    Sub SendData(ByVal Data() As Byte)
        ' A send failure, including one before any connection exists, is turned into Disconnect
        ' rather than thrown.
        Try
            cSocket.Send(Data, Data.Length, SocketFlags.None)
        Catch ex As Exception
            Me.Disconnect()
        End Try
    End Sub

    Private Sub StartMonitoring()
        Dim cMessage As Threading.ThreadStart
        Dim cConnection As Threading.ThreadStart

        cMessage = New Threading.ThreadStart(AddressOf MessageMonitoring)
        cConnection = New Threading.ThreadStart(AddressOf ConnectionMonitoring)

        cMessageChk = New Threading.Thread(cMessage)
        cConnectionChk = New Threading.Thread(cConnection)
        cMessageChk.Start()
        cConnectionChk.Start()
        cMessageChk.Name = "Message"
        cConnectionChk.Name = "Connection"
    End Sub

    Private Sub StopMonitoring()
        ' Lets the method finish even when the threads were never created.
        On Error Resume Next
        cConnectionChk.Abort()
        cMessageChk.Abort()
        cConnectionChk = Nothing
        cMessageChk = Nothing
    End Sub

    Private Sub MessageMonitoring()
        Dim cMsgBuffer() As Byte
        Dim cMsgAvailable As Integer
        Dim cMsgString As String

        Do Until cIsConnected = False
            ' Disconnect may close and release the socket just after the check above.
            Try
                cMsgAvailable = cSocket.Available
            Catch ex As Exception
                Me.Disconnect()
                Exit Do
            End Try
            If cMsgAvailable > 0 Then
                ' Sizes the buffer to exactly the bytes waiting, e.g. 37 available gives indices 0
                ' to 36.
                ReDim cMsgBuffer(cMsgAvailable - 1)

                Try
                    cSocket.Receive(cMsgBuffer, cMsgAvailable, SocketFlags.None)
                Catch ex As Exception
                    Me.Disconnect()
                    Exit Do
                End Try

                cMsgString = System.Text.Encoding.Default.GetString(cMsgBuffer)
                RemovePing(cMsgString)
                ' A read that held nothing but pings leaves nothing, so no event is raised.
                If cMsgString.Length > 0 Then
                    RaiseEvent DataArrived(Me, cMsgString)
                End If
            End If
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Sub ConnectionMonitoring()
        ' This loop does no checking of its own and only waits for the flag to clear.
        Do Until cIsConnected = False
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Sub RemovePing(ByRef aData As String)
        Dim cString() As String

        ' Splitting on the marker, case-insensitively, and rejoining the pieces deletes only whole
        ' markers within one read, e.g. "ab«SDSocketsPING»cd" becomes "abcd".
        cString = Split(aData, sdPING, , CompareMethod.Text)
        aData = String.Concat(cString)
    End Sub

    Function StringToBytes(ByVal Data As String) As Byte()
        ' ASCII encoding turns characters outside 0 to 127 into '?'. Received text is decoded with
        ' the system's default code page instead.
        Dim encoding As New ASCIIEncoding
        Return encoding.GetBytes(Data)
    End Function

    Enum SDSocketErrorType
        ConnectionSevered
        ServerUnavailable
    End Enum

End Class

Public Class Udp_Lib

    ''' <summary>
    ''' A single client serves the instance. GetData closes it after the first receive, so a later
    ''' UDP_Send raises onError.
    ''' </summary>
    Private UDP_Client As New UdpClient

    Public Sub UDP_Send(ByVal Host As String, ByVal Port As Integer, ByVal Data() As Byte)
        Try
            UDP_Client.Send(Data, Data.Length, Host, Port)
            ' A background thread does not keep the process alive while it waits for a reply.
            Dim oThread As Object = New System.Threading.Thread(AddressOf GetData)
            oThread.IsBackground = True
            oThread.Start()
        Catch ex As Exception
            RaiseEvent onError(ex.ToString)
        End Try
    End Sub

    Private Sub GetData()
        ' A failed receive raises onError, a reply DataArrival. Either is raised on this
        ' background thread.
        On Error Resume Next
        Dim MyEp As IPEndPoint = New IPEndPoint(IPAddress.Any, 0)
        Dim Data() As Byte = UDP_Client.Receive(MyEp)
        UDP_Client.Close()
        ' With Resume Next, a failed Receive leaves Data as Nothing, so the pending error text is
        ' reported.
        If Data Is Nothing Then
            RaiseEvent onError(Err.Description)
        Else
            RaiseEvent DataArrival(Data)
        End If
    End Sub

    Public Event DataArrival(ByVal Data() As Byte)
    Public Event onError(ByVal sMessage As String)

End Class
