Option Compare Text

Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Builds a DNS request for one name and record type, sends it over UDP through Udp_Lib, and
''' reports the outcome only through the Finished event. Callers set NameServer, Query, Query_Type
''' and TimeOut before calling GetDnsQuery. They read Response after Finished arrives with
''' ErrorOccurred set to False.
''' </summary>
Public Class DnsQuery
    Private strNameServer As String
    ''' <summary>
    ''' Holds the raw bytes of the latest reply. getHeader, getName and the answer parsers all index
    ''' into it, so it must be set before ProcessDnsResponse runs.
    ''' </summary>
    Private byteData() As Byte
    ''' <summary>
    ''' These are record counts read from the reply header by getHeader, and ProcessDnsResponse
    ''' sizes each section array from them.
    ''' </summary>
    Private intAnswer As Integer
    Private intAuthority As Integer
    Private intAdditional As Integer

    Private msQuery As String
    Private mQueryType As QueryType
    Private msRequestID As String
    Private mResponse As DnsResponse
    Private mRawQuery As Byte()
    Private mdResponseTime As Double
    Private msLastError As String
    Private mbSocketError As Boolean
    ''' <summary>
    ''' Counts the timer ticks since the request was sent; ToTimer_Elapsed compares it against
    ''' miTimeOutSetting.
    ''' </summary>
    Private miTimeOutCounter As Integer
    Private miTimeOutSetting As Integer
    ''' <summary>
    ''' No SynchronizingObject is set, so this System.Timers.Timer raises Elapsed on a thread-pool
    ''' thread, and a timeout Finished event may arrive on a different thread from the caller's.
    ''' </summary>
    Private WithEvents ToTimer As New System.Timers.Timer
    Private WithEvents oUDP_Socket As Udp_Lib

    ''' <summary>
    ''' Raised with an empty Message on success, or with ErrorOccurred True and a reason text;
    ''' RequestID is echoed back so one handler can serve several queries.
    ''' </summary>
    Public Event Finished(ByVal RequestID As String, ByVal Message As String, ByVal ErrorOccurred As Boolean)

    '========== Public Properties =================
    Public Property TimeOut() As Integer
        Get
            Return miTimeOutSetting
        End Get
        Set(ByVal value As Integer)
            miTimeOutSetting = value
        End Set
    End Property
    Public Property ResponseTime() As Double
        Get
            Return mdResponseTime
        End Get
        Set(ByVal value As Double)
            mdResponseTime = value
        End Set
    End Property
    Public ReadOnly Property Response() As DnsResponse
        Get
            Return mResponse
        End Get
    End Property
    Public Property RequestID() As String
        Get
            Return msRequestID
        End Get
        Set(ByVal value As String)
            msRequestID = value
        End Set
    End Property
    Public Property NameServer() As String
        Get
            Return strNameServer
        End Get
        Set(ByVal value As String)
            strNameServer = value
        End Set
    End Property
    Public Property Query_Type() As QueryType
        Get
            Return mQueryType
        End Get
        Set(ByVal value As QueryType)
            mQueryType = value
        End Set
    End Property
    Public Property Query() As String
        Get
            Return msQuery
        End Get
        Set(ByVal value As String)
            msQuery = value
        End Set
    End Property
    '++++++++++++++++++++++++++++++++++++++++++++

    '============== Interface =============================================
    Public Interface IAnswer
        ReadOnly Property Type() As QueryType
        Function ToString() As String
        ReadOnly Property Name() As String
    End Interface
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Public Class DnsResponse
        Private arrRRs() As IAnswer
        Private arrAuthRRs() As IAnswer
        Private arrAdditRRs() As IAnswer

        Public Property Answers() As IAnswer()
            Get
                Return arrRRs
            End Get
            Set(ByVal value As IAnswer())
                arrRRs = value
            End Set
        End Property
        Public Property Authorities() As IAnswer()
            Get
                Return arrAuthRRs
            End Get
            Set(ByVal value As IAnswer())
                arrAuthRRs = value
            End Set
        End Property
        Public Property Additionals() As IAnswer()
            Get
                Return arrAdditRRs
            End Get
            Set(ByVal value As IAnswer())
                arrAdditRRs = value
            End Set
        End Property
    End Class
    Public Class MXAnswer
        Implements IAnswer

        Private intPreference As Integer
        Private strMailExchange As String
        Private strName As String

        Sub New(ByVal RName As String, ByVal MX As String, ByVal Prefer As Integer)
            strMailExchange = MX
            intPreference = Prefer
            strName = RName
        End Sub

        Public ReadOnly Property Name() As String Implements IAnswer.Name
            Get
                ' getName puts a dot before every label, so Mid from position 2 drops the leading
                ' dot: ".a.bc" becomes "a.bc".
                Return Mid(strName, 2)
            End Get
        End Property
        Public ReadOnly Property Type() As QueryType Implements IAnswer.Type
            Get
                Return QueryType.MX
            End Get
        End Property
        Public ReadOnly Property MailExchange() As String
            Get
                Return Mid(strMailExchange, 2)
            End Get
        End Property
        Public ReadOnly Property Preference() As Integer
            Get
                Return intPreference
            End Get
        End Property

        ''' <summary>
        ''' Returns only the exchange host, without the preference.
        ''' </summary>
        Public Overloads Function ToString() As String Implements IAnswer.ToString
            Return MailExchange
        End Function
    End Class
    Public Class NSAnswer
        Implements IAnswer

        Private strNS As String
        Private strName As String

        Public Sub New(ByVal RName As String, ByVal NS As String)
            strNS = NS
            strName = RName
        End Sub

        Public ReadOnly Property Name() As String Implements IAnswer.Name
            Get
                Return Mid(strName, 2)
            End Get
        End Property
        Public ReadOnly Property Type() As QueryType Implements IAnswer.Type
            Get
                Return QueryType.NS
            End Get
        End Property
        Public ReadOnly Property NameServer() As String
            Get
                Return Mid(strNS, 2)
            End Get
        End Property

        Public Overloads Function ToString() As String Implements IAnswer.ToString
            Return "Name:" & Name & ", NS Name:" & NameServer
        End Function
    End Class
    Public Class HostAnswer
        Implements IAnswer

        Private strName As String
        ''' <summary>
        ''' This is a fixed four-byte buffer; the constructor copies exactly four bytes from Index,
        ''' so BIP needs at least Index + 4 bytes.
        ''' </summary>
        Private byteIP(3) As Byte

        Public Sub New(ByVal RName As String, ByVal BIP() As Byte, ByVal Index As Integer)
            strName = RName
            Array.Copy(BIP, Index, byteIP, 0, 4)
        End Sub

        Public ReadOnly Property Type() As QueryType Implements IAnswer.Type
            Get
                Return QueryType.Host
            End Get
        End Property
        Public ReadOnly Property Name() As String Implements IAnswer.Name
            Get
                Return Mid(strName, 2)

            End Get
        End Property
        Public ReadOnly Property IP() As String
            Get
                ' Each byte is printed as a decimal number, giving dotted text such as 10.0.0.1.
                Return CStr(byteIP(0)) & "." & CStr(byteIP(1)) & "." & CStr(byteIP(2)) & "." & CStr(byteIP(3))
            End Get
        End Property

        Public Overloads Function ToString() As String Implements IAnswer.ToString
            Return "Name:" & Name & ", IP:" & IP
        End Function
    End Class
    Public Class UnknownAnswer
        Implements IAnswer
        Public ReadOnly Property Type() As QueryType Implements IAnswer.Type
            Get
                ' 255 is not one of QueryType's members, so callers matching on Type fall through
                ' for unknown records.
                Return CType(255, QueryType)
            End Get
        End Property
        Public Overloads Function ToString() As String Implements IAnswer.ToString
            Return "Unknown Answer"
        End Function
        Public ReadOnly Property Name() As String Implements IAnswer.Name
            Get
                Return ""
            End Get
        End Property
    End Class
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Public Sub GetDnsQuery()
        '#######################################################################
        '########## Start processing query      ###############################
        '############### Make header Section of query
        mdResponseTime = 0
        ' Both values are reset on each call, so one instance can run sequential queries.
        miTimeOutCounter = 0


        ToTimer.Interval = 1000
        ' A fresh socket is made for each query, and the DataArrival and onError handlers drop it
        ' again.
        oUDP_Socket = New Udp_Lib
        ' These checks raise Finished synchronously and return before anything is sent.
        If msQuery = "" Then
            ToTimer.Enabled = False
            RaiseEvent Finished(msRequestID, "No hostname/address was specified", True)
            Exit Sub
        End If
        If Trim(strNameServer) = "" Then
            ToTimer.Enabled = False
            RaiseEvent Finished(msRequestID, "No dns server was specified", True)
            Exit Sub
        End If
        Dim bytHeader() As Byte = makeHeader()
        Dim bytQuery() As Byte = makeQuery(msQuery, CType(mQueryType, Integer))
        ' The packet is the 12-byte header followed by the question section.
        Dim bytInfo(bytHeader.Length + bytQuery.Length - 1) As Byte
        Array.Copy(bytHeader, 0, bytInfo, 0, bytHeader.Length)
        Array.Copy(bytQuery, 0, bytInfo, bytHeader.Length, bytQuery.Length)
        ToTimer.Enabled = True
        ' Port 53 is the standard DNS port; the reply arrives later through
        ' oUDP_Socket_DataArrival.
        udpSendRec(strNameServer, 53, bytInfo)
        '########## End processing query      #################################
    End Sub
    ''' <summary>
    ''' All parsing shares intLoc, so the reply must be read in header, question, answer, authority,
    ''' additional order, with each getAnswer call moving intLoc past one record. A section with a
    ''' zero count leaves its DnsResponse array as Nothing, not as an empty array.
    ''' </summary>
    Private Sub ProcessDnsResponse()
        '####################################################################################
        '########## Start Processing reponse for every reponse type   #######################
        '   This is server message processing
        Dim flg, intLoc As Integer
        Dim objAnswer() As IAnswer
        Dim objResponse As New DnsResponse
        intLoc = 0
        '   Decode Header Section
        intLoc = getHeader()
        '   Skip Query Section
        getQuery(intLoc)
        '   Decode Answer Section
        If intAnswer > 0 Then
            ' ReDim creates a new array each time, so the three sections never share storage even
            ' though objAnswer is reused.
            ReDim objAnswer(intAnswer - 1)
            objResponse.Answers = objAnswer
            For flg = 0 To objResponse.Answers.Length - 1
                objResponse.Answers(flg) = getAnswer(intLoc)
            Next
        End If
        '   Decode Authority Section
        If intAuthority > 0 Then
            ReDim objAnswer(intAuthority - 1)
            objResponse.Authorities = objAnswer
            For flg = 0 To objResponse.Authorities.Length - 1
                objResponse.Authorities(flg) = getAnswer(intLoc)
            Next
        End If
        '   Decode Additional Section
        If intAdditional > 0 Then
            ReDim objAnswer(intAdditional - 1)
            objResponse.Additionals = objAnswer
            For flg = 0 To objResponse.Additionals.Length - 1
                objResponse.Additionals(flg) = getAnswer(intLoc)
            Next
        End If
        mResponse = objResponse
        ToTimer.Enabled = False
        RaiseEvent Finished(msRequestID, "", False)
    End Sub
    ' This function will fetch the dns server from the local computer
    Public Function GetDefaultNS() As String
        ' Errors are skipped, so a failing lookup leaves the empty list created below, and the
        ' function returns an empty string.
        On Error Resume Next
        Dim arrNameServer As New ArrayList()
        Dim oNP As New GetNetworkParameters
        arrNameServer = oNP.GetDnsServers
        Dim strName As String = ""
        Dim flg As Int16
        ' Takes the first entry whose text is not empty.
        For flg = 0 To arrNameServer.Count - 1
            strName = arrNameServer(flg).ToString()
            If strName <> "" Then
                Exit For
            End If
        Next
        Return strName
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'This function sends a udp message to the server
    Private Sub udpSendRec(ByVal strServer As String, ByVal intPort As Integer, ByVal byteInf() As Byte)
        ' Only exception code 10065 raises Finished here; any other failure leaves the timer
        ' running, so the request then ends through the timeout.
        Try
            ToTimer.Enabled = True
            oUDP_Socket.UDP_Send(strServer, intPort, byteInf)
        Catch
            If Err.Number = 10065 Then
                ToTimer.Enabled = False
                RaiseEvent Finished(msRequestID, "Coulnd not establish a connection with dns server", True)
            End If
        End Try
    End Sub
    '############ Dns Query Constructor   #################################################
    Private Function makeHeader() As Byte()
        ' The same 12-byte header is used for every request, and the question section from
        ' makeQuery is appended after it.
        Dim bytHeader() As Byte = {59, 32, &H1, &H0, &H0, &H1, &H0, &H0, &H0, &H0, &H0, &H0}

        Return bytHeader
    End Function
    ''' <summary>
    ''' For "a.bc" the labels total 3 characters, plus 3 gives 6, so 10 bytes are written:
    ''' 1,'a',2,'b','c',0, then two type bytes and the class bytes 0,1.
    ''' </summary>
    Private Function makeQuery(ByVal strName As String, ByVal intType As Integer) As Byte()

        Dim flg, intLoc As Integer
        Dim arrName() As String = strName.Split(CChar("."))

        For flg = 0 To arrName.Length - 1
            intLoc = intLoc + arrName(flg).Length
        Next
        '   Account for the name and type information
        intLoc = intLoc + (arrName.Length + 1)
        '   Create the byte construct
        Dim byteQuery(intLoc + 3) As Byte
        intLoc = 0
        '   Drop the name component info
        For flg = 0 To arrName.Length - 1
            byteQuery(intLoc) = CByte(arrName(flg).Length)
            ' Labels are encoded as ASCII, and a label longer than 255 characters overflows CByte.
            Array.Copy(System.Text.Encoding.ASCII.GetBytes(arrName(flg)), 0, byteQuery, intLoc + 1, byteQuery(intLoc))
            intLoc = intLoc + CInt(byteQuery(intLoc) + 1)
        Next
        '   Add the Message termination
        byteQuery(intLoc) = 0
        '   Add the Type Component
        Array.Copy(ToByte(intType), 0, byteQuery, intLoc + 1, 2)
        '   Add the Class
        byteQuery(intLoc + 3) = 0
        byteQuery(intLoc + 4) = 1
        Return byteQuery
    End Function
    ''' <summary>
    ''' Splits the value big-endian into high and low bytes: 15 gives {0, 15} and 258 gives {1, 2}.
    ''' Values above 65535 overflow CByte.
    ''' </summary>
    Private Function ToByte(ByVal intValue As Integer) As Byte()
        Dim byteResponse(1) As Byte
        byteResponse(0) = CByte(Fix(intValue / 256))
        byteResponse(1) = CByte(intValue Mod 256)
        Return byteResponse
    End Function
    ''' <summary>
    ''' Reads two bytes big-endian, so {1, 2} at Index gives 258. Errors are skipped, so an index
    ''' past the end keeps whatever was summed so far, or 0 if the first byte is missing.
    ''' </summary>
    Private Function ToInt(ByVal byteValue As Byte(), Optional ByVal Index As Integer = 0) As Integer
        On Error Resume Next
        Dim intResponse As Integer = CType(byteValue(Index), Int32) * 256
        intResponse += CType(byteValue(Index + 1), Int32)
        Return intResponse
    End Function
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '############ Dns Request Reponse Handlers Auxillary functions   ######################################
    Private Sub getQuery(ByRef intLoc As Integer)
        ' The question section is the name followed by 2 type bytes and 2 class bytes, and those
        ' four bytes are skipped.
        getName(intLoc)
        intLoc = intLoc + 4
    End Sub
    Private Function getHeader() As Integer
        intAnswer = ToInt(byteData, 6)
        intAuthority = ToInt(byteData, 8)
        intAdditional = ToInt(byteData, 10)
        ' The header is always 12 bytes, so the question section starts at offset 12.
        Return 12
    End Function
    Private Function getAnswer(ByRef intLoc As Integer) As IAnswer
        Dim strName As String = getName(intLoc)
        ' Reads the 2-byte record type right after the owner name; for known types the code moves
        ' past it and lets the helper read the rest.
        Select Case ToInt(byteData, intLoc)
            Case QueryType.MX
                intLoc += 2
                '  Get MX answer
                Return getMXAnswer(intLoc, strName)
            Case QueryType.NS
                intLoc += 2
                '  Get NS answer
                Return getNSAnswer(intLoc, strName)
            Case QueryType.Host
                intLoc += 2
                '  Get Host answer
                Return getHostAnswer(intLoc, strName)
            Case Else
                '  Skip type, class, TTL, data length and the data itself
                intLoc += 10 + ToInt(byteData, intLoc + 8)
                Return New UnknownAnswer
        End Select
    End Function
    ''' <summary>
    ''' Each label is added with a leading dot, so "a.bc" comes back as ".a.bc", and the answer
    ''' classes strip the first character. intLoc ends just past the name: after the zero byte, or
    ''' after a two-byte pointer.
    ''' </summary>
    Private Function getName(ByRef intLoc As Integer) As String
        On Error Resume Next
        Dim strName As String
        Dim intStart As Integer = intLoc
        Do While True
            '   End of messge
            If byteData(intLoc) >= CByte(192) Then
                ' The low six bits and the next byte form the offset, so bytes 192 and 12 give 12.
                Dim intKey As Integer = (byteData(intLoc) And 63) * 256 + byteData(intLoc + 1)
                '   A compression pointer refers to a name written earlier in the message
                If intKey < intStart Then
                    Dim strNextName As String = getName(intKey)
                    strName &= strNextName
                End If
                intLoc += 2
                Return strName
            ElseIf byteData(intLoc) = CByte(0) Then
                intLoc += 1
                Return strName
            Else
                ' A label is a length byte followed by that many ASCII characters.
                strName &= "." & System.Text.Encoding.ASCII.GetString(byteData, intLoc + 1, CInt(byteData(intLoc)))
                intLoc += CInt(byteData(intLoc)) + 1
            End If
        Loop
    End Function
    Private Function getMXAnswer(ByRef intLoc As Integer, ByVal RName As String) As MXAnswer
        Dim strMx As String
        Dim intPref As Integer

        ' intLoc sits on the class, so after the class, TTL and data length the preference is at
        ' +8, and +10 moves on to the exchange name.
        intPref = ToInt(byteData, intLoc + 8)
        intLoc += 10
        strMx = getName(intLoc)

        Return New MXAnswer(RName, strMx, intPref)
    End Function
    Private Function getNSAnswer(ByRef intLoc As Integer, ByVal RName As String) As NSAnswer
        Dim strNS As String
        ' Skips the class, TTL and data length to reach the server name.
        intLoc += 8
        strNS = getName(intLoc)
        Return New NSAnswer(RName, strNS)
    End Function
    Private Function getHostAnswer(ByRef intLoc As Integer, ByVal RName As String) As HostAnswer
        ' Skips the class, TTL and data length (8 bytes) plus the four address bytes, then passes
        ' the address at intLoc - 4 to HostAnswer; this reads exactly four address bytes.
        intLoc += 12
        Return New HostAnswer(RName, byteData, intLoc - 4)
    End Function
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '############ Time out timer timers that will handle delay in case of udp comm   ######################
    Private Sub StartTimeOutTimer()
        ToTimer.Enabled = True
    End Sub
    Private Sub ToTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ToTimer.Elapsed
        ' Runs every 1000 ms, the interval set in GetDnsQuery.
        miTimeOutCounter = miTimeOutCounter + 1
        If miTimeOutCounter >= miTimeOutSetting Then
            ToTimer.Enabled = False
            RaiseEvent Finished(msRequestID, "Could not establish a connection with dns server, timed out while waiting to connect to server", True)
        End If
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '############ internal process handlers  ##############################################################
    Private Sub oUDP_Socket_DataArrival(ByVal Data() As Byte) Handles oUDP_Socket.DataArrival
        ' The timer stops first, so no later tick counts toward a timeout while the reply is being
        ' parsed.
        ToTimer.Enabled = False
        byteData = Data
        ProcessDnsResponse()
        ' The socket is released after ProcessDnsResponse has raised Finished.
        oUDP_Socket = Nothing
    End Sub
    ''' <summary>
    ''' Raises a generic message; sMessage is not passed on.
    ''' </summary>
    Private Sub oUDP_Socket_onError(ByVal sMessage As String) Handles oUDP_Socket.onError
        On Error Resume Next
        ToTimer.Enabled = False
        oUDP_Socket = Nothing
        RaiseEvent Finished(msRequestID, "Unknown error occurred", True)
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '############ Enumerations   #############################################################################
    Public Enum QueryType
        ''' <summary>
        ''' These values are the DNS record type codes that makeQuery sends and getAnswer compares
        ''' against.
        ''' </summary>
        MX = 15
        NS = 2
        Host = 1
    End Enum
End Class
