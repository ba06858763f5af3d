' Holds the main form's serial port, packet buffers, a string grid and public flags, and releases
' designer components when the form is disposed.
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents SerialPort As New SerialPort

    ''' <summary>
    ''' Visual Basic array bounds are inclusive, so each packet buffer holds 2001 bytes, indexes 0
    ''' to 2000.
    ''' </summary>
    Dim InPacket(2000) As Byte
    Dim OutPacket(2000) As Byte
    Dim XOut(133) As Byte

    Public Display(81, 41) As String

    Public ComboBoxEnable As Boolean = False
    Public SbasicChanged As Boolean = False
    Public ColorOn As Boolean = True
    Public Richtext3Updated As Boolean = False
    Public Startup As Boolean = True
    Public SerialPortFound As Boolean = True
    Public EchoOn As Boolean = True
    Public RadioAsciiCharacters As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
