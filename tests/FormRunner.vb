Imports System.IO
Imports System.Reflection
Imports RouterStandIn
Imports System.Threading

''' <summary>
''' Runs the program's main form, its default instance, on a UI thread as the program does, and
''' lets a test read and click its controls on that thread. All tests share one UI thread with a
''' message loop, as the program has one.
''' </summary>
Public Class FormRunner
    Implements IDisposable

    Public Form As MikroTikAid.FormMain
    ''' <summary>The text of the last message box answered.</summary>
    Public LastMessage As String
    Private Shared s_Ui As Control

    Public Shared ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(Path.GetDirectoryName(GetType(MikroTikAid.FormMain).Assembly.Location), "MikroTikAid.ini")
        End Get
    End Property

    ''' <summary>
    ''' Starts a router stand-in of the test's own on a loopback address: a new one, or the one
    ''' given, set up as the test needs.
    ''' </summary>
    Public Shared Function StartRouter(address As String, Optional router As Router = Nothing) As Server
        Dim server As New Server(If(router, New Router))
        server.Start(address, 23, 8728)
        Return server
    End Function

    ''' <summary>
    ''' Writes the settings file the form recalls at start, with the router at this machine.
    ''' </summary>
    Public Shared Sub WriteSettings(ip As String, autoLogin As Boolean, ParamArray lines() As String)
        Dim text As New List(Of String) From {"[Logon]", "Ip=" & ip, "Auto=" & autoLogin.ToString}
        text.AddRange(lines)
        File.WriteAllLines(SettingsFile, text)
    End Sub

    ''' <summary>
    ''' Runs the function on the shared UI thread, starting that thread the first time. Every
    ''' control of the tests is made there: Mono posts the continuations of Await to the thread
    ''' that made the first control.
    ''' </summary>
    Public Shared Function OnUiThread(Of T)(run As Func(Of T)) As T
        If s_Ui Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim thread As New Thread(Sub()
                                         s_Ui = New Control
                                         s_Ui.CreateControl()
                                         ready.Set()
                                         Application.Run()
                                     End Sub)
            thread.SetApartmentState(ApartmentState.STA)
            thread.IsBackground = True
            thread.Start()
            ready.WaitOne()
        End If
        Return CType(s_Ui.Invoke(run), T)
    End Function

    Public Sub New()
        Form = OnUiThread(Function()
                              Dim main As MikroTikAid.FormMain = MikroTikAid.My.MyProject.Forms.FormMain
                              main.Show()
                              Return main
                          End Function)
    End Sub

    Public Function OnUi(Of T)(read As Func(Of T)) As T
        Return CType(Form.Invoke(read), T)
    End Function

    Public Sub OnUi(action As Action)
        Form.Invoke(action)
    End Sub

    ''' <summary>
    ''' Waits until the condition, read on the UI thread, holds; False when it did not in time.
    ''' </summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do
            If OnUi(condition) Then Return True
            If Now > deadline Then Return False
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>
    ''' Waits for a message box or input box, types the text given into its box, clicks its
    ''' button and gives its caption; Nothing when none came.
    ''' </summary>
    Public Function AnswerMessageBox(button As String, Optional seconds As Integer = 30, Optional text As String = Nothing) As String
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do
            For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
                If TypeOf open Is MikroTikAid.FormMain OrElse TypeOf open Is MikroTikAid.FormSearchDialog Then Continue For
                Dim caption As String = ""
                open.Invoke(Sub()
                                caption = open.Text
                                Dim message As FieldInfo = open.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                If message IsNot Nothing Then LastMessage = CStr(message.GetValue(open))
                                If text IsNot Nothing Then open.Controls.OfType(Of TextBox).First.Text = text
                                open.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                            End Sub)
                Return caption
            Next
            If Now > deadline Then Return Nothing
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>
    ''' Shows the tab that holds the button, as a user would, and clicks it once it is enabled.
    ''' Like a user, the test goes on while the click is handled (it may open a dialog).
    ''' </summary>
    Public Sub Click(button As Button)
        WaitFor(Function() button.Enabled)
        Form.BeginInvoke(Sub()
                             Dim page As Control = button.Parent
                             While page IsNot Nothing AndAlso Not TypeOf page Is TabPage
                                 page = page.Parent
                             End While
                             If page IsNot Nothing Then Form.TabControlMain.SelectedTab = CType(page, TabPage)
                             button.PerformClick()
                         End Sub)
    End Sub

    ''' <summary>
    ''' Clicks a control as the mouse does: it takes the focus, then gets the click.
    ''' </summary>
    Public Sub UserClick(control As Control)
        TakeFocus(control)
        Form.BeginInvoke(Sub() control.GetType.GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty}))
    End Sub

    ''' <summary>
    ''' Picks a combo box entry as a user does: the box takes the focus, then the entry is chosen.
    ''' </summary>
    Public Sub UserSelect(combo As ComboBox, index As Integer)
        TakeFocus(combo)
        Form.BeginInvoke(Sub() combo.SelectedIndex = index)
    End Sub

    ''' <summary>
    ''' Focuses the control, again until the window system's focus event has arrived.
    ''' </summary>
    Private Sub TakeFocus(control As Control)
        WaitFor(Function()
                    If control.Focused Then Return True
                    control.Focus()
                    Return False
                End Function, 5)
    End Sub

    ''' <summary>
    ''' Clicks a grid cell as the mouse does.
    ''' </summary>
    Public Sub ClickCell(grid As DataGridView, row As Integer, column As Integer)
        Form.BeginInvoke(Sub()
                             Dim mouse As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
                             grid.GetType.GetMethod("OnCellMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(
                                 grid, {New DataGridViewCellMouseEventArgs(column, row, 5, 5, mouse)})
                         End Sub)
    End Sub

    ''' <summary>
    ''' The row of the scan grid that shows this SSID on this band, or -1.
    ''' </summary>
    Public Function ScanRow(band As String, ssid As String) As Integer
        Return OnUi(Function() Form.DataGridViewScan.Rows.Cast(Of DataGridViewRow).ToList.FindIndex(
                        Function(row) row.Cells(0).Value.ToString.StartsWith(band) And row.Cells(3).Value.ToString = ssid))
    End Function

    Public Function LogText() As String
        Return OnUi(Function() String.Join(vbLf, Form.ListBoxDebug.Items.Cast(Of Object).Select(Function(item) item.ToString)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub() Form.Close())
    End Sub
End Class
