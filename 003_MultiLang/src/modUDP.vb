' Counts concurrent users of the same license on the local network over UDP multicast.
' InitializeAndLogOn joins the multicast group, starts one listener thread and announces this host
' with a REQUEST_UPDATE message. Messages are ASCII, separated by "|", with fields in enumParts
' order: command, logon date, logon time, license key, host name. The listener records peers that
' send the same license key in LoggedOnUsers, answers other hosts' requests and removes hosts that
' log off. A one-shot timer fires five seconds after logon and clears IsLicensed when more peers
' than licenses were seen. AddInSettings must be set before logon.
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Module modUDP

    ''' <summary>
    ''' One entry per sender IP address, replaced with an empty list on each logon. If this host
    ''' receives its own multicast request, it is added like any peer but gets no reply.
    ''' </summary>
    Public LoggedOnUsers As ArrayList

    ''' <summary>
    ''' Char array form of the field separator, as String.Split requires.
    ''' </summary>
    Private Delimiters As Char() = {aclPDU_PARAM_SEPARATOR}

    Private m_Client As UdpClient
    Private m_Port As Integer
    Private m_MyLogonDate As String
    Private m_MyLogonTime As String
    Private m_Timer As System.Threading.Timer
    Private m_szHostName As String
    Private m_GroupAddress As IPAddress
    Private m_LocalHost As IPHostEntry
    Private m_RemoteEP As IPEndPoint

    Private Enum enumParts As Integer
        epCOMMAND = 0
        epLOGON_DATE = 1
        epLOGON_TIME = 2
        epLICENSE_KEY = 3
        epHOST_NAME = 4
    End Enum

    Private Const aclPDU_PARAM_SEPARATOR As Char = "|"
    Private Const aclPDU_COMMAND_REQUEST_LOGOFF As String = "LOGOFF"
    Private Const aclPDU_COMMAND_REQUEST_UPDATE As String = "REQUEST_UPDATE"
    Private Const aclPDU_COMMAND_REPLY_UPDATE As String = "REPLY_UPDATE"

    ''' <summary>
    ''' The client, group membership and listener thread are created only while m_Client is Nothing;
    ''' later calls reuse them but still clear the list, announce again and restart the timer.
    ''' </summary>
    Sub InitializeAndLogOn(Optional ByVal Port As Integer = 1261)
        m_Port = Port
        m_MyLogonDate = Now.ToShortDateString
        m_MyLogonTime = Now.ToShortTimeString
        m_szHostName = Dns.GetHostName()
        ' The resolved local addresses are used later to recognise packets this host sent itself.
        m_LocalHost = Dns.GetHostByName(m_szHostName)
        Try
            If m_Client Is Nothing Then
                m_Client = New UdpClient(Port)
                m_GroupAddress = IPAddress.Parse("224.0.0.1")
                m_Client.JoinMulticastGroup(m_GroupAddress)
                m_RemoteEP = New System.Net.IPEndPoint(m_GroupAddress, m_Port)
                Dim LtThread As Thread = New Thread(AddressOf ListenerThreadMain)
                LtThread.Start()
            End If

            ' User-Liste l√∂schen
            LoggedOnUsers = New ArrayList()

            SendData(aclPDU_COMMAND_REQUEST_UPDATE, m_MyLogonDate, m_MyLogonTime, AddInSettings.LicenseKey, m_LocalHost.HostName)
            ' A due time of 5000 ms with an infinite period fires once, which gives peers five
            ' seconds to reply before the count is checked.
            m_Timer = New System.Threading.Timer(AddressOf TimerMethod, Nothing, 5000, Timeout.Infinite)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closing the client makes the listener's blocking Receive throw, which ends its loop through
    ''' the empty Catch. Setting the field to Nothing lets a later logon create a new client.
    ''' </summary>
    Sub TerminateAndLogOff()
        If Not m_Client Is Nothing Then
            m_Client.Close()
            m_Client = Nothing
        End If
    End Sub

    Private Sub SendData(ByVal ParamArray strParts As String())

        Dim count As Integer
        ' For example "REQUEST_UPDATE|date|time|key|host", with fields in enumParts order.
        Dim strMsg As String = String.Join(aclPDU_PARAM_SEPARATOR, strParts)
        ' The buffer is one byte longer than the text; only the number of bytes actually encoded
        ' is sent.
        Dim SendBuf As Byte() = New Byte(strMsg.Length) {}

        'convert the send string to Byte[]
        Dim Enc As Encoding = Encoding.ASCII
        ' ASCII writes one byte per character and replaces non-ASCII characters with "?".
        Dim used As Integer = Enc.GetBytes(strMsg.ToCharArray(), 0, strMsg.Length, SendBuf, 0)
        count = m_Client.Send(SendBuf, used, m_RemoteEP)
    End Sub

    Private Sub ListenerThreadMain()
        Dim Enc As Encoding
        Dim RecvBuf As Byte()
        Dim strMsg As String
        Dim astrParts As String()
        Dim RemoteIpEndPoint As IPEndPoint

        Try
            'initialize the encoding for bytes-to-Unicode conversion
            Enc = Encoding.ASCII

            'listening loop
            Do
                'process the next packet
                RecvBuf = m_Client.Receive(RemoteIpEndPoint)
                strMsg = Enc.GetString(RecvBuf)

                'check for a termination request
                astrParts = strMsg.Split(Delimiters)
                ' Needs at least four fields and a license key equal to this add-in's, so
                ' installations with other keys are never counted.
                If astrParts.Length > 3 AndAlso astrParts(enumParts.epLICENSE_KEY) = AddInSettings.LicenseKey Then
                    Select Case astrParts(enumParts.epCOMMAND)
                        Case aclPDU_COMMAND_REQUEST_LOGOFF
                            ' A LOGOFF needs only four fields; the entry is removed by the
                            ' sender's IP, and an unknown IP is ignored.
                            RemoveUser(RemoteIpEndPoint.Address.ToString)

                        Case aclPDU_COMMAND_REPLY_UPDATE
                            ' Replies need the host name field as well, so a reply with fewer than
                            ' five fields is dropped.
                            If astrParts.Length > enumParts.epHOST_NAME Then
                                Dim User As clsLoggedOnUser
                                User = AddUser(RemoteIpEndPoint.Address.ToString)
                                User.LogOnDate = astrParts(enumParts.epLOGON_DATE)
                                User.LogOnTime = astrParts(enumParts.epLOGON_TIME)
                                User.HostName = astrParts(enumParts.epHOST_NAME)
                            End If

                        Case aclPDU_COMMAND_REQUEST_UPDATE
                            If astrParts.Length > enumParts.epHOST_NAME Then
                                Dim User As clsLoggedOnUser
                                User = AddUser(RemoteIpEndPoint.Address.ToString)
                                User.LogOnDate = astrParts(enumParts.epLOGON_DATE)
                                User.LogOnTime = astrParts(enumParts.epLOGON_TIME)
                                User.HostName = astrParts(enumParts.epHOST_NAME)

                                ' Prevents this host from answering its own announcement; other
                                ' hosts are answered so the newcomer learns about them.
                                Dim bEqualsLocal As Boolean = False
                                For Each RemoteIpAddr As IPAddress In m_LocalHost.AddressList
                                    If RemoteIpAddr.Equals(RemoteIpEndPoint.Address) Then
                                        bEqualsLocal = True
                                        Exit For
                                    End If
                                Next
                                If Not bEqualsLocal Then
                                    SendData(aclPDU_COMMAND_REPLY_UPDATE, m_MyLogonDate, m_MyLogonTime, AddInSettings.LicenseKey, m_LocalHost.HostName)
                                End If
                            End If

                        Case Else
                            ' unbekannter Command, ignorieren
                    End Select

                End If
            Loop
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs once on a thread-pool thread and compares the collected peers with mLicenseCount from
    ''' modLicenseCalc. The message is built from localized pieces, and "s" is added when a count is
    ''' above 1. With 1 license and 2 users it reads "You have 1 license ... 2 concurrent users have
    ''' been detected."
    ''' </summary>
    Private Sub TimerMethod(ByVal state As Object)
        Try
            If LoggedOnUsers.Count > mLicenseCount Then
                clsMessage.ShowMessage( _
                    MLString.ml_string(349, "You have ") + mLicenseCount.ToString + MLString.ml_string(298, " license") + CStr(IIf(mLicenseCount > 1, MLString.ml_string(299, "s"), "")) + _
                    MLString.ml_string(350, " for the Multi-Language Add-In.") + vbNewLine + _
                    LoggedOnUsers.Count.ToString + MLString.ml_string(351, " concurrent user") + CStr(IIf(LoggedOnUsers.Count > 1, MLString.ml_string(299, "s"), "")) + _
                    MLString.ml_string(352, " have been detected."), _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning _
                )
                IsLicensed = False
            End If
        Catch ex As Exception
            ' Errors are shown in a dialog instead of being thrown, because an exception here
            ' would happen on the timer thread.
            Dim objFrmError As New frmError()
            objFrmError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Linear search by exact IP string; returns Nothing when no entry matches.
    ''' </summary>
    Private Function FindUser(ByVal strIPAddr As String) As clsLoggedOnUser
        For Each User As clsLoggedOnUser In modUDP.LoggedOnUsers
            If User.IpAddress.Equals(strIPAddr) Then
                Return User
            End If
        Next
        FindUser = Nothing
    End Function

    ''' <summary>
    ''' Finds the entry or creates one, so repeated messages from the same IP update a single entry
    ''' instead of adding duplicates.
    ''' </summary>
    Private Function AddUser(ByVal strIPAddr As String) As clsLoggedOnUser
        Dim User As clsLoggedOnUser = FindUser(strIPAddr)
        If User Is Nothing Then
            User = New clsLoggedOnUser()
            User.IpAddress = strIPAddr
            modUDP.LoggedOnUsers.Add(User)
        End If
        Return User
    End Function

    Private Sub RemoveUser(ByVal strIPAddr As String)
        Dim User As clsLoggedOnUser = FindUser(strIPAddr)
        If Not User Is Nothing Then
            modUDP.LoggedOnUsers.Remove(User)
        End If
    End Sub

End Module

''' <summary>
''' Holds the fields from a peer's message as received, with the IP address as the key used by
''' FindUser.
''' </summary>
Class clsLoggedOnUser
    Public IpAddress As String
    Public LogOnDate As String
    Public LogOnTime As String
    Public HostName As String
End Class
