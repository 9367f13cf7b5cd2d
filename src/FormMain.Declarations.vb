' Holds the main window's shared state: command values kept as text, connection objects, scan
' results with two mutexes, a settings file path and a table of MAC prefixes. The constructor
' builds the designer's controls, and Dispose releases the designer's component container before
' disposing the base form.
Imports System.ComponentModel
Imports System.Net
Imports System.Threading
Imports MikroTikAid.Library
Imports MikroTikAid.Common
Imports MikroTikAid.General

Partial Public Class FormMain
    Inherits Form

#Region "User Declarations"
    Private m_Api As New Api
    ''' <summary>
    ''' Every command value is stored as a string, so numbers such as gain "0" and power "30" stay
    ''' as text; the empty ones have no default.
    ''' </summary>
    Private m_CommandAntennaGain As String = "0"
    Private m_CommandBand As String = ""
    Private m_CommandChannel As String = ""
    Private m_CommandChannelWidth As String = "20mhz"
    Private m_CommandCountry As String = "no_country_set"
    Private m_CommandDistance As String = "dynamic"
    Private m_CommandDnsServer As String = ""
    Private m_CommandFrequencyMode As String = "manual-txpower"
    Private m_CommandMac As String = ""
    Private m_CommandPassword As String = ""
    Private m_CommandSecurity As String = ""
    Private m_CommandSsid As String = ""
    Private m_CommandStationRoaming As String = "disabled"
    Private m_CommandTxPower As String = "30"
    Private m_CommandTxPowerMode As String = "all-rates-fixed"
    Private m_CommandWlanMac As String = ""
    Private m_CommandWirelessProtocol As String = "any"
    Private m_GridToolTip As Boolean = False
    Private m_Initialized As Boolean = False
    Private m_ScanDataList As New List(Of m_ScanData)
    Private m_ScanDataMutex As New Mutex
    Private m_ScanSortMutex As New Mutex
    ''' <summary>
    ''' The path is built from the executable's directory, so the settings file sits beside the
    ''' application.
    ''' </summary>
    Private m_SettingsFileName As String = My.Application.Info.DirectoryPath & "\MikroTikAid.ini"

    Private m_SystemFirstTime As Boolean = True
    Private m_SystemVersionCheck As Boolean = True
    Private m_Telnet As New Telnet
    Private m_VpnDisclaimer As Boolean = False
    Private m_VpnNames As New List(Of String)
    ''' <summary>
    ''' Each row pairs a vendor label (column 0) with a three-byte prefix in colon hex (column 1).
    ''' </summary>
    Private m_WlanMacAddresses As String(,) = {{"MikroTik", "6C:3B:6B"},
                                           {"Apple", "28:F0:76"},
                                           {"Wifi Alliance", "50:6F:9A"}}

    ''' <summary>
    ''' WithEvents lets methods attach to this client's events through Handles clauses.
    ''' </summary>
    Private WithEvents m_WebClient As New WebClient
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Clean up any resources being used.</summary>
    ''' <param name="disposing">True if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
