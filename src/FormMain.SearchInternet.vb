' Runs an automatic search for an access point that gives working internet, and tests the internet
' through an embedded browser that can replay saved web logins. SearchUpdate is a state machine
' over Scan, Process, NextSsid and Wait, and each call takes at most one step. It reads connection
' and network states set elsewhere and walks the rows of DataGridViewSearch through m_SearchRow,
' using SearchUpdateConnect, SearchUpdateNext and SearchUpdateGrid to connect, advance and colour
' rows. InternetNavigate starts a browser load, and DocumentCompleted runs InternetUpdate, which
' classifies the page by its title and host. InternetUpdate may submit a saved login or attach a
' click handler, so that a manual submit is captured by InternetLoginGet and stored by SSID and
' host.
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '######################################### Search Update #########################################
    Private Sub SearchUpdate()
        ' Each state detects its first call by comparing m_SearchState with m_SearchStateLast, so
        ' m_SearchStateLast must be updated once a state's initialisation has run, or the
        ' initialisation repeats on every call.
        Select Case m_SearchState
            Case m_SearchStates.Scan
                ' Check for Connection
                Select Case m_ConnectState
                    ' Scan first drops any live connection; later calls wait until both the
                    ' current and the previous connection state read Disconnected before reading
                    ' search data.
                    Case m_ConnectStates.Connected
                        ' Disconnect
                        SearchMessage("Scan - Disconnect")
                        CommandDisconnect()
                    Case m_ConnectStates.Disconnected
                        ' m_ConnectStateLast lags the current state, so if it still differs the
                        ' disconnect has only just been seen and the scan waits one more call.
                        If m_ConnectStateLast <> m_ConnectStates.Disconnected Then
                            ' Wait for complete Disconnect
                            SearchMessage("Scan - Wait")
                            Exit Sub
                        End If
                        ' Get Search Data
                        SearchMessage("Scan - Data")
                        ' SearchGridGet refills the search grid and m_SearchCount. With no usable
                        ' rows the machine goes to Wait for the revisit delay; with rows it goes
                        ' to Process. If the count is nonzero but the grid has no rows, the state
                        ' stays Scan and the next call tries again.
                        SearchGridGet()
                        If m_SearchCount = 0 Then
                            ' No valid Search Data
                            m_SearchStateLast = m_SearchState
                            m_SearchState = m_SearchStates.Wait
                        ElseIf DataGridViewSearch.RowCount > 0 Then
                            ' Start Search with Data
                            m_SearchStateLast = m_SearchState
                            m_SearchState = m_SearchStates.Process
                        End If
                End Select

            Case m_SearchStates.NextSsid
                ' Next SSID
                SearchMessage("Next Ssid")
                SearchUpdateNext()
                ' Setting the last state equal to Process skips the Process initialisation on the
                ' next update, so m_SearchRow is not reset to 0 and the row chosen by
                ' SearchUpdateNext is kept. After the last row SearchUpdateNext has set Scan,
                ' which is kept.
                If m_SearchState = m_SearchStates.NextSsid Then m_SearchState = m_SearchStates.Process
                m_SearchStateLast = m_SearchState

            Case m_SearchStates.Process
                ' On entry from Scan the row index goes back to 0, and the last reported network
                ' state is cleared to None, so the first network state other than None is written
                ' to the grid.
                If m_SearchState <> m_SearchStateLast Then
                    ' Initialize Process Data
                    m_SearchStateLast = m_SearchState
                    SearchMessage("Process")
                    m_SearchNetworkState = m_NetworkStates.None
                    m_SearchRow = 0
                End If
                ' While disconnected, the previous connection state tells why. A steady
                ' Disconnected means nothing is in progress, so the current row is connected.
                ' Connecting to Disconnected means the attempt got no answer, and Dropped means
                ' the link was lost; both mark the row and move on.
                Select Case m_ConnectState
                    Case m_ConnectStates.Disconnected
                        ' Look for Disconnected Reason
                        Select Case m_ConnectStateLast
                            Case m_ConnectStates.Disconnected
                                ' Attempt to Connect
                                SearchUpdateConnect()
                            Case m_ConnectStates.Connecting
                                ' No Response - Go to Next
                                SearchMessage("No Response")
                                SearchUpdateGrid("No Response", False)
                                SearchUpdateNext()
                            Case m_ConnectStates.Dropped
                                ' Dropped - Go to Next
                                SearchMessage("Dropped")
                                SearchUpdateGrid("Dropped", False)
                                SearchUpdateNext()
                        End Select

                    Case m_ConnectStates.Connecting
                        ' This is true only on the first call after the change to Connecting, so
                        ' the row's try count rises once per connection attempt and not once per
                        ' call.
                        If m_ConnectState <> m_ConnectStateLast Then
                            ' Connecting
                            SearchMessage("Connecting")
                            SearchUpdateGrid("Connecting", True)
                        End If

                    Case m_ConnectStates.Connected
                        Select Case m_ConnectStateLast
                            Case m_ConnectStates.Connecting
                                ' Start Timer
                                m_SearchTime = Now
                            Case m_ConnectStates.Connected
                                Dim time As Long = DateDiff(DateInterval.Second, m_SearchTime, Now)
                                If time > m_SearchTimeout Then
                                    ' No Internet - Timeout
                                    ThreadSearchMessage("No Internet - Timeout")
                                    CommandDisconnect()
                                    ' SearchUpdateNext connects the next row at once; after the
                                    ' last row it sets Scan instead, which rescans on the next
                                    ' call.
                                    SearchUpdateNext()
                                Else
                                    ' No Internet - Wait
                                    If m_SearchDebug Then
                                        ThreadSearchMessage("No Internet - Wait - " & CStr(time))
                                    End If

                                    ' Network/Internet Connected
                                    If m_NetworkState <> m_SearchNetworkState Then
                                        SearchMessage(m_NetworkStatus)
                                        SearchUpdateGrid(m_NetworkStatus, False)
                                        Select Case m_NetworkState
                                            Case m_NetworkStates.Internet
                                                ' Internet Found
                                                If CheckBoxSearchFound.Checked Then
                                                    ' When the found box is checked, m_SearchUpdate is
                                                    ' cleared and the dialog is shown instead of moving
                                                    ' to the next row, so the current row stays selected
                                                    ' while the user answers.
                                                    m_SearchUpdate = False
                                                    Library.SetForegroundWindow(Handle)
                                                    Beep()
                                                    FormSearchDialog.LabelMessage.Text =
                                                            "Internet Found" & vbLf & vbLf &
                                                            "Do you want to Continue Searching?"
                                                    FormSearchDialog.Show()
                                                Else
                                                    ' With the found box unchecked, an internet hit is
                                                    ' only recorded in the grid and the search continues
                                                    ' with the next row.
                                                    SearchUpdateNext()
                                                End If
                                        End Select
                                        m_SearchNetworkState = m_NetworkState
                                    End If
                                    ' This test sits outside the change check, so it runs on every
                                    ' call while the network is Blocked. It acts only once
                                    ' InternetUpdate has marked the browser page as Blocked, which
                                    ' shows a login page was reached.
                                    If m_NetworkState = m_NetworkStates.Blocked Then
                                        If m_InternetState = m_InternetStates.Blocked Then
                                            ' Internet Blocked Found
                                            If CheckBoxSearchFound.Checked Then
                                                m_SearchUpdate = False
                                                Library.SetForegroundWindow(Handle)
                                                TabControlMain.SelectTab(TabPageInternet)
                                                Beep()
                                                FormSearchDialog.LabelMessage.Text =
                                                        "Internet Login Required" & vbLf & vbLf &
                                                        "Do you want to Continue Searching?"
                                                FormSearchDialog.Show()
                                            Else
                                                SearchUpdateNext()
                                            End If
                                        End If
                                    End If
                                End If
                        End Select
                End Select

            ' Wait restarts its clock on entry and returns to Scan after more than m_SearchRevisit
            ' seconds. For example, with a revisit of 60 the call at 61 elapsed seconds goes to
            ' Scan. m_SearchStateLast stays at Wait, because Scan has no entry step of its own.
            Case m_SearchStates.Wait
                ' Wait for Next Revisit
                If m_SearchState <> m_SearchStateLast Then
                    ' Initialize Wait Data
                    m_SearchStateLast = m_SearchState
                    SearchMessage("Revisit - Wait")
                    m_SearchTime = Now
                End If
                Dim time As Long = DateDiff(DateInterval.Second, m_SearchTime, Now)
                If m_SearchDebug Then
                    ThreadSearchMessage("Revisit - Wait - " & CStr(time))
                End If
                If time > m_SearchRevisit Then
                    ' Go Scan
                    m_SearchState = m_SearchStates.Scan
                End If
        End Select
    End Sub

    '######################################### Search Management #########################################
    Private Sub SearchUpdateConnect()
        ' Copies band, MAC, SSID, channel and security from columns 1, 2, 3, 4 and 6 of the
        ' current row into the command fields, and blanks the password before
        ' CommandConnect(False). Each of these cells must hold a value, since ToString on a
        ' Nothing value throws.
        With DataGridViewSearch.Rows(m_SearchRow)
            m_CommandBand = .Cells(1).Value.ToString
            m_CommandMac = .Cells(2).Value.ToString
            m_CommandSsid = .Cells(3).Value.ToString
            m_CommandChannel = .Cells(4).Value.ToString
            m_CommandSecurity = .Cells(6).Value.ToString
            m_CommandPassword = ""
        End With
        SearchMessage("Connect - " & m_CommandSsid)
        CommandConnect(False)
    End Sub

    ''' <summary>
    ''' Rows are visited from 0 to m_SearchCount minus 1. For example, with 3 rows, moving on from
    ''' row 1 connects row 2 at once, while moving on from row 2 sets Scan. m_SearchRow is not reset
    ''' here; Process resets it when entered from Scan.
    ''' </summary>
    Sub SearchUpdateNext()
        ' Go Next
        If m_SearchRow >= m_SearchCount - 1 Then
            ' Go Reset
            m_SearchState = m_SearchStates.Scan
        Else
            ' Go Next
            m_SearchRow += 1
            SearchUpdateConnect()
        End If
    End Sub

    '######################################### Search Grid Update #########################################
    Private Sub SearchUpdateGrid(previous As String, updateTrys As Boolean)
        ' Only the current row gets the status text in column 8 and its colour stored in column 9.
        ' Columns 0 to 7 of every row are repainted, the current row in the connect colour and all
        ' others in the background colour, so the highlight follows m_SearchRow.
        With DataGridViewSearch
            For Each gridRow As DataGridViewRow In .Rows
                Dim color As Color
                If gridRow.Index = m_SearchRow Then
                    ' Update Cell Colors
                    color = ConnectColor()
                    gridRow.Cells(8).Value = previous
                    gridRow.Cells(8).Style.BackColor = color
                    gridRow.Cells(9).Value = color
                    ' The try count in column 7 goes from blank to "1", and is otherwise parsed
                    ' with CInt and incremented, so "2" becomes "3".
                    If updateTrys Then
                        Dim cell As DataGridViewCell = gridRow.Cells(7)
                        If cell.Value.ToString = "" Then
                            cell.Value = "1"
                        Else
                            gridRow.Cells(7).Value = CStr(CInt(gridRow.Cells(7).Value) + 1)
                        End If
                    End If
                Else
                    color = .BackgroundColor
                End If
                For Each gridCell As DataGridViewCell In gridRow.Cells
                    If gridCell.ColumnIndex < 8 Then
                        ' Update left Cells - Skip Right Cells
                        gridCell.Style.BackColor = color
                    End If
                Next
            Next
        End With
    End Sub

    '######################################### Sort Control #########################################
    Private Sub TextBoxSearchSignal_Leave(sender As Object, e As EventArgs) Handles TextBoxSearchSignal.MouseLeave
        ' This handles MouseLeave but acts only while the box still has focus. When CheckInteger
        ' returns True, the search grid is rebuilt with the new signal value.
        If TextBoxSearchSignal.Focused Then
            If CheckInteger(TextBoxSearchSignal, m_SearchSignal, True) Then SearchGridGet()
        End If
    End Sub

    Private Sub CheckBoxSearchDebug_Click(sender As Object, e As EventArgs) Handles CheckBoxSearchDebug.Click
        ' This flag turns on the per-call elapsed-time messages in Process and Wait.
        m_SearchDebug = CheckBoxSearchDebug.Checked
    End Sub

    Private Sub ButtonTxPower_Click(sender As Object, e As EventArgs) Handles ButtonTxPower.Click
        TxPowerSet()
    End Sub

    '######################################### Grid Events - Click #########################################
    Private Sub DataGridViewTxPower_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewTxPower.CellClick
        ' Clearing the selection on each click means no cell in these grids stays highlighted.
        DataGridViewTxPower.ClearSelection()
    End Sub

    Private Sub DataGridViewNetworkStatus_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewNetworkStatus.CellClick
        DataGridViewNetworkStatus.ClearSelection()
    End Sub

    Private Sub DataGridViewNetworkRate_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewNetworkRate.CellClick
        DataGridViewNetworkRate.ClearSelection()
    End Sub

    '######################################### Tab Control - Draw Item #########################################
    Private Sub TabControlMain_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControlMain.DrawItem
        ' Tabs are owner-drawn. The selected tab is filled white with its text centred vertically,
        ' while the others have their text aligned to the bottom. A brush and font are created for
        ' each draw and disposed at the end.
        With TabControlMain
            Dim brush As SolidBrush = New SolidBrush(.ForeColor)
            Dim text As String = .TabPages(e.Index).Text
            Dim rect As RectangleF = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            Dim format As New System.Drawing.StringFormat With {
                .Alignment = StringAlignment.Center
            }
            If .SelectedIndex = e.Index Then
                ' Selected
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                format.LineAlignment = StringAlignment.Center
            Else
                ' Unselected
                format.LineAlignment = StringAlignment.Far
            End If
            Dim font As Font
            If TabGetBold(text) Then
                font = New Font(e.Font, FontStyle.Bold)
            Else
                font = New Font(e.Font, FontStyle.Regular)
            End If
            e.Graphics.DrawString(text, font, brush, rect, format)
            brush.Dispose()
            font.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Bold is chosen by the tab's caption text, so a tab whose caption differs from these strings
    ''' is never bold.
    ''' </summary>
    Private Function TabGetBold(ByVal text As String) As Boolean
        Select Case text
            Case "Logon"
                Return ButtonLogin.Text = "Login"
            Case "Wireless"
                Return m_ProcessRunning
            Case "Search"
                Return m_Search
            Case "VPN"
                ' And evaluates both sides, so the VPN tab is bold only when VPN is installed and
                ' the process is running together.
                Return m_VpnState = m_VpnStates.Installed And m_ProcessRunning
            Case "Options"
                Return ComboBoxDnsServer.SelectedIndex <> m_DnsServerNames.None
            Case Else
                Return False
        End Select
    End Function

    '######################################### Search Button #########################################
    Private Sub ToolStripStatusLabelSearch_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabelSearch.Click
        ' Clicking the search status label stops the search.
        SearchStop()
    End Sub

    '######################################### Default Buttons #########################################
    Private Sub ButtonSettingsDefault_Click(sender As Object, e As EventArgs) Handles ButtonSettingsDefault.Click
        ' OrElse skips the prompt when no process is running. Otherwise any answer other than No
        ' logs out, and then the settings are reinitialised.
        If Not m_ProcessRunning OrElse MsgBox("To Set the Default Settings, you must first Logout." & vbCr & vbCr & "Would you Like To Logout?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "MikroTikAid - Default Settings") <> MsgBoxResult.No Then
            LoginClose(True)
            Initialize(False)
        End If
    End Sub

    Private Sub ButtonInternetDefault_Click(sender As Object, e As EventArgs) Handles ButtonInternetDefault.Click
        ' Reloads the test address; in Navigate state the empty webpage argument is not used.
        InternetNavigate(m_InternetStates.Navigate, "")
    End Sub

    '######################################### Internet Navigation #########################################
    Private Sub InternetNavigate(state As m_InternetStates, webpage As String)
        m_InternetState = state
        If m_InternetState = m_InternetStates.Webpage Then
            TextBoxInternetUrl.Text = webpage
        Else
            TextBoxInternetUrl.Text = "http://" & m_NetworkUrl
        End If
        ' Load times reported by InternetUpdate are measured from this moment, and the Navigating
        ' handler resets it again.
        m_InternetTime = Now
        WebBrowserInternet.Navigate(TextBoxInternetUrl.Text)
    End Sub

    '######################################### Internet Navigation Events #########################################
    Private Sub WebBrowserInternet_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowserInternet.DocumentCompleted
        InternetUpdate()
    End Sub

    Private Function InternetGetSsid() As String
        ' The SSID is the key for saved logins, so logins captured while not connected are stored
        ' under "Unknown".
        If m_ConnectState = m_ConnectStates.Connected Then
            Return m_ConnectSsid
        Else
            Return "Unknown"
        End If
    End Function

    Private Sub InternetDocument_Click(sender As Object, e As HtmlElementEventArgs)
        With WebBrowserInternet
            If Not .Document Is Nothing Then
                Dim clickElement As HtmlElement = .Document.GetElementFromPoint(e.ClientMousePosition)
                ' Clicking a submit button captures the current field values as a saved login for
                ' this SSID and host; the page the form's post leads to is then checked as the test
                ' address is.
                If "submit" = clickElement.GetAttribute("type") Then
                    If InternetLoginGet(InternetGetSsid(), .Url.Host) Then m_InternetState = m_InternetStates.Navigate
                End If
            End If
        End With
    End Sub

    Private Sub InternetDocumentClickAdd()
        ' The document is kept in m_InternetDocument so that the handler is removed from the same
        ' object it was added to, even after the browser has moved on to another document.
        m_InternetDocument = WebBrowserInternet.Document
        If Not m_InternetDocument Is Nothing Then AddHandler m_InternetDocument.Click, AddressOf InternetDocument_Click
    End Sub

    Private Sub InternetDocumentClickRemove()
        ' Clearing the field makes repeated removes harmless. Remove runs before every Add and on
        ' every Navigating, so in this code at most one click handler is attached at a time.
        If Not m_InternetDocument Is Nothing Then
            RemoveHandler m_InternetDocument.Click, AddressOf InternetDocument_Click
            m_InternetDocument = Nothing
        End If
    End Sub

    Private Sub InternetUpdate()
        With WebBrowserInternet
            ' The text box is synced to the address actually loaded, which after a redirect
            ' differs from the one requested.
            TextBoxInternetUrl.Text = .Url.ToString
            InternetDocumentClickRemove()
            ' The page is classified by title, then by host. A browser error title means
            ' Cancelled, and a Webpage load only reports its time. A host that does not contain
            ' m_NetworkUrl means the request was redirected, so it counts as blocked. A host that
            ' contains it anywhere, even as a substring, counts as OK.
            Select Case .DocumentTitle
                Case "Navigation Canceled", "This page can't be displayed", "Can't reach this page"
                    m_InternetState = m_InternetStates.Cancelled
                    ToolStripStatusLabelInternet.Text = .DocumentTitle
                Case Else
                    If m_InternetState = m_InternetStates.Webpage Then
                        ' Webpage
                        ToolStripStatusLabelInternet.Text = Format((Now - m_InternetTime).TotalSeconds, "0.0") & " sec"
                    ElseIf .Url.Host.IndexOf(m_NetworkUrl) = -1 Then
                        ' Blocked
                        m_InternetStatus = "Blocked"
                        ' The status starts as Blocked. In Navigate state with auto-login checked,
                        ' a saved login for this SSID and host is tried. In Login state, reaching
                        ' a page other than the test address turns the status into Login Failed.
                        Select Case m_InternetState
                            Case m_InternetStates.Navigate
                                If CheckBoxInternetLogin.Checked Then
                                    ' A saved login was submitted; the page its post leads to is
                                    ' checked in Login state. Leaving here skips marking the page
                                    ' Blocked and attaching the click handler. If that page is not
                                    ' the test address, it is reported as Login Failed.
                                    If InternetLoginSet(InternetGetSsid(), .Url.Host) Then
                                        m_InternetStatus = "Login"
                                        m_InternetState = m_InternetStates.Login
                                        Exit Sub
                                    End If
                                End If

                            Case m_InternetStates.Login
                                m_InternetStatus = "Login Failed"
                        End Select
                        m_InternetState = m_InternetStates.Blocked
                        ToolStripStatusLabelInternet.Text = m_InternetStatus
                        ' During a search the tab is not switched here; SearchUpdate switches it
                        ' when it sees the Blocked state with the found box checked.
                        If Not m_Search Then TabControlMain.SelectTab(TabPageInternet)
                        ' The click handler is attached only on blocked pages, so that a manual
                        ' submit there can be captured as a saved login.
                        InternetDocumentClickAdd()
                    Else
                        ' OK
                        m_InternetState = m_InternetStates.Ok
                        ToolStripStatusLabelInternet.Text = "OK - " & Format((Now - m_InternetTime).TotalSeconds, "0.0") & " sec"
                    End If
            End Select
        End With
    End Sub

    '######################################### Web Navigating Event #########################################
    Private Sub WebBrowserInternet_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles WebBrowserInternet.Navigating
        ' The handler is detached before each load so it never stays on an old document. The login
        ' checkbox is hidden for Webpage loads and shown for loads of the test address.
        InternetDocumentClickRemove()
        If m_InternetState = m_InternetStates.Webpage Then
            CheckBoxInternetLogin.Visible = False
        Else
            CheckBoxInternetLogin.Visible = True
        End If
        m_InternetTime = Now
        ToolStripStatusLabelInternet.Text = "Loading..."
        ' When the target host is ieframe.dll, the status text is replaced with an invalid-address
        ' message.
        If e.Url.Host = "ieframe.dll" Then ToolStripStatusLabelInternet.Text = "The addresss not valid"
    End Sub

    Private Sub InternetLoginSave()
        With WebBrowserInternet
            ' Writes the page's HTML to a file named after the host in the working directory,
            ' overwriting any earlier copy. ASCII encoding turns non-ASCII characters into '?'.
            ' Then it captures the page's login fields.
            Dim htmlFile As StreamWriter = New StreamWriter($"{.Url.Host}.htm", False, System.Text.Encoding.ASCII)
            htmlFile.WriteLine(.DocumentText)
            htmlFile.Close()
            InternetLoginGet(InternetGetSsid(), .Url.Host)
        End With
    End Sub

    ''' <summary>
    ''' Reads every input element on the page, so the last password, last text and last submit input
    ''' found are the ones that count. For example, with two text inputs, the later one's value is
    ''' used as the user name.
    ''' </summary>
    Private Function InternetLoginGet(ssid As String, url As String) As Boolean
        Try
            With DataGridViewInternetPassword
                ' Get the HTML input elements
                Dim elements As HtmlElementCollection = WebBrowserInternet.Document.GetElementsByTagName("input")
                Dim name As String = ""
                Dim type As String = ""
                Dim value As String = ""
                Dim row As Integer
                Dim user As String = ""
                Dim password As String = ""
                Dim submit As String = ""

                ' Gather Internet Login Data
                For Each element As HtmlElement In elements
                    name = element.GetAttribute("name")
                    type = element.GetAttribute("type")
                    value = element.GetAttribute("value")
                    ' Password values are masked in the log, while other field values are logged
                    ' as they are.
                    LogMessage("LoginGet - " & name & ", " & type & ", " & If(type = "password", "********", value))
                    Select Case type
                        Case "password"
                            password = value
                        Case "submit"
                            ' Only the fact that a submit input exists matters, so the type string
                            ' itself serves as the flag.
                            submit = type
                        Case "text"
                            user = value
                    End Select
                Next

                ' Check for Valid Data and Save
                If user <> "" And password <> "" And submit <> "" Then
                    ' check for update or add
                    row = InternetLoginFind(ssid)
                    ' The one-argument lookup matches by SSID alone, so saving overwrites that
                    ' SSID's row, host included, and keeps one login per SSID. Rows.Add returns
                    ' the new row's index.
                    If row = -1 Then row = .Rows.Add()
                    .Rows(row).Cells(0).Value = ssid
                    .Rows(row).Cells(1).Value = url
                    .Rows(row).Cells(2).Value = user
                    .Rows(row).Cells(3).Value = password
                    ToolStripStatusLabelInternet.Text = "Saved Login Data"
                    Return True
                Else
                    If user = "" Then
                        ToolStripStatusLabelInternet.Text = "Save Login - No User Data"
                    ElseIf password = "" Then
                        ToolStripStatusLabelInternet.Text = "Save Login - No Password Data"
                    ElseIf submit = "" Then
                        ToolStripStatusLabelInternet.Text = "Save Login - No Submit Button"
                    End If
                End If
            End With

        Catch ex As Exception
            ' Any exception, such as a missing document, ends up in the status text, and the
            ' function returns False.
            ToolStripStatusLabelInternet.Text = "Save Login - " & ex.Message
        End Try
        Return False
    End Function

    Private Function InternetLoginFind(ByVal ssid As String) As Integer
        ' Both lookups stop before the last row, so that row is never compared. Each compared cell
        ' must hold a value for ToString to succeed; the MouseLeave check fills in blanks.
        With DataGridViewInternetPassword.Rows
            ' Check for Login Data Exists
            For index As Integer = 0 To .Count - 2
                If .Item(index).Cells(0).Value.ToString = ssid Then
                    Return index
                End If
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' This lookup needs both the SSID and the host to match, so a login saved on one login host is
    ''' not replayed on another host for the same SSID.
    ''' </summary>
    Private Function InternetLoginFind(ByVal ssid As String, ByVal url As String) As Integer
        With DataGridViewInternetPassword.Rows
            ' Check for Login Data Exists
            For index As Integer = 0 To .Count - 2
                If .Item(index).Cells(0).Value.ToString = ssid AndAlso
                        .Item(index).Cells(1).Value.ToString = url Then
                    Return index
                End If
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' Puts the saved password into every password input and the saved user into every text input,
    ''' then clicks the first submit input. It returns True only when that click was invoked, which
    ''' lets InternetUpdate enter Login state and check the resulting page.
    ''' </summary>
    Private Function InternetLoginSet(ssid As String, url As String) As Boolean
        Try
            With DataGridViewInternetPassword
                ' Check for Login Data Exists
                Dim row As Integer = InternetLoginFind(ssid, url)
                If row = -1 Then Return False

                Dim user As String = .Rows(row).Cells(2).Value.ToString
                Dim password As String = .Rows(row).Cells(3).Value.ToString
                Dim elements As HtmlElementCollection = WebBrowserInternet.Document.GetElementsByTagName("input")
                Dim foundPassword As Boolean = False
                Dim foundUser As Boolean = False

                ' Locate the User and Password fields
                For Each element As HtmlElement In elements
                    Select Case element.GetAttribute("type")
                        Case "password"
                            ' Found Password
                            foundPassword = True
                            element.SetAttribute("value", password)
                        Case "text"
                            ' Found User
                            foundUser = True
                            element.SetAttribute("value", user)
                    End Select
                Next

                ' Verify Fields exits
                If foundPassword And foundUser Then
                    ' Locate the Submit button
                    For Each element As HtmlElement In elements
                        If "submit" = element.GetAttribute("type") Then
                            ' Login Submit
                            element.InvokeMember("Click")
                            ToolStripStatusLabelInternet.Text = "Login..."
                            LogMessage("Internet Login")
                            Return True
                        End If
                    Next
                End If

                ' Error Message
                If Not foundUser Then
                    ToolStripStatusLabelInternet.Text = "Login - No User Item"
                ElseIf Not foundPassword Then
                    ToolStripStatusLabelInternet.Text = "Login - No Password Item"
                Else
                    ToolStripStatusLabelInternet.Text = "Login - No Submit Item"
                End If
            End With

        Catch ex As Exception
            ToolStripStatusLabelInternet.Text = "Login - " & ex.Message
        End Try
        ' The status text from every failed path, including exceptions, is also written to the
        ' log.
        LogMessage("Internet - " & ToolStripStatusLabelInternet.Text)
        Return False
    End Function

    '######################################### Grid Check #########################################
    Private Function CheckNotNothing(ByVal grid As DataGridView, ByVal wait As Boolean) As Boolean
        ' Checks every row except the last and every column. With wait set, each blank cell is
        ' shown in red and filled from an InputBox, and an empty answer or Cancel stores "?", so
        ' no checked cell is left Nothing. Without wait, the first blank is reported by row and
        ' column, and the function returns False. grid.Tag is needed for the message text.
        With grid
            For row As Integer = 0 To .RowCount - 2
                For column As Integer = 0 To .ColumnCount - 1
                    Dim cell As DataGridViewCell = .Rows(row).Cells(column)
                    If IsNothing(cell.Value) Then
                        If wait Then
                            cell.Style.BackColor = Color.Red
                            grid.ClearSelection()
                            Dim entry As String = InputBox("Please enter a valid text string.", "MikroTikAid - " & grid.Tag.ToString, "?")
                            If entry = "" Then entry = "?"
                            cell.Value = entry
                            cell.Style.BackColor = grid.BackgroundColor
                        Else
                            SetError(grid.Tag.ToString & " - Blank Entry (" & row & "," & column & ")")
                            Return False
                        End If
                    Else
                        cell.Style.BackColor = grid.BackgroundColor
                    End If

                Next
            Next
            grid.ClearSelection()
        End With
        Return True
    End Function

    Private Sub DataGridViewCheckNotNothing_MouseLeave(sender As Object, e As EventArgs) Handles DataGridViewWirelessPassword.MouseLeave, DataGridViewInternetPassword.MouseLeave, DataGridViewVpnServer.MouseLeave
        ' Runs with wait set, so moving the mouse off one of these grids forces every blank cell
        ' to be filled before the login and server lookups call ToString on them.
        CheckNotNothing(CType(sender, DataGridView), True)
    End Sub

    '######################################### Grid CheckBox #########################################
    Private Sub DataGridViewToolTip_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewWirelessPassword.CellMouseDown, DataGridViewScanSort.CellMouseDown, DataGridViewInternetPassword.CellMouseDown, DataGridViewVpnServer.CellMouseDown
        ' A left press sets m_GridToolTip and a right press clears it; other buttons leave it
        ' unchanged.
        Select Case e.Button
            Case MouseButtons.Left
                m_GridToolTip = True
            Case MouseButtons.Right
                m_GridToolTip = False
        End Select
    End Sub
End Class
