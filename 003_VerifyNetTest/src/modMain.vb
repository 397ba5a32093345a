' Holds the shared helpers: the registration globals, settings readers for the
' PowerEmailVerifier\Settings registry section, email extraction and syntax checks, a line counter
' and DNS server lookups. CheckRegistration fills gbRegStatus and gCompanyName, which Program.Main
' reads right after calling it. GetEmailFromMailListRecord depends on IsEMailAddress to decide
' which piece of a record is the address. Option Compare Text makes the string =, Like and default
' InStr comparisons in this module ignore case.
Option Compare Text

Module modMain

    Public gbRegStatus As Boolean
    Public gCompanyName As String

    Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    Declare Function LockWindowUpdate Lib "User32" Alias "LockWindowUpdate" (ByVal hwndLock As IntPtr) As Integer

    Public fProgress As frmProgress

    Sub CheckRegistration()
        On Error Resume Next

        Dim tsUserKey As String

        tsUserKey = GetSetting("PowerEmailVerifier", "Settings", "RegKey", "")

        ' Under Option Compare Text this key match ignores case.
        If tsUserKey = "REGISTRATION-KEY-PLACEHOLDER" Then
            gbRegStatus = True
            ' The customer name is read only when the key matches, so otherwise gCompanyName keeps
            ' whatever value it already had.
            gCompanyName = GetSetting("PowerEmailVerifier", "Settings", "CustName", "")
        Else
            gbRegStatus = False
        End If

    End Sub

    ''' <summary>
    ''' Tries shapes in a fixed order: the whole record, an address in angle brackets, name
    ''' &lt;address&gt;, quoted forms, and finally a plain split on spaces. It returns the first
    ''' piece that IsEMailAddress accepts, or "" if none passes.
    ''' </summary>
    Function GetEmailFromMailListRecord(ByVal sRecord As String) As String
        On Error Resume Next
        Dim i As Short
        Dim x() As String
        Dim tsEmail As String
        Dim tsReason As String

        tsEmail = sRecord
        tsReason = ""

        If IsEMailAddress(tsEmail, tsReason) Then
            GetEmailFromMailListRecord = sRecord
            Exit Function
        End If

        If Left(sRecord, 1) = "<" And Right(sRecord, 1) = ">" Then
            tsEmail = Mid(sRecord, 2, Len(sRecord) - 2)
            If IsEMailAddress(tsEmail, tsReason) Then
                GetEmailFromMailListRecord = tsEmail
            Else
                GetEmailFromMailListRecord = ""
            End If
            Exit Function
        ElseIf sRecord Like "*<*@*>" Then
            x = Split(Replace(sRecord, ">", "", 1, Len(sRecord), vbTextCompare), "<")
            For i = 0 To UBound(x)

                tsEmail = x(i)
                tsReason = ""

                If IsEMailAddress(tsEmail, tsReason) Then
                    GetEmailFromMailListRecord = x(i)
                    Exit Function
                End If

            Next
        ElseIf sRecord Like """*""*<*@*>" Then
            x = Split(Replace(sRecord, ">", "", 1, Len(sRecord), vbTextCompare), "<")
            For i = 0 To UBound(x)

                tsEmail = x(i)
                tsReason = ""

                If IsEMailAddress(tsEmail, tsReason) Then
                    GetEmailFromMailListRecord = x(i)
                    Exit Function
                End If

            Next
        ElseIf sRecord Like """*"" *@*" Then
            x = Split(sRecord, """")
            For i = 0 To UBound(x)

                tsEmail = Trim(x(i))
                tsReason = ""

                If IsEMailAddress(tsEmail, tsReason) Then
                    GetEmailFromMailListRecord = Trim(x(i))
                    Exit Function
                End If

            Next
        ElseIf sRecord Like """* *""" Then
            ' Only the closing quote is cut off before the split on spaces, so the first token
            ' keeps its leading quote and fails the character check.
            x = Split(Mid(sRecord, 1, Len(sRecord) - 1), " ")
            For i = 0 To UBound(x)

                tsEmail = Trim(x(i))
                tsReason = ""

                If IsEMailAddress(tsEmail, tsReason) Then
                    GetEmailFromMailListRecord = Trim(x(i))
                    Exit Function
                End If

            Next
        ElseIf sRecord Like "'* *'" Then
            x = Split(Mid(sRecord, 1, Len(sRecord) - 1), " ")
            For i = 0 To UBound(x)

                tsEmail = Trim(x(i))
                tsReason = ""

                If IsEMailAddress(tsEmail, tsReason) Then
                    GetEmailFromMailListRecord = Trim(x(i))
                    Exit Function
                End If

            Next
        End If

        ' This fallback is reached whenever no branch above returned, including when a pattern
        ' matched but none of its pieces passed.
        x = Split(sRecord, " ")
        For i = 0 To UBound(x)

            tsEmail = Trim(x(i))
            tsReason = ""

            If IsEMailAddress(tsEmail, tsReason) Then
                GetEmailFromMailListRecord = Trim(x(i))
                Exit Function
            End If

        Next

        GetEmailFromMailListRecord = ""

    End Function

    ''' <summary>
    ''' Checks run in order, and each returns False with its own reason: length at least 8 after
    ''' trimming, exactly one @, a period present, allowed characters only, and a final suffix of 2
    ''' or 3 characters. sReason becomes Nothing on success.
    ''' </summary>
    Public Function IsEMailAddress(ByVal sEmail As String, Optional ByRef sReason As String = "") As Boolean

        On Error GoTo ErrorHandler

        Dim tsChar As String
        Dim tsSuffix As String
        Dim j As Short

        tsSuffix = ""
        sEmail = Trim(sEmail)
        If Len(sEmail) < 8 Then
            IsEMailAddress = False
            sReason = "Too short"
            Exit Function
        End If
        If InStr(sEmail, "@") = 0 Then
            IsEMailAddress = False
            sReason = "Missing the @"
            Exit Function
        End If
        ' The search resumes just after the first @, so any nonzero position means a second @
        ' exists.
        If InStr(InStr(sEmail, "@") + 1, sEmail, "@") Then
            IsEMailAddress = False
            sReason = "Too many @"
            Exit Function
        End If
        If InStr(sEmail, ".") = 0 Then
            IsEMailAddress = False
            sReason = "Missing the period"
            Exit Function
        End If
        ' Only the first @ and the first period are checked against the ends of the string.
        If InStr(sEmail, "@") = 1 Or InStr(sEmail, "@") = Len(sEmail) Or InStr(sEmail, ".") = 1 Or InStr(sEmail, ".") = Len(sEmail) Then
            IsEMailAddress = False
            sReason = "Invalid format"
            Exit Function
        End If

        For j = 1 To Len(sEmail)
            tsChar = Mid(sEmail, j, 1)
            If Not (LCase(tsChar) Like "[a-z]" Or tsChar = "@" Or tsChar = "." Or tsChar = "-" Or tsChar = "_" Or IsNumeric(tsChar)) Then
                IsEMailAddress = False
                sReason = "Invalid character"
                Exit Function
            End If
        Next

        j = 0
        On Error Resume Next
        ' The last four characters are cut back past their last period. For example, ".com"
        ' becomes "com", and "o.uk" becomes "uk" via ".uk". "ef.g" ends as "g" and fails as too
        ' short.
        tsSuffix = Right(sEmail, 4)

        If (InStr(tsSuffix, ".")) Then
            If Left(tsSuffix, 1) = "." Then tsSuffix = Right(tsSuffix, 3)
            If Left(Right(tsSuffix, 3), 1) = "." Then tsSuffix = Right(tsSuffix, 2)
            If Left(Right(tsSuffix, 2), 1) = "." Then tsSuffix = Right(tsSuffix, 1)

            If Len(tsSuffix) < 2 Then
                IsEMailAddress = False
                sReason = "Suffix too short"
                Exit Function
            End If
        End If

        ' This also rejects endings with no period among the last four characters, such as "info".
        If Len(tsSuffix) > 3 Then
            IsEMailAddress = False
            sReason = "Suffix too long"
            Exit Function
        End If

        sReason = Nothing
        IsEMailAddress = True
        Exit Function

ErrorHandler:
    End Function

    ''' <summary>
    ''' When AutoDetect is "yes" in any case, it returns AutoDnsServer, which is empty if unset.
    ''' Otherwise it returns AltDnsServer, falling back to DnsQuery.GetDefaultNS().
    ''' </summary>
    Function GetDnsServer() As String
        On Error Resume Next

        Dim loCls As DnsQuery
        Dim tsTemp As String

        loCls = New DnsQuery
        tsTemp = loCls.GetDefaultNS()
        If GetSetting("PowerEmailVerifier", "Settings", "AutoDetect", "no") = "yes" Then
            GetDnsServer = GetSetting("PowerEmailVerifier", "Settings", "AutoDnsServer", "")
        Else
            GetDnsServer = GetSetting("PowerEmailVerifier", "Settings", "AltDnsServer", tsTemp)
        End If
    End Function

    Function GetDnsTOSetting() As Long
        On Error Resume Next

        Dim tsTimeout As String

        tsTimeout = GetSetting("PowerEmailVerifier", "Settings", "TimeOut", "5")

        ' Val reads only the leading number, so "12abc" gives 12 and non-numeric text gives 0. The
        ' default is 5.
        GetDnsTOSetting = Val(tsTimeout)
    End Function

    Function GetSmtpTOSetting() As Long
        On Error Resume Next

        Dim tsTimeout As String

        tsTimeout = GetSetting("PowerEmailVerifier", "Settings", "SmtpTo", "30")

        ' The same Val parsing applies here, with a default of 30.
        GetSmtpTOSetting = Val(tsTimeout)
    End Function

    Function GetTempFilePath() As String
        On Error Resume Next

        If GetSetting("PowerEmailVerifier", "Settings", "TempPath", "") = "" Then
            ' An unset or empty TempPath falls back to tempemails.txt beside the executable.
            GetTempFilePath = Application.StartupPath & "\tempemails.txt"
        Else
            GetTempFilePath = GetSetting("PowerEmailVerifier", "Settings", "TempPath", "")
        End If

    End Function

    ''' <summary>
    ''' Counts lines by reading until Peek returns -1. A missing file, an empty file or a caught
    ''' exception all yield 0, and a final line without a newline still counts.
    ''' </summary>
    Function GetRecordCount(ByVal sFileName As String) As Long

        Dim intLineCount As Long

        If System.IO.File.Exists(sFileName) = False Then
            GetRecordCount = 0
            Exit Function
        End If

        Try
            Dim SR As System.IO.StreamReader
            SR = New System.IO.StreamReader(sFileName, False)
            Do While SR.Peek <> -1
                SR.ReadLine()
                intLineCount = intLineCount + 1
            Loop
            SR.Close()
            GetRecordCount = intLineCount
        Catch oError As Exception

        End Try

    End Function

    Function GetDnsAddress() As String
        On Error Resume Next

        Dim lsDnsArray As System.Collections.ArrayList
        Dim gp As GetNetworkParameters
        Dim i As Short
        Dim tsTempDNS As String

        gp = New GetNetworkParameters
        lsDnsArray = New System.Collections.ArrayList
        tsTempDNS = ""

        ' The list returned here replaces the one created above.
        lsDnsArray = gp.GetDnsServers()

        ' Returns the first server whose text is non-empty, or "" when the list has none.
        For i = 0 To lsDnsArray.Count - 1
            tsTempDNS = lsDnsArray.Item(i).ToString

            If tsTempDNS <> "" Then
                Exit For
            End If

        Next i

        GetDnsAddress = tsTempDNS

    End Function

End Module
