' Declares the designer-managed half of the main form: device and probe objects, a mode value and
' a command string that the form's methods share, fixed codes for field kind and probe slot, and
' the controls that make up the window. The class is Partial, so these fields join the members
' declared in the form's other part into one type at compile time. Each control field is
' WithEvents, which lets any method with a Handles clause naming that field receive the control's
' events.
Imports Microsoft.VisualBasic
Imports System
Imports System.Threading
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Timers
Imports System.Net.Sockets
Imports System.Windows.Forms.VisualStyles

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so any code holding the form can read or replace this reference; the declaration has
    ''' no initializer and creates nothing by itself.
    ''' </summary>
    Public _monitEM As monitEM
    ''' <summary>
    ''' Typed as Object so it can serve as a SyncLock target; it has no initializer, and SyncLock on
    ''' Nothing throws ArgumentNullException, so an object must be assigned here before the first
    ''' lock.
    ''' </summary>
    Dim TimerSampleLock As Object
    ''' <summary>
    ''' An Integer field with no initializer starts at 0 until some code assigns a mode.
    ''' </summary>
    Public mode As Integer
    ''' <summary>
    ''' Starts as Nothing rather than an empty string; the Visual Basic = operator treats Nothing
    ''' and "" as equal, but calling a String method on it throws NullReferenceException.
    ''' </summary>
    Public generalCommand As String
    ''''active probes index values
    Public monitEMprobe As probeMonitEM
    ''' <summary>
    ''' Declared with Dim at class level, so it is Private to Main, unlike the Public probe field
    ''' above it.
    ''' </summary>
    Dim monitEMprobe2 As probeMonitEM
    ''' <summary>
    ''' The field-kind codes and the probe-slot codes reuse the same values 1 and 2, so a bare
    ''' number cannot say which pair it belongs to; code must know from context whether, for
    ''' example, 2 means the magnetic field or the second probe. Private Const values are fixed at
    ''' compile time.
    ''' </summary>
    Private Const ElectricField As Int32 = 1
    Private Const MagneticField As Int32 = 2
    Private Const Probe1 As Int32 = 1
    Private Const Probe2 As Int32 = 2

    'active probes selection
    ''' <summary>
    ''' No instance is created by this declaration, so it stays Nothing until one is assigned and
    ''' must be checked before use.
    ''' </summary>
    Private _formLiveView As FormLiveView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control field visible throughout the assembly, not only inside Main.
    ''' Because the fields are WithEvents, assigning a different control to one detaches its Handles
    ''' methods from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents TimerOfflineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelPanelSolarValue As System.Windows.Forms.Label
    Friend WithEvents LabelPanelSolar As System.Windows.Forms.Label
    Friend WithEvents ModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonRefresh As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxBatteryAlarm As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A_BATTERY is a TextBox, so any value typed into it arrives as a String and must be parsed
    ''' before it can be compared with a number; the same holds for A_LEVELF and L_RELAY_TIMEOUT
    ''' below.
    ''' </summary>
    Friend WithEvents A_BATTERY As System.Windows.Forms.TextBox
    Friend WithEvents LabelLimitBattery As System.Windows.Forms.Label
    Friend WithEvents ButtonRestart As System.Windows.Forms.Button
    Friend WithEvents ButtonProbeCalib As System.Windows.Forms.Button
    Friend WithEvents LabelWindowsInterval As System.Windows.Forms.Label
    Friend WithEvents ButtonDownloadData As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ButtonDownloadLog As System.Windows.Forms.Button
    Friend WithEvents CheckBoxLogDownload As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDownload As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDownloadInterval As System.Windows.Forms.Label
    Friend WithEvents T_PW_LOG As System.Windows.Forms.TextBox
    Friend WithEvents LabelFirmware As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents T_TEMP_LOG As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxLogOptions As System.Windows.Forms.GroupBox
    Friend WithEvents LabelLogTemperature As System.Windows.Forms.Label
    Friend WithEvents LabelLogPower As System.Windows.Forms.Label
    Friend WithEvents CheckBoxCallOnPowerOn As System.Windows.Forms.CheckBox
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecriptFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateMonitEMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBoxFieldDobleValue As System.Windows.Forms.GroupBox
    Friend WithEvents LabelProbe2 As System.Windows.Forms.Label
    Friend WithEvents LabelProbe1 As System.Windows.Forms.Label
    Friend WithEvents LabelMagneticFieldValueTotal As System.Windows.Forms.Label
    Friend WithEvents LabelElectricFieldValueTotal As System.Windows.Forms.Label
    Friend WithEvents ButtonConnect As System.Windows.Forms.Button
    Friend WithEvents ButtonNormalMode As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBoxLog As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLog2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ButtonOffset As System.Windows.Forms.Button
    Friend WithEvents TextBoxOffset As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents LabelEthernetStatus As System.Windows.Forms.Label
    Friend WithEvents ConnectThroughEthernetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonTemporalGraph As System.Windows.Forms.Button
    Friend WithEvents LabelBatterySOC As System.Windows.Forms.Label
    Friend WithEvents Label_L_RELAY_TIMEOUT As System.Windows.Forms.Label
    Friend WithEvents L_RELAY_TIMEOUT As System.Windows.Forms.TextBox
    Friend WithEvents LabelSecondsRelay As System.Windows.Forms.Label
    Friend WithEvents LabelSetupMode As System.Windows.Forms.Label
    ''' <summary>
    ''' F_PROBE is a CheckBox, so its setting is read through Checked or CheckState, not through
    ''' Text.
    ''' </summary>
    Friend WithEvents F_PROBE As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLevelAlarmFast As System.Windows.Forms.CheckBox
    Friend WithEvents LabelUnitAlarmFast As System.Windows.Forms.Label
    Friend WithEvents A_LEVELF As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSwitchToNormalMode As System.Windows.Forms.Button
    Friend WithEvents LabelFieldValueTotalMAxFastRMS As System.Windows.Forms.Label
    Friend WithEvents LabelFieldFastDescription As System.Windows.Forms.Label
    Friend WithEvents ModBusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' T_RHUM_LOG, like T_PW_LOG and T_TEMP_LOG, is a TextBox whose content is text until parsed,
    ''' and an empty or non-numeric entry fails a strict numeric conversion.
    ''' </summary>
    Friend WithEvents T_RHUM_LOG As System.Windows.Forms.TextBox
    Friend WithEvents LabelLogHumidity As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents SearchGPSPostionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' HTTPS_ON is a CheckBox, so code reads its on or off state from Checked.
    ''' </summary>
    Friend WithEvents HTTPS_ON As System.Windows.Forms.CheckBox
    Friend WithEvents LabelLogTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents LabelLogPowerUnits As System.Windows.Forms.Label
    Friend WithEvents LabelLogHumidityUnits As System.Windows.Forms.Label
End Class
