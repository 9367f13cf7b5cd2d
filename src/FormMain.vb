''' <summary>
'''--------------------------------------------------------------------------------------------------------------
''' Imports
'''--------------------------------------------------------------------------------------------------------------
''' </summary>

Imports System.Net
Imports System.Threading
Imports System.Windows.Forms.DataGridView
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Column13 As DataGridViewTextBoxColumn
    Friend WithEvents Column14 As DataGridViewTextBoxColumn
    Friend WithEvents Column15 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column50 As DataGridViewTextBoxColumn
    Friend WithEvents Column48 As DataGridViewTextBoxColumn
    Friend WithEvents Column52 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column27 As DataGridViewTextBoxColumn
    Friend WithEvents Column28 As DataGridViewTextBoxColumn
    Friend WithEvents TabPageAbout As TabPage
    Friend WithEvents ListBoxAboutDescription As ListBox
    Friend WithEvents ListBoxAboutCopyright As ListBox
    Friend WithEvents ButtonSettingsDefault As Button
    Friend WithEvents TabPageInternet As TabPage
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBoxInternetUrl As TextBox
    Friend WithEvents ButtonInternetDefault As Button
    ''' <summary>
    ''' The WebBrowser control wraps an STA ActiveX object. It and any HtmlDocument taken from it
    ''' can only be used on the UI thread that created it.
    ''' </summary>
    Friend WithEvents WebBrowserInternet As WebBrowser
    Friend WithEvents ImageListMain As ImageList
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents DataGridViewInternetPassword As DataGridView
    Friend WithEvents ToolStripStatusLabelInternet As ToolStripStatusLabel
    Friend WithEvents CheckBoxInternetLogin As CheckBox
    Friend WithEvents Column59 As DataGridViewTextBoxColumn
    Friend WithEvents Column54 As DataGridViewTextBoxColumn
    Friend WithEvents Column57 As DataGridViewTextBoxColumn
    Friend WithEvents Column58 As DataGridViewTextBoxColumn
    Friend WithEvents Column29 As DataGridViewTextBoxColumn
    Friend WithEvents Column30 As DataGridViewTextBoxColumn
    Friend WithEvents CheckBoxSearchPause As CheckBox
    Friend WithEvents CheckBoxNetworkPause As CheckBox
    Friend WithEvents CheckBoxLogPause As CheckBox
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column16 As DataGridViewTextBoxColumn
    Friend WithEvents Column17 As DataGridViewTextBoxColumn
    Friend WithEvents Column18 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column19 As DataGridViewTextBoxColumn
    Friend WithEvents Column20 As DataGridViewTextBoxColumn
    Friend WithEvents Column21 As DataGridViewTextBoxColumn
    Friend WithEvents Column23 As DataGridViewTextBoxColumn
    Friend WithEvents Column24 As DataGridViewTextBoxColumn
    Friend WithEvents Column25 As DataGridViewTextBoxColumn
    Friend WithEvents Column26 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column65 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column22 As DataGridViewTextBoxColumn
    Friend WithEvents Column31 As DataGridViewTextBoxColumn
    Friend WithEvents Column66 As DataGridViewTextBoxColumn
    ''' <summary>
    ''' This is fully qualified because System.Threading is imported, and an unqualified Timer would
    ''' be ambiguous with System.Threading.Timer. This timer's Tick runs on the UI thread, so its
    ''' handler can touch controls directly but blocks the form while it runs.
    ''' </summary>
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents ButtonLogSystem As Button
    Friend WithEvents TabPageVpn As TabPage
    Friend WithEvents Label20 As Label
    Friend WithEvents ButtonVpnUninstall As Button
    Friend WithEvents ButtonVpnInstall As Button
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBoxVpnPassword As TextBox
    Friend WithEvents TextBoxVpnUser As TextBox
    Friend WithEvents TextBoxVpnServer As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents LabelVpnStatus As Label
    ''' <summary>
    ''' The Text of a MaskedTextBox depends on TextMaskFormat, which decides whether literals and
    ''' prompt characters are included. Set or check that property before parsing the value.
    ''' </summary>
    Friend WithEvents MaskedTextBoxWlanMac As MaskedTextBox
    Friend WithEvents VScrollBarWlanMacVender As VScrollBar
    Friend WithEvents VScrollBarWlanMac As VScrollBar
    Friend WithEvents ComboBoxScanSortOrder As ComboBox
    Friend WithEvents Label28 As Label
    Friend WithEvents ComboBoxConnectSortOrder As ComboBox
    Friend WithEvents ComboBoxConnectBy As ComboBox
    Friend WithEvents Label31 As Label

#Region "FormMain"
  ''' <summary>
  '''--------------------------------------------------------------------------------------------------------------
  ''' Declarations
  '''--------------------------------------------------------------------------------------------------------------
  ''' </summary>

  ''' <summary>
  ''' Until assigned, String fields are Nothing rather than "". Comparisons with = treat Nothing and
  ''' "" as equal, but member calls such as Length throw.
  ''' </summary>
  Private m_CheckIntegerText As String
  ''' <summary>
  ''' Until assigned, an enum field holds the member whose value is 0.
  ''' </summary>
  Private m_CommandState As m_CommandStates
  Private m_CommandVpnCommand As m_VpnCommands
  Private m_CommandVpnName As String
  Private m_CommandVpnPassword As String
  Private m_CommandVpnServer As String
  Private m_CommandVpnUser As String
  Private m_ConnectAddress As String
  Private m_ConnectAuthenticate As String
  Private m_ConnectBand As String
  Private m_ConnectByMac As Boolean
  Private m_ConnectChannel As String
  Private m_ConnectDisabled As String
  Private m_ConnectMac As String
  Private m_ConnectPassword As String
  Private m_ConnectProtocol As String
  Private m_ConnectQuality As String
  Private m_ConnectRunning As String
  Private m_ConnectRxRate As String
  Private m_ConnectSecurity As String
  Private m_ConnectSignal As String
  Private m_ConnectSnr As String
  Private m_ConnectSsid As String
  Private m_ConnectState As m_ConnectStates
  Private m_ConnectStateLast As m_ConnectStates
  Private m_ConnectStatus As String
  ''' <summary>
  ''' Until assigned, a Date field is Date.MinValue. Elapsed-time arithmetic against it gives a span
  ''' of roughly two thousand years rather than zero.
  ''' </summary>
  Private m_ConnectTime As Date
  ''' <summary>
  ''' Integer settings start at 0 until assigned. Any division or timeout built from them must allow
  ''' for zero.
  ''' </summary>
  Private m_ConnectTimeout As Integer
  Private m_ConnectTxRate As String
  Private m_Debug As Boolean
  Private m_DnsServer As String
  Private m_Interface As m_Interfaces
  ''' <summary>
  ''' This document belongs to WebBrowserInternet and follows the same UI-thread rule. It is
  ''' replaced when the browser navigates, so a held reference can go stale.
  ''' </summary>
  Private m_InternetDocument As HtmlDocument
  Private m_InternetState As m_InternetStates
  Private m_InternetStatus As String
  Private m_InternetTime As Date
  Private m_LoginIp As String
  Private m_NetworkAddress As String
  Private m_NetworkAvailable As Boolean
  Private m_NetworkDebug As Boolean
  Private m_NetworkExpires As String
  Private m_NetworkGateway As String
  Private m_NetworkRxPackets As String
  Private m_NetworkRxRate As String
  Private m_NetworkState As m_NetworkStates
  Private m_NetworkStateLast As m_NetworkStates
  Private m_NetworkStatus As String
  Private m_NetworkStatusLast As String
  ''' <summary>
  ''' These threads run outside the UI thread, so they must not touch controls directly. A thread
  ''' that is not a background thread keeps the process alive after the form closes.
  ''' </summary>
  Private m_NetworkThread As Thread
  Private m_NetworkTimeout As Integer
  Private m_NetworkTxPackets As String
  Private m_NetworkTxRate As String
  Private m_NetworkUrl As String
  Private m_NetworkWarning As String
  Private m_ProcessRunning As Boolean
  Private m_ProcessThread As Thread
  Private m_RecommendChannelWidth As String
  Private m_RecommendDistance As String
  Private m_RecommendSetEnabled As Boolean
  Private m_RecommendStationRoaming As String
  Private m_RecommendWirelessProtocol As String
  Private m_ScanBackground As Boolean
  Private m_ScanBackgroundPossible As Boolean
  Private m_ScanBand2 As String
  Private m_ScanBand5 As String
  Private m_ScanDuration As Integer
  Private m_ScanForgetLast As Integer
  Private m_ScanPublic As Boolean
  Private m_ScanRounds As Integer
  Private m_ScanSort As Library.GridViewSortCompare
  Private m_ScanTime As Date
  Private m_ScanTime2 As Date
  Private m_ScanTime5 As Date
  ''' <summary>
  ''' Unlike the other fields, this one is Public, so code outside this class can read and write it.
  ''' Renaming it or changing its type affects those callers too.
  ''' </summary>
  Public m_Search As Boolean
  Private m_SearchCount As Integer
  Private m_SearchDebug As Boolean
  Private m_SearchNetworkState As m_NetworkStates
  Private m_SearchRevisit As Integer
  Private m_SearchRow As Integer
  Private m_SearchSignal As Integer
  Private m_SearchSort As Library.GridViewSortCompare
  ''' <summary>
  ''' This is Public like m_Search. Plain fields carry no locking, so changes from one thread are
  ''' not guaranteed to be seen in order by another.
  ''' </summary>
  Public m_SearchState As m_SearchStates
  Private m_SearchStateLast As m_SearchStates
  Private m_SearchTime As Date
  Private m_SearchTimeout As Integer
  ''' <summary>
  ''' This is Public like m_Search and m_SearchState.
  ''' </summary>
  Public m_SearchUpdate As Boolean
  Private m_StatusCount As Integer
  Private m_StatusMessage As String
  Private m_SystemVersion As String
  Private m_SystemVoltage As String
  Private m_SystemTemperature As String
  Private m_TelnetHeight As Integer
  Private m_TelnetPrompt As String
  Private m_TelnetWidth As Integer
  Private m_TxPowerAntennaGain As String
  Private m_TxPowerCountry As String
  Private m_TxPowerFrequencyMode As String
  Private m_TxPowerTxPower As String
  Private m_TxPowerTxPowerMode As String
  Private m_VpnName As String
  Private m_VpnPassword As String
  Private m_VpnRxPackets As String
  Private m_VpnRxRate As String
  Private m_VpnServer As String
  Private m_VpnState As m_VpnStates
  Private m_VpnStateLast As m_VpnStates
  Private m_VpnStatus As String
  Private m_VpnTxPackets As String
  Private m_VpnTxRate As String
  Private m_VpnUser As String
  Private m_WlanMac As String
  Private m_WlanMacEdit As Boolean
  Private m_WlanMacUpdate As Boolean
  Private m_WebClientReturn As Boolean

#End Region
End Class
