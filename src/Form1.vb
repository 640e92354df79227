' Holds the designer side of a Windows Forms partial class: it builds the form, releases its
' component container on disposal, and declares the controls plus private fields for a queue,
' configuration, logger and TCP objects. Controls cover stage speeds, acceleration and
' deceleration, joystick speeds, load position, settings and account actions.
Imports System.Net.Sockets

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent runs first, so the controls exist by the time the constructor returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes base disposal run even if releasing the container throws.
        Try
            ' The container is released only on explicit disposal, and only when one was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new control to a field
    ''' moves its handlers along.
    ''' </summary>
    Friend WithEvents SetZ0Button As System.Windows.Forms.Button
    Friend WithEvents forz_label1 As System.Windows.Forms.Label
    Friend WithEvents forz_label2 As System.Windows.Forms.Label
    Friend WithEvents StageHomeSpeedZNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents StageMaxSpeedZNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpeedsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents forz_label6 As System.Windows.Forms.Label
    Friend WithEvents StageDecelerationZNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents StageDecelerationLabel As System.Windows.Forms.Label
    Friend WithEvents StageDecelerationNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents forz_label5 As System.Windows.Forms.Label
    Friend WithEvents StageAccelerationZNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents StageAccelerationLabel As System.Windows.Forms.Label
    Friend WithEvents StageAccelerationNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents GoLoadPositionButton As System.Windows.Forms.Button
    Friend WithEvents SetLoadPositionButton As System.Windows.Forms.Button
    Friend WithEvents MoveLoadPositionAfterProgram As System.Windows.Forms.CheckBox
    Friend WithEvents JoystickSuperSlowNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents JoystickSuperSlowSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents JoystickSuperSlowSpeedZNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents forz_label7 As System.Windows.Forms.Label
    Friend WithEvents SaveSettingsButton1 As System.Windows.Forms.Button
    Friend WithEvents LimitSwitchBufferLabel As System.Windows.Forms.Label
    Friend WithEvents LimitSwitchBufferNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents StartProgramOnLoadCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LaunchOperatorInterfaceButton As System.Windows.Forms.Button
    Friend WithEvents ChangeUserPasswordButton As System.Windows.Forms.Button
    Friend WithEvents ChangeAdminPasswordButton As System.Windows.Forms.Button
    Friend WithEvents LogOutButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Dim fields here are Private; this Queue is non-generic, so it holds items as Object.
    ''' </summary>
    Dim invokes As Queue
    Dim configs As Configuration
    Dim logs As Logger

    ''' <summary>
    ''' These start as Nothing; declaring them opens no socket, so any use must come after they are
    ''' assigned.
    ''' </summary>
    Dim connection As TcpListener
    Dim client As TcpClient
    Dim stream As NetworkStream

End Class
