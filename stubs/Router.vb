' Stand-in for a MikroTik router running RouterOS, so that MikroTikAid can be run and tested on a
' machine with no router. It is written from the program's own commands and RouterOS's documented
' behaviour: it holds the state the program reads and changes, and answers from that state.

Imports System.IO
Imports System.Web.Script.Serialization

''' <summary>
''' An access point on the air, heard by wlan1's scan and joined when wlan1's settings match it.
''' Without Dhcp it gives the DHCP client no address or gateway.
''' </summary>
Public Class AccessPoint
    Public Property Band As String
    Public Property Mac As String
    Public Property Ssid As String
    Public Property Channel As String
    Public Property Signal As Integer
    Public Property Snr As Integer
    Public Property Key As String = ""
    Public Property Dhcp As Boolean = True
End Class

''' <summary>
''' The answer to one command: the items it gives, or the error it fails with.
''' </summary>
Public Class Reply
    Public Items As New List(Of Dictionary(Of String, String))
    Public [Error] As String = ""

    Public Shared Function Fail(message As String) As Reply
        Return New Reply With {.Error = message}
    End Function
End Class

''' <summary>
''' The router's state. Each menu (such as "ip firewall nat") is a list of items; a menu of
''' settings (such as "ip dns") holds one item. Commands come from the console and the API alike,
''' as a menu, a verb, the item named and the values given.
''' </summary>
Public Class Router
    Public User As String = "admin"
    Public Password As String = ""
    Public Address As String = "127.0.0.1"
    Public Airwaves As New List(Of AccessPoint)
    Public Menus As New Dictionary(Of String, List(Of Dictionary(Of String, String)))

    Private ReadOnly m_Settings As String() = {"interface wireless security-profiles", "ip dns", "system health"}
    Private m_NextId As Integer = 1
    Private m_Joined As AccessPoint
    Private m_JoinedTime As Date
    Private m_EnabledTime As Date
    Private m_Random As New Random

    Public Sub New(Optional version As String = "6.48.1")
        Add("interface wireless", "name=wlan1", "disabled=true", "mode=station", "band=2ghz-b/g/n", "ssid=MikroTik",
            "mac-address=6C:3B:6B:12:34:56", "channel-width=20mhz", "wireless-protocol=any", "distance=dynamic",
            "station-roaming=disabled", "tx-power-mode=default", "tx-power=17", "frequency-mode=regulatory-domain",
            "country=etsi", "antenna-gain=0", "scan-list=default", "default-authentication=yes")
        Add("interface wireless security-profiles", "name=default", "mode=none", "authentication-types=",
            "unicast-ciphers=aes-ccm", "group-ciphers=aes-ccm", "wpa-pre-shared-key=", "wpa2-pre-shared-key=")
        Add("interface wireless connect-list")
        Add("interface pptp-client")
        Add("interface sstp-client")
        Add("ip dns", "servers=", "dynamic-servers=", "allow-remote-requests=no")
        Add("ip pool", "name=dhcp", "ranges=127.0.1.10-127.0.1.254")
        Add("ip dhcp-server network", "address=127.0.1.0/24", "gateway=127.0.1.1", "dns-server=")
        Add("ip firewall nat")
        Add("ip firewall mangle")
        Add("ip route")
        Add("system package", "name=system", "version=" & version)
        Add("system health", "voltage=24.1", "temperature=37")
        Add("log")
        Airwaves.Add(New AccessPoint With {.Band = "2ghz", .Mac = "6C:3B:6B:A0:00:01", .Ssid = "Harbour Free", .Channel = "2412/20/gn", .Signal = -58, .Snr = 40})
        Airwaves.Add(New AccessPoint With {.Band = "2ghz", .Mac = "28:F0:76:A0:00:02", .Ssid = "Marina Guest", .Channel = "2437/20/gn", .Signal = -67, .Snr = 31, .Key = "marina2024"})
        Airwaves.Add(New AccessPoint With {.Band = "2ghz", .Mac = "50:6F:9A:A0:00:03", .Ssid = "Cafe Open", .Channel = "2462/20/g", .Signal = -79, .Snr = 19})
        Airwaves.Add(New AccessPoint With {.Band = "5ghz", .Mac = "6C:3B:6B:B0:00:01", .Ssid = "Harbour Free", .Channel = "5180/20/ac", .Signal = -63, .Snr = 35})
        Airwaves.Add(New AccessPoint With {.Band = "5ghz", .Mac = "28:F0:76:B0:00:02", .Ssid = "Yacht Club", .Channel = "5240/20/ac", .Signal = -71, .Snr = 27, .Key = "clubpass99"})
        Log("system,info", "router started")
    End Sub

    ''' <summary>
    ''' Replaces the airwaves with the access points of a JSON file: a list of objects with Band,
    ''' Mac, Ssid, Channel, Signal, Snr, Key and Dhcp.
    ''' </summary>
    Public Sub LoadAirwaves(fileName As String)
        Airwaves = New JavaScriptSerializer().Deserialize(Of List(Of AccessPoint))(File.ReadAllText(fileName))
    End Sub

    Public ReadOnly Property Wireless As Dictionary(Of String, String)
        Get
            Return Menus("interface wireless")(0)
        End Get
    End Property

    Private Function Add(menu As String, ParamArray values() As String) As Dictionary(Of String, String)
        If Not Menus.ContainsKey(menu) Then Menus(menu) = New List(Of Dictionary(Of String, String))
        If values.Length = 0 Then Return Nothing
        Dim item As New Dictionary(Of String, String) From {{".id", "*" & Hex(m_NextId)}}
        m_NextId += 1
        For Each value As String In values
            item(value.Substring(0, value.IndexOf("="))) = value.Substring(value.IndexOf("=") + 1)
        Next
        Menus(menu).Add(item)
        Return item
    End Function

    Private Sub Log(topics As String, message As String)
        Add("log", "time=" & Now.ToString("HH:mm:ss"), "topics=" & topics, "message=" & message)
    End Sub

    ''' <summary>
    ''' The access point wlan1 has joined, the strongest one that it may join, or Nothing. It must be
    ''' on wlan1's band, with wlan1 enabled, and its security must match the default profile (no
    ''' key and mode none, or its key with dynamic keys). One that matches a connect-list entry's
    ''' MAC and SSID comes first; where none does, and with default-authentication, one whose SSID
    ''' is wlan1's (an empty SSID takes any). Joining takes two seconds from enabling wlan1.
    ''' </summary>
    Public Function Joined() As AccessPoint
        Dim wlan As Dictionary(Of String, String) = Wireless
        Dim profile As Dictionary(Of String, String) = Menus("interface wireless security-profiles")(0)
        Dim entries As List(Of Dictionary(Of String, String)) = Menus("interface wireless connect-list")
        Dim usable As New List(Of AccessPoint)
        If wlan("disabled") = "false" And Now >= m_EnabledTime.AddSeconds(2) Then
            For Each ap As AccessPoint In Airwaves
                If Not wlan("band").StartsWith(ap.Band) Then Continue For
                If ap.Key = "" And profile("mode") <> "none" Then Continue For
                If ap.Key <> "" And (profile("mode") <> "dynamic-keys" Or
                    (profile("wpa2-pre-shared-key") <> ap.Key And profile("wpa-pre-shared-key") <> ap.Key)) Then Continue For
                usable.Add(ap)
            Next
        End If
        Dim found As List(Of AccessPoint) = usable.FindAll(Function(ap) entries.Exists(
            Function(entry) entry("mac-address").ToUpper = ap.Mac And (entry("ssid") = "" Or entry("ssid") = ap.Ssid)))
        If found.Count = 0 And wlan("default-authentication") = "yes" Then
            found = usable.FindAll(Function(ap) wlan("ssid") = "" Or wlan("ssid") = ap.Ssid)
        End If
        Dim best As AccessPoint = found.OrderByDescending(Function(ap) ap.Signal).FirstOrDefault
        If best IsNot m_Joined Then m_JoinedTime = Now
        m_Joined = best
        Return best
    End Function

    ''' <summary>
    ''' Runs one command on a menu. target names the item (its number, name or .id); values are the
    ''' name=value pairs given; query keeps only the items that hold those values.
    ''' </summary>
    Public Function Run(menu As String, verb As String, target As String, values As Dictionary(Of String, String),
                        Optional query As Dictionary(Of String, String) = Nothing) As Reply
        SyncLock Me
            Select Case menu & " " & verb
                Case "interface wireless monitor"
                    Return New Reply With {.Items = {Monitor()}.ToList}
                Case "interface monitor-traffic"
                    If target = "" Then Return Reply.Fail("missing value for interface")
                    Return New Reply With {.Items = {Traffic(target)}.ToList}
                Case "interface enable", "interface disable"
                    For Each name As String In {"interface wireless", "interface pptp-client", "interface sstp-client"}
                        Dim item As Dictionary(Of String, String) = Find(name, target)
                        If item IsNot Nothing Then Return Change(name, item, New Dictionary(Of String, String) From {{"disabled", If(verb = "disable", "true", "false")}})
                    Next
                    Return Reply.Fail("no such item")
                Case "interface pptp-client monitor", "interface sstp-client monitor"
                    Dim item As Dictionary(Of String, String) = Find(menu, target)
                    If item Is Nothing Then Return Reply.Fail("no such item")
                    Return New Reply With {.Items = {New Dictionary(Of String, String) From {{"status", If(Running(item), "connected", "disconnected")}}}.ToList}
                Case "ip dns cache flush"
                    Log("dns,info", "cache flushed")
                    Return New Reply
                Case "ip dhcp-client print"
                    Return New Reply With {.Items = {DhcpClient()}.ToList}
            End Select
            If Not Menus.ContainsKey(menu) Then Return Reply.Fail("bad command name " & menu)
            Dim items As List(Of Dictionary(Of String, String)) = Menus(menu)
            Select Case verb
                Case "print"
                    Dim reply As New Reply
                    For Each item As Dictionary(Of String, String) In items
                        If target <> "" AndAlso Not item Is Find(menu, target) Then Continue For
                        If query IsNot Nothing AndAlso Not m_Settings.Contains(menu) AndAlso
                           query.Any(Function(pair) Not item.ContainsKey(pair.Key) OrElse item(pair.Key) <> pair.Value) Then Continue For
                        Dim shown As New Dictionary(Of String, String)(item)
                        If menu.StartsWith("interface") And menu <> "interface wireless connect-list" And
                           menu <> "interface wireless security-profiles" Then shown("running") = If(Running(item), "true", "false")
                        reply.Items.Add(shown)
                    Next
                    If target <> "" And reply.Items.Count = 0 Then Return Reply.Fail("no such item")
                    Return reply
                Case "set"
                    Dim item As Dictionary(Of String, String)
                    If m_Settings.Contains(menu) And target = "" Then item = items(0) Else item = Find(menu, target)
                    If item Is Nothing Then Return Reply.Fail("no such item")
                    Return Change(menu, item, values)
                Case "add"
                    Dim item As Dictionary(Of String, String) = Add(menu, values.Select(Function(pair) pair.Key & "=" & pair.Value).ToArray)
                    If menu.StartsWith("interface") And Not item.ContainsKey("disabled") Then item("disabled") = "false"
                    Log("system,info", menu & " added by " & User)
                    Return New Reply
                Case "remove"
                    Dim item As Dictionary(Of String, String) = Find(menu, target)
                    If item Is Nothing Then Return Reply.Fail("no such item")
                    items.Remove(item)
                    Log("system,info", menu & " removed by " & User)
                    Return New Reply
            End Select
            Return Reply.Fail("bad command name " & verb)
        End SyncLock
    End Function

    ''' <summary>
    ''' Finds an item by its number in the list, its .id or its name.
    ''' </summary>
    Public Function Find(menu As String, target As String) As Dictionary(Of String, String)
        Dim items As List(Of Dictionary(Of String, String)) = Menus(menu)
        Dim number As Integer
        If Integer.TryParse(target, number) Then Return If(number >= 0 And number < items.Count, items(number), Nothing)
        Return items.FirstOrDefault(Function(item) item(".id") = target OrElse (item.ContainsKey("name") AndAlso item("name") = target))
    End Function

    Private Function Change(menu As String, item As Dictionary(Of String, String), values As Dictionary(Of String, String)) As Reply
        For Each pair As KeyValuePair(Of String, String) In values
            If Not item.ContainsKey(pair.Key) Then Return Reply.Fail("unknown parameter " & pair.Key)
            If pair.Key = "band" AndAlso Not (pair.Value.StartsWith("2ghz") Or pair.Value.StartsWith("5ghz")) Then
                Return Reply.Fail("input does not match any value of band")
            End If
        Next
        For Each pair As KeyValuePair(Of String, String) In values
            Dim value As String = pair.Value
            If pair.Key = "disabled" Then value = If(value = "yes" Or value = "true", "true", "false")
            If pair.Key = "disabled" And value = "false" And item(pair.Key) = "true" Then m_EnabledTime = Now
            item(pair.Key) = value
        Next
        Log("system,info", menu & " changed by " & User)
        Return New Reply
    End Function

    ''' <summary>
    ''' wlan1 runs while it has joined an access point; a VPN client while it is enabled and wlan1
    ''' has joined one.
    ''' </summary>
    Private Function Running(item As Dictionary(Of String, String)) As Boolean
        Return item("disabled") = "false" AndAlso Joined() IsNot Nothing
    End Function

    ''' <summary>
    ''' Scans for the time asked (duration in seconds, or a second a round, one round when neither
    ''' is given) and gives the access points wlan1 hears on its band.
    ''' </summary>
    Public Function Scan(values As Dictionary(Of String, String)) As List(Of AccessPoint)
        Dim seconds As Integer = 1
        If values.ContainsKey("duration") Then
            seconds = CInt(values("duration"))
        ElseIf values.ContainsKey("rounds") Then
            seconds = CInt(values("rounds"))
        End If
        Threading.Thread.Sleep(seconds * 1000)
        SyncLock Me
            Return Airwaves.Where(Function(ap) Wireless("band").StartsWith(ap.Band)).ToList
        End SyncLock
    End Function

    Private Function Monitor() As Dictionary(Of String, String)
        Dim ap As AccessPoint = Joined()
        Dim values As New Dictionary(Of String, String)
        If ap Is Nothing Then
            values("status") = "searching-for-network"
            values("band") = Wireless("band")
            Return values
        End If
        Dim rate As Double = Math.Max(6, Math.Round((ap.Signal + 100) * 1.5))
        values("status") = "connected-to-ess"
        values("band") = Wireless("band")
        values("frequency") = ap.Channel.Split("/"c)(0) & "MHz"
        values("tx-rate") = rate & "Mbps"
        values("rx-rate") = (rate - 6) & "Mbps"
        values("ssid") = ap.Ssid
        values("bssid") = ap.Mac
        values("channel") = ap.Channel
        values("signal-strength") = ap.Signal.ToString
        values("signal-to-noise") = ap.Snr.ToString
        values("tx-ccq") = Math.Min(100, (ap.Signal + 100) * 2).ToString
        If ap.Key <> "" Then values("authentication-type") = "wpa2-psk"
        values("last-ip") = Address
        values("wireless-protocol") = "802.11"
        Return values
    End Function

    Private Function DhcpClient() As Dictionary(Of String, String)
        Dim ap As AccessPoint = Joined()
        Dim values As New Dictionary(Of String, String) From {{".id", "*1"}, {"interface", "wlan1"}, {"add-default-route", "yes"}}
        If ap Is Nothing OrElse Not ap.Dhcp Then
            values("status") = "searching..."
            Return values
        End If
        Dim left As TimeSpan = TimeSpan.FromMinutes(10) - (Now - m_JoinedTime)
        values("status") = "bound"
        values("address") = "127.0.0." & (Convert.ToInt32(ap.Mac.Substring(15), 16) Mod 200 + 20) & "/8"
        values("gateway") = Address
        values("expires-after") = CInt(Math.Floor(left.TotalMinutes)) & "m" & left.Seconds & "s"
        Return values
    End Function

    Private Function Traffic(name As String) As Dictionary(Of String, String)
        Dim item As Dictionary(Of String, String) = Find("interface wireless", name)
        If item Is Nothing Then item = Find("interface pptp-client", name)
        If item Is Nothing Then item = Find("interface sstp-client", name)
        Dim active As Boolean = item IsNot Nothing AndAlso Running(item)
        Dim rxPackets As Integer = If(active, m_Random.Next(5, 60), 0)
        Dim txPackets As Integer = If(active, m_Random.Next(3, 40), 0)
        Return New Dictionary(Of String, String) From {
            {"name", name},
            {"rx-packets-per-second", rxPackets.ToString},
            {"rx-bits-per-second", (rxPackets * 9600).ToString},
            {"tx-packets-per-second", txPackets.ToString},
            {"tx-bits-per-second", (txPackets * 4800).ToString}}
    End Function
End Class
