Imports System.Management
Imports System.Net.Dns
Imports system.Net
Imports system.net.Mail
Imports Microsoft.Win32
Imports System.Net.Sockets
Imports SybeRex.Shares
Imports SybeRex.Device
Imports SybeRex.Util
Imports SybeRex.HotSyncs
Imports TabPages
Imports System.Environment
Imports System.Drawing.SystemIcons
Imports SybeRex.NetworkDrive
Imports SybeRex.HDIcons
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.ServiceProcess
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so the component container is
        ' released only then; when it is False, managed members may already be finalized and must
        ' not be touched. components stays Nothing when the form hosts no container-based
        ' component, which is why it is checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the Form always releases its window handle and child
        ' controls; returning early before it would leak the handle.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnSamba As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tmrCheckMaximize As System.Windows.Forms.Timer

    ''' <summary>
    ''' udpRDC, udp and udpStorlink are separate UdpClient instances, each owning its own socket, so
    ''' closing one leaves the others open.
    ''' </summary>
    Dim udpRDC As UdpClient
    ''' <summary>
    ''' trSearch and trShowPB hold Thread objects that run off the UI thread; code on those threads
    ''' can reach controls only through Invoke or BeginInvoke on the form.
    ''' </summary>
    Dim trSearch As Thread
    Dim l As Integer
    Dim m As Integer
    Dim test As Integer
    Dim Pcnt As Integer
    Dim udp As UdpClient
    Public da As SQLiteDataAdapter
    ''' <summary>
    ''' Errmsg is a plain Public String with no synchronization, so a value written on one thread
    ''' carries no ordering guarantee relative to other fields read on another.
    ''' </summary>
    Public Errmsg As String
    ''' <summary>
    ''' DirectoryEntry is a Component, so WithEvents can bind only its Disposed event here.
    ''' </summary>
    Friend WithEvents DrComputer As System.DirectoryServices.DirectoryEntry
    Dim udpStorlink As UdpClient
    Public trShowPB As Thread
    Private lvwColumnSorter As ListViewColumnSorter
    ''' <summary>
    ''' The auto-shut hour, minute and type are stored as Strings, so any time comparison or
    ''' arithmetic on them needs a numeric conversion first. A Nothing or empty value will fail that
    ''' conversion.
    ''' </summary>
    Private autoshut_type As String
    Private autoshut_hour As String
    Private autoshut_min As String
    ''' <summary>
    ''' timestart is an Integer that starts at 0 until assigned.
    ''' </summary>
    Private timestart As Integer

End Class
