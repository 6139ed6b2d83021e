' Keeps a list of network peers, each a name, an address and an enabled flag, loaded from and
' saved to the registry's Net section as entries IP0, IP1, … plus a count IPnr, each entry being a
' braced string that RowIP parses and produces. refreshIpStatus splits each enabled address into
' host and port and resolves host names through DNS, filling each row's resolved address and
' status. The flag is cleared by each read and set by each refresh.
Imports System.Net
Imports System.Text.RegularExpressions

Public Class clientList
    Private myListIP As List(Of RowIP)
    Private myIpFlag As Boolean
    Public Sub New()
        myIpFlag = False
    End Sub
    Public Function readIpList() As List(Of RowIP)
        Log.logMsg(MessageType.Normal, "NET: create client list.")
        ' With no stored count one entry is read, and a missing entry falls back to a localhost
        ' row.
        Dim nr As Short = reg.registryRead("Net", "IPnr", 1)
        myListIP = New List(Of RowIP)
        Dim str As String
        For i As Short = 0 To nr - 1
            str = reg.registryRead("Net", "IP" & i.ToString, "{localhost}{127.0.0.1}{False}")
            Log.logMsg(MessageType.Normal, "NET: IP" & i.ToString & " [" & str & "].")
            myListIP.Add(New RowIP(str))
        Next

        myIpFlag = False
        Return myListIP

    End Function
    Public Sub saveIpList()
        Dim i As Short = 0
        Log.logTitle("Save UDP Client list")
        ' Removes each old entry up to the stored count, inclusive, before writing, so a list that
        ' shrank leaves no stale entries; e.g. a stored count of 5 with 3 rows now deletes
        ' IP0–IP5, writes IP0–IP2 and stores 3.
        For i = 0 To reg.registryRead("Net", "IPnr", 2)
            reg.registryDelete("Net", "IP" & i.ToString)
        Next

        Dim str As String
        For i = 0 To myListIP.Count - 1
            str = myListIP.Item(i).toList

            reg.registryWrite("Net", "IP" & i.ToString, str)
            Log.logMsg(MessageType.Normal, "NET: IP" & i.ToString & " [" & str & "].")
        Next

        reg.registryWrite("Net", "IPnr", myListIP.Count)
    End Sub

    Public Sub addIpRow()
        ' The name comes from the current count, so after a deletion it can repeat an existing
        ' row's name.
        Dim name As String = "IP" & myListIP.Count.ToString

        myListIP.Add(New RowIP(name, "0.0.0.0", False))
        Log.logMsg(MessageType.Normal, "NET: add new row [" & name & "].")
    End Sub
    Public Sub deleteIpRow(ByVal index As Short)
        Log.logMsg(MessageType.Normal, "NET: delete row IP" & index.ToString & " [" & myListIP.Item(index).Name & "].")
        myListIP.Remove(myListIP.Item(index))
    End Sub
    Public Function readIpRow(ByVal index As Short) As RowIP
        Return myListIP.Item(index)
    End Function


    Public Sub refreshIpStatus(ByVal defaultUDPport As String)
        Log.logMsg(MessageType.Normal, "SWR: refresh DNS status, default UDP port [" + defaultUDPport + "].")
        Dim ip, s As String
        Dim separator(1) As Char
        separator(0) = ":"
        For Each row As RowIP In myListIP
            If row.Enabled Then

                Dim s1() As String = row.IP.Split(separator)
                ' Exactly one colon means host:port, e.g. "example.com:5000" gives host
                ' example.com and port 5000; no colon, or several as in an IPv6 address, keeps the
                ' whole text as host with the default port.
                If s1.Count = 2 Then
                    ip = s1(0)
                    row.Port = s1(1)
                Else
                    ip = row.IP
                    row.Port = defaultUDPport
                End If

                ' Dotted IPv4 text is taken as already resolved; anything else goes to DNS and the
                ' first returned address is used.
                If Not IsValidIP(ip) Then
                    Try
                        Dim hostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(ip)
                        Dim addList() As IPAddress = hostEntry.AddressList
                        s = addList(0).ToString

                        row.Resolved = s
                        row.Status = "ok"
                        Log.logMsg(MessageType.Normal, "SWR: DNS resolved [" & row.Name & "][" & row.IP & ":" & row.Port & "].")
                    Catch ex As Exception
                        ' Any lookup failure, including an empty address list, leaves the error
                        ' text as status and clears port and resolved address.
                        Log.logMsg(MessageType.Normal, "SWR: NOT resolved [" & row.Name & "][" & row.IP & ":" & row.Port & "] [" & ex.Message & "].")
                        row.Status = ex.Message
                        row.Port = ""
                        row.Resolved = ""
                        s = "0.0.0.0"
                    End Try

                Else
                    row.Status = "OK"
                    row.Resolved = ip

                End If
            Else
                row.Status = ""
                row.Port = ""
                row.Resolved = ""
            End If
        Next
        myIpFlag = True
    End Sub
    Public Function IsValidIP(ByVal addr As String) As Boolean
        ' create our match pattern
        Dim pattern As String = ("^([1-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])(\." & "([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){3}$")
        ' create our Regular Expression object
        Dim check As New Regex(pattern)
        ' boolean variable to hold the status
        Dim valid As Boolean = False
        ' check to make sure an ip address was provided
        If (addr = "") Then
            ' no address provided so return false
            valid = False
        Else
            ' address provided so use the IsMatch Method
            ' of the Regular Expression object
            valid = check.IsMatch(addr, 0)
        End If
        ' return the results
        Return valid
    End Function

    Public ReadOnly Property IPlist() As List(Of RowIP)
        Get
            Return myListIP
        End Get
    End Property

    Public Property IPlistFlag() As Boolean
        Get
            Return myIpFlag
        End Get
        Set(ByVal value As Boolean)
            myIpFlag = value
        End Set
    End Property


End Class

''' <summary>
''' Only name, address and enabled flag are persisted through toList and the string constructor;
''' port, resolved address and status are filled by refreshIpStatus.
''' </summary>
Public Class RowIP
    Private _name As String
    Private _IP As String
    Private _Enabled As String
    Private _resolved As String
    Private _port As String
    Private _status As String

    Public Sub New(ByVal name As String, ByVal IP As String, ByVal Enabled As Boolean)
        _name = name
        _IP = IP
        _Enabled = Enabled
        _status = Status
    End Sub

    Public Sub New(ByVal str As String)
        Dim delimiterChar(3) As Char
        Dim words() As String = Nothing
        delimiterChar(0) = "{"
        delimiterChar(1) = "}"
        delimiterChar(2) = ","
        words = str.Split(delimiterChar)
        Try
            _name = words(1)
            _IP = words(3)
            _Enabled = Convert.ToBoolean(words(5))
        Catch ex As Exception
            ' A string with too few parts, or a flag other than True or False, falls back to a
            ' disabled row named IP at 0.0.0.0.
            _name = "IP"
            _IP = "0.0.0.0"
            _Enabled = False
        End Try
    End Sub

    Public Function toList() As String
        ' Produces the braced form the string constructor parses, with the flag written as True or
        ' False.
        toList = "{" & _name & "}{" & _IP & "}{" & _Enabled & "}"
    End Function


    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property IP() As String
        Get
            Return _IP
        End Get
        Set(ByVal value As String)
            _IP = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal value As Boolean)
            _Enabled = value
        End Set
    End Property

    Public Property Resolved() As String
        Get
            Return _resolved
        End Get
        Set(ByVal value As String)
            _resolved = value
        End Set
    End Property

    Public Property Port() As String
        Get
            Return _port
        End Get
        Set(ByVal value As String)
            _port = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            _status = value
        End Set
    End Property

End Class
