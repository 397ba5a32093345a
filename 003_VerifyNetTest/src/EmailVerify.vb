' Checks whether a mailbox exists without sending a message, using a syntax test, an MX lookup for
' the domain, and an SMTP dialogue that ends after the recipient command. VerifyEmail starts the
' chain and returns at once. The DnsQuery Finished event opens a socket to the first MX host, and
' each DataArrived reply moves mSendMail one step through helo, mail from, rcpt to and quit, with
' ErrorCheck mapping unexpected replies to error codes. A one-second timer counts ticks without a
' reply and, past ServerTO, moves to the next MX host or gives up. Results come back through
' AddressValidated tagged with ThreadIndex. Option Compare Text makes Like and InStr here ignore
' letter case.
Option Compare Text

''' <summary>
''' Holds the state of one verification at a time in its fields; ThreadIndex is passed back with
''' each result so results from several instances can be told apart.
''' </summary>
Public Class EmailVerify

#Region " Enums "

    ''' <summary>
    ''' INVALID_HOST_NAME and NAME_NOT_ALLOWED share the value 553, so once raised the two compare
    ''' equal and cannot be told apart.
    ''' </summary>
    Public Enum ERROR_CODE 'The codes that do not match the smtp reply codes are just made up and will never occur by the welldefined protocol.
        NO_ERROR = 0
        INVALID_EMAIL_SYNTAX = 50
        ALREADY_CONNECTED_TO_SERVER = 100
        MAIL_DELIVERED = 250
        SERVER_ERROR = 500
        INVALID_HOST_NAME = 553 'Same as Name Not Allowed
        MAILBOX_LOCKED = 450
        ACTION_NOT_TAKEN = 452 'Temp Server Issue
        MAILBOX_UNAVAILABLE = 550
        NAME_NOT_ALLOWED = 553
        SERVER_TIMED_OUT = 666
    End Enum
    Public Enum CONNECTION_STATE
        DISCONNECTED
        DISCONNECTING
        Connected
        CONNECTING
    End Enum
    ''' <summary>
    ''' Names the reply the dialogue is waiting for: ConnectOK is the server greeting, and each
    ''' later member is the reply to the command just sent.
    ''' </summary>
    Private Enum SMTPCommands
        ConnectOK
        HeloOK
        MailOK
        RcptOK
        QuitOK
    End Enum
    Public Enum RecordType
        ONE_ADDRESS_PER_LINE = 1
        DELIMITED = 2
        PLAIN_TEXT = 3
        MAIL_LIST_FORMAT = 4
    End Enum

#End Region

#Region " Vars "

    ''' <summary>
    ''' Counts every VerifyEmail call, including those stopped by the syntax test; nothing in this
    ''' class resets it.
    ''' </summary>
    Public ChecksPerformed As Integer

    Private msHelo As String
    Private miPort As Short
    Private msHost As String
    ''' <summary>
    ''' Number of one-second timer ticks allowed without a server reply before the current MX host
    ''' is abandoned.
    ''' </summary>
    Private miServerTO As Short
    Private msDnsAddress As String
    Private msEmailToAdd As String
    Private msEmailFromAdd As String
    Private mstrResponse As String
    Private msEmailAddressRecord As Object
    Private mbValidEmail As Boolean
    Private mCurrentError As ERROR_CODE
    Private miStep As Short
    ''' <summary>
    ''' Holds an SMTPCommands value and selects which branch of mSendMail handles the next reply.
    ''' </summary>
    Private iCommandID As Short
    ''' <summary>
    ''' Ticks counted since the last reply or connect attempt; DataArrived and each new host reset
    ''' it to zero.
    ''' </summary>
    Private miTimeOut As Short
    ''' <summary>
    ''' MX host names from the last lookup, in answer order; miMxRecIndex is the position of the
    ''' host now being tried.
    ''' </summary>
    Private msMxRecords As New ArrayList
    Private miMxRecIndex As Short
    Private miDnsRetrys As Short
    Private miDnsTimeOut As Short
    Private msAuthCode As String
    Private msMXServer As String
    Private msServerLog As String
    Private mbShowRealTimeServerLog As Boolean
    ''' <summary>
    ''' Lines sent and received during the current check, with CRLF removed; cleared at the start of
    ''' each VerifyEmail.
    ''' </summary>
    Public SessionLog As New ArrayList

    ''' <summary>
    ''' Because these are WithEvents, assigning a new object moves event handling to it, and setting
    ''' one to Nothing stops its events reaching this class.
    ''' </summary>
    Private WithEvents oSMTP As SDSocket
    Private WithEvents oTimer As System.Timers.Timer
    Private WithEvents oDns As DnsQuery

    Public ThreadIndex As Integer = 0

#End Region

#Region " Properties and Events "

    Public Event DebugErrors(ByRef ErrDescription As String, ByRef CallingProc As String)
    ''' <summary>
    ''' bValid is True only after the recipient was accepted and quit was answered with 221.
    ''' </summary>
    Public Event AddressValidated(ByRef bValid As Boolean, ByRef ErrorCode As ERROR_CODE, ByVal Index As Integer)
    ''' <summary>
    ''' bFinished is True on the last call of a check, so a listener can close its display.
    ''' </summary>
    Public Event ServerLog(ByRef bFinished As Boolean, ByRef sLog As String)
    Public WriteOnly Property ShowRealTimeServerLog() As Boolean
        Set(ByVal Value As Boolean)
            mbShowRealTimeServerLog = Value
        End Set
    End Property
    ''' <summary>
    ''' First MX host of the last lookup, empty until one is found; not updated when the timer moves
    ''' on to a later host.
    ''' </summary>
    Public ReadOnly Property MxServer() As String
        Get
            Return msMXServer
        End Get
    End Property
    Public Property EmailAddressRecord() As String
        Get
            Return msEmailAddressRecord
        End Get
        Set(ByVal Value As String)
            msEmailAddressRecord = Value
        End Set
    End Property
    Public WriteOnly Property AuthorizationCode() As String
        Set(ByVal Value As String)
            msAuthCode = Value
        End Set
    End Property
    Public WriteOnly Property Helo() As String
        Set(ByVal Value As String)
            msHelo = Value
        End Set
    End Property
    Public WriteOnly Property Port() As Short
        Set(ByVal Value As Short)
            miPort = Value
        End Set
    End Property
    Public WriteOnly Property DnsAddress() As String
        Set(ByVal Value As String)
            msDnsAddress = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed unchanged to DnsQuery.TimeOut, so its unit is whatever DnsQuery uses.
    ''' </summary>
    Public WriteOnly Property DnsServerTimeOut() As Short
        Set(ByVal Value As Short)
            miDnsTimeOut = Value
        End Set
    End Property
    Public WriteOnly Property Host() As String
        Set(ByVal Value As String)
            msHost = Value
        End Set
    End Property
    Public WriteOnly Property ServerTO() As Short
        Set(ByVal Value As Short)
            miServerTO = Value
        End Set
    End Property

    ''' <summary>
    ''' The address checked by VerifyEmail; the part after the @ is looked up, and the whole address
    ''' goes into the rcpt to command.
    ''' </summary>
    Public Property RecipientEmail() As String
        Get
            Return msEmailToAdd
        End Get

        Set(ByVal Value As String)
            msEmailToAdd = Value
        End Set
    End Property
    Public Property FromEmail() As String
        Get
            Return msEmailFromAdd
        End Get

        Set(ByVal Value As String)
            msEmailFromAdd = Value
        End Set
    End Property

#End Region

#Region " Methods "

#Region " Public Methods "


#Region "Send Mail"

    ''' <summary>
    ''' Starts a check and returns before the outcome is known; only syntax failure is reported
    ''' within this call, everything else arrives later from event handlers.
    ''' </summary>
    Public Sub VerifyEmail()
        On Error GoTo Err_Proc

        Dim vaRecipParts() As String

        SessionLog.Clear()

        mbValidEmail = False
        miMxRecIndex = 0

        ChecksPerformed = ChecksPerformed + 1

        ' Check for valid email address
        If Not IsEMailAddress(msEmailToAdd) Then
            ' Reported synchronously, with no DNS query or socket opened.
            RaiseEvent AddressValidated(False, ERROR_CODE.INVALID_EMAIL_SYNTAX, ThreadIndex)
            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, msServerLog)
            Exit Sub
        End If

        msMXServer = ""
        msServerLog = ""

        vaRecipParts = Split(msEmailToAdd, "@")

        If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, "Trying DNS: " & msDnsAddress)
        AddToSessionLog("Trying DNS: " & msDnsAddress)

        ' A new DnsQuery per check; the WithEvents field ties its Finished event to oDns_Finished.
        oDns = New DnsQuery
        oDns.TimeOut = miDnsTimeOut
        oDns.Query = vaRecipParts(1)
        oDns.NameServer = msDnsAddress
        oDns.Query_Type = DnsQuery.QueryType.MX
        oDns.GetDnsQuery()

        Exit Sub

Err_Proc:

        mstrResponse = ""
        oTimer.Enabled = False
        miStep = 0
        RaiseEvent DebugErrors(Err.Description, "SendMail")
        ' An earlier result may have released the socket.
        If oSMTP IsNot Nothing Then oSMTP.Disconnect()

    End Sub

    ''' <summary>
    ''' Called only from DataArrived with the latest reply in mstrResponse; sends the next command
    ''' when the reply starts with the expected success code, otherwise ends the check.
    ''' </summary>
    Private Sub mSendMail()
        On Error GoTo Err_Proc

        ' Each reply from the server advances this state machine by one step.
        Select Case iCommandID
            Case SMTPCommands.ConnectOK
                ' Re-arms the timer that DataArrived stopped, so the wait for the next reply is
                ' limited by ServerTO.
                oTimer.Enabled = True
                ' Like "220*" matches any reply beginning with 220; the rest of the text is
                ' ignored.
                If mstrResponse Like "220*" Then
                    oSMTP.SendData(oSMTP.StringToBytes("helo " & msHelo & vbCrLf))
                    AddToSessionLog("helo " & msHelo)
                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, "helo " & msHelo)
                    mstrResponse = ""
                    ' The state moves only after the command is sent, so the next reply is judged
                    ' against the new step.
                    iCommandID = SMTPCommands.HeloOK
                Else
                    ErrorCheck()
                End If
            Case SMTPCommands.HeloOK
                oTimer.Enabled = True
                If mstrResponse Like "250*" Then
                    oSMTP.SendData(oSMTP.StringToBytes("mail from: <" & msEmailFromAdd & ">" & vbCrLf))
                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, "mail from: <" & msEmailFromAdd & ">")
                    AddToSessionLog("mail from: <" & msEmailFromAdd & ">")
                    mstrResponse = ""
                    iCommandID = SMTPCommands.MailOK
                Else
                    ErrorCheck()
                End If
            Case SMTPCommands.MailOK
                oTimer.Enabled = True
                If mstrResponse Like "250*" Then
                    oSMTP.SendData(oSMTP.StringToBytes("rcpt to: <" & msEmailToAdd & ">" & vbCrLf))
                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, "rcpt to: <" & msEmailToAdd & ">")
                    AddToSessionLog("rcpt to: <" & msEmailToAdd & ">")
                    mstrResponse = ""
                    iCommandID = SMTPCommands.RcptOK
                Else
                    ErrorCheck()
                End If
            ' The verdict step: the server's answer to rcpt to decides whether the mailbox is
            ' accepted.
            Case SMTPCommands.RcptOK
                oTimer.Enabled = True
                If mstrResponse Like "250*" Then
                    oSMTP.SendData(oSMTP.StringToBytes("quit" & vbCrLf))
                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, "quit")
                    AddToSessionLog("quit")
                    mstrResponse = ""
                    iCommandID = SMTPCommands.QuitOK
                    ' Success is recorded but not reported until quit is answered with 221.
                    mbValidEmail = True
                ElseIf Left(mstrResponse, 3) = "550" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.MAILBOX_UNAVAILABLE, ThreadIndex)

                    oSMTP.Disconnect()
                    ' Dropping the socket detaches DataArrived, so later data from this connection
                    ' is not handled.
                    oSMTP = Nothing
                ElseIf Left(mstrResponse, 3) = "553" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.MAILBOX_UNAVAILABLE, ThreadIndex)

                    oSMTP.Disconnect()
                    oSMTP = Nothing
                ElseIf Left(mstrResponse, 1) = "5" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.SERVER_ERROR, ThreadIndex)

                    oSMTP.Disconnect()
                    oSMTP = Nothing
                ElseIf Left(mstrResponse, 3) = "450" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.MAILBOX_UNAVAILABLE, ThreadIndex)

                    oSMTP.Disconnect()
                    oSMTP = Nothing
                ElseIf Left(mstrResponse, 3) = "421" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.MAILBOX_UNAVAILABLE, ThreadIndex)

                    oSMTP.Disconnect()
                    oSMTP = Nothing
                ElseIf Left(mstrResponse, 3) = "451" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.MAILBOX_UNAVAILABLE, ThreadIndex)

                    oSMTP.Disconnect()
                    oSMTP = Nothing
                ElseIf Left(mstrResponse, 3) = "452" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.ACTION_NOT_TAKEN, ThreadIndex)

                    oSMTP.Disconnect()
                    oSMTP = Nothing
                Else
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

                    RaiseEvent AddressValidated(False, ERROR_CODE.SERVER_ERROR, ThreadIndex)

                    oSMTP.Disconnect()
                    oSMTP = Nothing
                End If
            ' Unlike the other steps the timer is not re-armed here, so only a reply from the
            ' server ends this step.
            Case SMTPCommands.QuitOK
                If mstrResponse Like "221*" Then
                    mstrResponse = ""
                    oTimer.Enabled = False
                    miStep = 0

                    If mbValidEmail = True Then
                        If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "Closing Connection")
                        AddToSessionLog("Closing Connection")
                        RaiseEvent AddressValidated(True, ERROR_CODE.NO_ERROR, ThreadIndex)
                        oSMTP.Disconnect()
                        oSMTP = Nothing
                    End If
                Else
                    ErrorCheck() 'a problem occurred with the Quit Command
                End If

        End Select

        Exit Sub

Err_Proc:

        ' The socket is disconnected but kept, and no AddressValidated is raised on this path; the
        ' caller learns of it only through DebugErrors.
        RaiseEvent DebugErrors(Err.Description, "mSendMail")

        oSMTP.Disconnect()
        mstrResponse = ""
        oTimer.Enabled = False
        miStep = 0

    End Sub

#End Region

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Handles any reply that lacks the expected success code at a step other than rcpt to. Tests
    ''' run in order, so 553 wins over the general 5xx test; e.g. "421 busy" gives
    ''' MAILBOX_UNAVAILABLE, and a "220" reply at the helo step falls to the last branch and gives
    ''' SERVER_ERROR.
    ''' </summary>
    Private Sub ErrorCheck()
        'Process all error conditions that have occurred
        On Error GoTo Err_Proc

        If Left(mstrResponse, 3) = "553" Then
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

            RaiseEvent AddressValidated(False, ERROR_CODE.INVALID_HOST_NAME, ThreadIndex)

            oSMTP.Disconnect()
            oSMTP = Nothing
        ElseIf Left(mstrResponse, 1) = "5" Then
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

            RaiseEvent AddressValidated(False, ERROR_CODE.SERVER_ERROR, ThreadIndex)

            oSMTP.Disconnect()
            oSMTP = Nothing
        ElseIf Left(mstrResponse, 3) = "450" Then
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

            RaiseEvent AddressValidated(False, ERROR_CODE.MAILBOX_LOCKED, ThreadIndex)

            oSMTP.Disconnect()
            oSMTP = Nothing
        ElseIf Left(mstrResponse, 3) = "421" Then
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

            RaiseEvent AddressValidated(False, ERROR_CODE.MAILBOX_UNAVAILABLE, ThreadIndex)

            oSMTP.Disconnect()
            oSMTP = Nothing
        ElseIf Left(mstrResponse, 3) = "451" Then
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

            RaiseEvent AddressValidated(False, ERROR_CODE.SERVER_ERROR, ThreadIndex)

            oSMTP.Disconnect()
            oSMTP = Nothing
        ElseIf Left(mstrResponse, 3) = "452" Then
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

            RaiseEvent AddressValidated(False, ERROR_CODE.ACTION_NOT_TAKEN, ThreadIndex)

            oSMTP.Disconnect()
            oSMTP = Nothing
        ElseIf Left(mstrResponse, 3) = "221" Then
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")
            RaiseEvent AddressValidated(False, ERROR_CODE.ACTION_NOT_TAKEN, ThreadIndex)
            oSMTP.Disconnect()
            oSMTP = Nothing
        Else
            mstrResponse = ""
            oTimer.Enabled = False
            miStep = 0

            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "")

            RaiseEvent AddressValidated(False, ERROR_CODE.SERVER_ERROR, ThreadIndex)

            oSMTP.Disconnect()
            oSMTP = Nothing
            mstrResponse = ""
        End If

        Exit Sub

Err_Proc:

        ' Same cleanup as the other handlers, but the socket reference is kept.
        RaiseEvent DebugErrors(Err.Description, "ErrorCheck")

        oSMTP.Disconnect()
        mstrResponse = ""
        oTimer.Enabled = False
        miStep = 0

    End Sub

#Region " Default Methods "

    ''' <summary>
    ''' Runs from the constructor so the socket, timer and DNS objects exist before any property or
    ''' method is used.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        On Error GoTo Err_Proc

        oSMTP = New SDSocket
        oTimer = New System.Timers.Timer
        oDns = New DnsQuery

        oTimer.Enabled = False
        ' With a 1000 ms interval each Elapsed stands for one second of waiting, which makes
        ' ServerTO a count of seconds.
        oTimer.Interval = 1000

        Exit Sub

Err_Proc:

        RaiseEvent DebugErrors(Err.Description, "Class_Initialize")

        oSMTP.Disconnect()
        mstrResponse = ""
        oTimer.Enabled = False
        miStep = 0

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        On Error Resume Next

        oSMTP = Nothing
        oTimer = Nothing
        oDns = Nothing

    End Sub

    ''' <summary>
    ''' On collection, drops the references to the socket, timer and DNS object.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

#End Region

#Region " Dns Routines "
    ''' <summary>
    ''' Needs oDns to be set; Disconnect clears it, and the next VerifyEmail creates a new one.
    ''' </summary>
    Public Function GetDnsAddress() As String
        Return oDns.GetDefaultNS()
    End Function
#End Region

    ''' <summary>
    ''' Runs ordered tests and stops at the first failure with False and a reason in sReason; on
    ''' success sReason becomes Nothing. Public, and also the gate used by VerifyEmail.
    ''' </summary>
    Public Function IsEMailAddress(ByVal sEmail As String, Optional ByRef sReason As String = "") As Boolean
        On Error GoTo Err_Proc

        Dim ICount As Short
        Dim ch As String
        Dim sSuffix As String

        'Trim to remove extra space characters fore/aft
        sEmail = Trim(sEmail)

        ICount = 0

        If Len(sEmail) < 8 Then ' Filter shortest possible address
            IsEMailAddress = False
            sReason = "Too short"
            Exit Function
        End If

        If InStr(sEmail, "@") = 0 Then ' Must contain an @
            IsEMailAddress = False
            sReason = "Missing the @"
            Exit Function
        End If

        ' Searching again from just past the first @ finds any second one.
        If InStr(InStr(sEmail, "@") + 1, sEmail, "@") Then ' Must contain only one @
            IsEMailAddress = False
            sReason = "Too many @"
            Exit Function
        End If

        If InStr(sEmail, ".") = 0 Then ' Must contain a .
            IsEMailAddress = False
            sReason = "Missing the period"
            Exit Function
        End If

        ' Compares the positions of the first @ and first period with the start and end of the
        ' string.
        If InStr(sEmail, "@") = 1 Or InStr(sEmail, "@") = Len(sEmail) Or InStr(sEmail, ".") = 1 Or InStr(sEmail, ".") = Len(sEmail) Then
            IsEMailAddress = False ' No .s or @s at begin or end
            sReason = "Invalid format"
            Exit Function
        End If

        Dim i As Short
        For i = 1 To Len(sEmail) ' Test for contiguous letters only
            ch = Mid(sEmail, i, 1) ' Extract the first letter
            ' Letters, digits, @, period, hyphen and underscore pass; anything else, such as "+"
            ' or an inner space, fails.
            If LCase(ch) Like "[a-z]" Or ch = "@" Or ch = "." Or ch = "-" Or ch = "_" Or IsNumeric(ch) Then
                ' It's a letter-number-@-.-_, so get the next one
            Else
                IsEMailAddress = False ' A special character, so exit
                sReason = "Invalid character"
                Exit Function
            End If
        Next i

        'test number of characters after last dot
        'valid endings have between 2-4 characters
        'the digit after a period denotes a valid domain
        'the only valid endings with digit are .ac, .ad and .al
        'some owner of .net domains are using .na which the domain system
        'seems to think translat*    es to namiba and considders valid
        i = 0 'zero error if we don't get characters
        ' From here errors continue to the next statement instead of jumping to Err_Proc.
        On Error Resume Next

        sSuffix = Right(sEmail, 4) 'get last 4 characthers
        'If previous statement had error do not attempt analysis
        If InStr(sSuffix, ".") Then
            If Left(sSuffix, 1) = "." Then
                sSuffix = Right(sSuffix, 3)
            End If
            If Left(Right(sSuffix, 3), 1) = "." Then
                sSuffix = Right(sSuffix, 2)
            End If
            If Left(Right(sSuffix, 2), 1) = "." Then
                sSuffix = Right(sSuffix, 1)
            End If

            If Len(sSuffix) < 2 Then
                IsEMailAddress = False ' cctld must be at least 2 characters
                sReason = "Suffix too short"
                Exit Function
            End If
        End If

        If Len(sSuffix) > 3 Then
            IsEMailAddress = False ' tld cannot be longer than 3 characters
            sReason = "Suffix too long"
            Exit Function
        End If

        sReason = Nothing
        IsEMailAddress = True ' Passed all the tests to get here, so it must be valid

        Exit Function
' Reaching here before any assignment leaves the function's default False and sReason unchanged.
Err_Proc:

    End Function

    ''' <summary>
    ''' Errors are ignored because the socket may already be Nothing after a finished check.
    ''' </summary>
    Public Sub Disconnect()
        On Error Resume Next
        oSMTP.Disconnect()
        oSMTP = Nothing
        oTimer.Enabled = False
        oDns = Nothing
    End Sub

    ''' <summary>
    ''' Removes CRLF pairs only; a lone CR or LF stays. A Nothing argument throws on Length, is
    ''' caught, and adds nothing.
    ''' </summary>
    Private Sub AddToSessionLog(ByRef LogData As String)
        Try
            SessionLog.Add(Replace(LogData, vbCrLf, "", 1, LogData.Length))
        Catch Ex As Exception
            'just ignore errors.
        End Try
    End Sub

#End Region

#End Region

#Region " Events "

    Private Sub oDns_Finished(ByVal RequestID As String, ByVal Message As String, ByVal ErrorOccurred As Boolean) Handles oDns.Finished

        ' Read before the error mode is set, so a failure here is not covered by Resume Next.
        Dim rec As DnsQuery.DnsResponse = oDns.Response
        Dim x As Integer
        On Error Resume Next
        msMxRecords.Clear()

        ' Each MX answer's ToString is used directly as the host name for Connect. The first record
        ' is tried first, and the timer handler moves on through the rest. Other answers, such as
        ' an alias record before the MX records, are passed over.
        ' A failed query leaves no response, and an answer without MX records gives none either.
        If rec IsNot Nothing AndAlso rec.Answers IsNot Nothing AndAlso Array.Exists(rec.Answers, Function(a) a.Type = DnsQuery.QueryType.MX) Then

            For x = 0 To rec.Answers.Length - 1
                If rec.Answers(x).Type = DnsQuery.QueryType.MX Then msMxRecords.Add(rec.Answers(x).ToString)
            Next
            ' Starts the timeout budget and host index fresh for the first host.
            miDnsRetrys = 0
            miMxRecIndex = 0
            miTimeOut = 0

            oTimer.Enabled = True
            ' A new socket, since the previous check's result may have set oSMTP to Nothing.
            oSMTP = New SDSocket

            msMXServer = msMxRecords(0)
            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, "Connecting to: " & msMxRecords(0))
            AddToSessionLog("Connecting to: " & msMxRecords(0))
            ' Set before Connect: DataArrived may handle the greeting on the socket's thread
            ' before Connect returns.
            iCommandID = SMTPCommands.ConnectOK
            oSMTP.Connect(msMxRecords(0), miPort)

            Exit Sub
        Else
            If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, "No DNS records found")
            AddToSessionLog("No DNS records found")
            ' No timer is started and no socket opened, so this event is the last word for the
            ' check.
            RaiseEvent AddressValidated(False, ERROR_CODE.INVALID_HOST_NAME, ThreadIndex)
        End If
    End Sub

    ''' <summary>
    ''' Runs once a second while enabled. E.g. with ServerTO 5, ticks 1 to 5 pass, and tick 6 gives
    ''' 6 &gt; 5 and ends the wait on this host.
    ''' </summary>
    Private Sub oTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles oTimer.Elapsed

        On Error GoTo Err_Proc

        miTimeOut = miTimeOut + 1

        If miTimeOut > miServerTO Then
            oTimer.Enabled = False
            miTimeOut = 0

            ' True when the host just tried is the last one; with two hosts, the first timeout
            ' moves from index 0 to 1 and the second reports SERVER_TIMED_OUT.
            If msMxRecords.Count - 1 = miMxRecIndex Then
                AddToSessionLog(msServerLog)
                RaiseEvent AddressValidated(False, ERROR_CODE.SERVER_TIMED_OUT, ThreadIndex)
                If mbShowRealTimeServerLog Then RaiseEvent ServerLog(True, msServerLog)
                ' The socket is disconnected but the reference is kept.
                oSMTP.Disconnect()
            Else
                miMxRecIndex = miMxRecIndex + 1

                If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, "Connecting to: " & msMxRecords(miMxRecIndex))
                AddToSessionLog("Connecting to: " & msMxRecords(miMxRecIndex))
                oTimer.Enabled = True
                iCommandID = SMTPCommands.ConnectOK
                ' The same socket object is closed and reconnected to the next host, with
                ' iCommandID reset first so the new greeting is handled as ConnectOK.
                oSMTP.Disconnect()
                oSMTP.Connect(msMxRecords(miMxRecIndex), miPort)
            End If
        End If

        Exit Sub

Err_Proc:

        mstrResponse = ""
        oTimer.Enabled = False
        miStep = 0
        RaiseEvent DebugErrors(Err.Description, "oTimer_Timer")
        oSMTP.Disconnect()

    End Sub

    ''' <summary>
    ''' Entry point for every server reply; the whole of aData is treated as one reply.
    ''' </summary>
    Private Sub oSMTP_DataArrived(ByVal aSender As SDSocket, ByVal aData As String) Handles oSMTP.DataArrived

        On Error GoTo ErrHandler
        'Reset the timer.
        oTimer.Enabled = False
        ' Stops the timer and clears the count so that, once mSendMail re-arms it, the wait for
        ' the next reply starts from zero; final steps leave it stopped.
        miTimeOut = 0

        mstrResponse = aData
        If mbShowRealTimeServerLog Then RaiseEvent ServerLog(False, mstrResponse)
        AddToSessionLog(mstrResponse)
        ' mSendMail judges the reply and sends the next command or ends the check.
        mSendMail()

        Exit Sub

ErrHandler:

        RaiseEvent DebugErrors(Err.Description, "oSMTP_DataArrival")

        oSMTP.Disconnect()
        mstrResponse = ""
        oTimer.Enabled = False
        miStep = 0

    End Sub

#End Region

End Class
