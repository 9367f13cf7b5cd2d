Imports MikroTikAid.Common
Imports MikroTikAid.General

Public Class ParsingTests

    <Fact>
    Public Sub ApiValueRunsToTheNextEqualsSign()
        Dim api As New Api
        Dim value As String = "old"
        Dim line As String = "!re=.id=*1=name=wlan1=band=2ghz-b/g/n=mac-address=6C:3B:6B:00:00:01"
        ' A value runs from just after key= up to the next equals sign, so band gives 2ghz-b/g/n
        ' and stops before mac-address.
        Assert.True(api.GetValue(line, "band", value))
        Assert.Equal("2ghz-b/g/n", value)
        Assert.True(api.GetValue(line, "mac-address", value))
        Assert.Equal("6C:3B:6B:00:00:01", value)
        ' The key address appears only inside mac-address, and that does not count as a match. On
        ' a miss the call returns False and leaves value as it was.
        Assert.False(api.GetValue(line, "address", value))
        Assert.Equal("6C:3B:6B:00:00:01", value)
    End Sub

    <Fact>
    Public Sub TelnetValueEndsAtABlankOrTheLineOrTheQuote()
        Dim telnet As New Telnet
        Dim value As String = "old"
        Dim text As String = "interface wireless monitor wlan1 once" & vbLf &
                             "                 status: connected-to-ess" & vbLf &
                             "                   ssid: ""Harbour Wifi""" & vbLf &
                             "                  bssid: 6C:3B:6B:00:00:01" & vbLf &
                             "                servers: " & vbLf & " 0  R name=""wlan1"" band=2ghz-b/g/n"
        ' "ssid: " also sits inside "bssid: ", yet the ssid line, which comes first, is the one
        ' found. The quotes around Harbour Wifi keep its blank inside the value.
        Assert.True(telnet.GetValue(text, "status: ", value))
        Assert.Equal("connected-to-ess", value)
        Assert.True(telnet.GetValue(text, "ssid: ", value))
        Assert.Equal("Harbour Wifi", value)
        Assert.True(telnet.GetValue(text, "bssid: ", value))
        Assert.Equal("6C:3B:6B:00:00:01", value)
        ' servers: is followed only by a blank and a line end, which gives True with an empty
        ' value.
        Assert.True(telnet.GetValue(text, "servers:", value))
        Assert.Equal("", value)
        ' band= sits on the last line, so its value ends at the end of the text.
        Assert.True(telnet.GetValue(text, "band=", value))
        Assert.Equal("2ghz-b/g/n", value)
        Assert.False(telnet.GetValue(text, "gateway=", value))
    End Sub

End Class
