Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectThroughEthernetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.LowFrequencyLimitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WorkersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModBusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerOfflineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DecriptFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateMonitEMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchGPSPostionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxCommunication = New System.Windows.Forms.GroupBox()
        Me.HTTPS_ON = New System.Windows.Forms.CheckBox()
        Me.LabelEthernetStatus = New System.Windows.Forms.Label()
        Me.T_DOWNLOAD = New System.Windows.Forms.ComboBox()
        Me.ButtonComunicationTest = New System.Windows.Forms.Button()
        Me.CheckBoxCallOnPowerOn = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLogDownload = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDownload = New System.Windows.Forms.CheckBox()
        Me.LabelDownloadInterval = New System.Windows.Forms.Label()
        Me.IP_PORT = New System.Windows.Forms.TextBox()
        Me.IP_PATH = New System.Windows.Forms.TextBox()
        Me.IP_HOST = New System.Windows.Forms.TextBox()
        Me.LabelServerPort = New System.Windows.Forms.Label()
        Me.LabelServerPath = New System.Windows.Forms.Label()
        Me.S_APN_PASS = New System.Windows.Forms.TextBox()
        Me.LabelServerHost = New System.Windows.Forms.Label()
        Me.S_APN_USER = New System.Windows.Forms.TextBox()
        Me.LabelAPNPassword = New System.Windows.Forms.Label()
        Me.S_APN = New System.Windows.Forms.TextBox()
        Me.LabelAPNuser = New System.Windows.Forms.Label()
        Me.S_PIN = New System.Windows.Forms.TextBox()
        Me.LabelAPN = New System.Windows.Forms.Label()
        Me.LabelPinCode = New System.Windows.Forms.Label()
        Me.GroupBoxLightAndSound = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.L_SOUND = New System.Windows.Forms.CheckBox()
        Me.L_SOUND_TOFF = New System.Windows.Forms.TextBox()
        Me.L_LIGHT_L_TOFF = New System.Windows.Forms.TextBox()
        Me.L_LIGHT_S_PERIOD = New System.Windows.Forms.TextBox()
        Me.L_LIGHT_L = New System.Windows.Forms.CheckBox()
        Me.L_SOUND_TON = New System.Windows.Forms.TextBox()
        Me.L_LIGHT_L_TON = New System.Windows.Forms.TextBox()
        Me.L_LIGHT_S = New System.Windows.Forms.CheckBox()
        Me.GroupBoxFieldDobleValue = New System.Windows.Forms.GroupBox()
        Me.LabelHFieldValueZ = New System.Windows.Forms.Label()
        Me.LabelHFieldValueY = New System.Windows.Forms.Label()
        Me.LabelHFieldValueX = New System.Windows.Forms.Label()
        Me.LabelEFieldValueZ = New System.Windows.Forms.Label()
        Me.LabelEFieldValueY = New System.Windows.Forms.Label()
        Me.LabelEFieldValueX = New System.Windows.Forms.Label()
        Me.LabelProbe2 = New System.Windows.Forms.Label()
        Me.LabelProbe1 = New System.Windows.Forms.Label()
        Me.LabelMagneticFieldValueTotal = New System.Windows.Forms.Label()
        Me.LabelElectricFieldValueTotal = New System.Windows.Forms.Label()
        Me.GroupBoxMeasurement = New System.Windows.Forms.GroupBox()
        Me.F_PROBE = New System.Windows.Forms.CheckBox()
        Me.LabelWindowsAveragingMapem = New System.Windows.Forms.Label()
        Me.LabelDataLogIntervalMapem = New System.Windows.Forms.Label()
        Me.CheckBoxMapEM = New System.Windows.Forms.CheckBox()
        Me.T_WINDOWS = New System.Windows.Forms.ComboBox()
        Me.T_MEMORY = New System.Windows.Forms.ComboBox()
        Me.LabelWindowsInterval = New System.Windows.Forms.Label()
        Me.LabelIntervalTime = New System.Windows.Forms.Label()
        Me.Label_per_battery = New System.Windows.Forms.Label()
        Me.LabelUnitAlarm = New System.Windows.Forms.Label()
        Me.A_LEVEL = New System.Windows.Forms.TextBox()
        Me.GroupBoxGeneral = New System.Windows.Forms.GroupBox()
        Me.ButtonProbeCalib = New System.Windows.Forms.Button()
        Me.CheckBoxDateSync = New System.Windows.Forms.CheckBox()
        Me.PROBE = New System.Windows.Forms.TextBox()
        Me.LabelProbe = New System.Windows.Forms.Label()
        Me.TIME = New System.Windows.Forms.TextBox()
        Me.LabelDate = New System.Windows.Forms.Label()
        Me.SERIAL = New System.Windows.Forms.TextBox()
        Me.labelSerial = New System.Windows.Forms.Label()
        Me.GroupBoxAlarm = New System.Windows.Forms.GroupBox()
        Me.LabelUnitAlarmFast = New System.Windows.Forms.Label()
        Me.A_LEVELF = New System.Windows.Forms.TextBox()
        Me.CheckBoxLevelAlarmFast = New System.Windows.Forms.CheckBox()
        Me.LabelSecondsRelay = New System.Windows.Forms.Label()
        Me.Label_L_RELAY_TIMEOUT = New System.Windows.Forms.Label()
        Me.L_RELAY_TIMEOUT = New System.Windows.Forms.TextBox()
        Me.A_LEVEL_WINDOW = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.A_TEMP_MAX = New System.Windows.Forms.TextBox()
        Me.A_TEMP_MIN = New System.Windows.Forms.TextBox()
        Me.CheckBoxTemperatureAlarm = New System.Windows.Forms.CheckBox()
        Me.LabelUnit2Alarm = New System.Windows.Forms.Label()
        Me.A_LEVEL2 = New System.Windows.Forms.TextBox()
        Me.CheckBoxDoorAlarm = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLevelAlarm = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CheckBoxBatteryAlarm = New System.Windows.Forms.CheckBox()
        Me.A_BATTERY = New System.Windows.Forms.TextBox()
        Me.LabelLimitBattery = New System.Windows.Forms.Label()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelSetupMode = New System.Windows.Forms.Label()
        Me.LabelBatterySOC = New System.Windows.Forms.Label()
        Me.LabelDoorRelayStateValue = New System.Windows.Forms.Label()
        Me.LabelDoorRelayState = New System.Windows.Forms.Label()
        Me.LabelVBattery = New System.Windows.Forms.Label()
        Me.LabelFirmware = New System.Windows.Forms.Label()
        Me.LabelPanelSolarValue = New System.Windows.Forms.Label()
        Me.LabelPanelSolar = New System.Windows.Forms.Label()
        Me.LabelMemoryCard = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelSupplyValue = New System.Windows.Forms.Label()
        Me.LabelSupply = New System.Windows.Forms.Label()
        Me.LabelTemperatureValue = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelTemperature = New System.Windows.Forms.Label()
        Me.ProgressBarBattery = New System.Windows.Forms.ProgressBar()
        Me.LabelBattery = New System.Windows.Forms.Label()
        Me.LabelFieldValueTotal = New System.Windows.Forms.Label()
        Me.GroupBoxField = New System.Windows.Forms.GroupBox()
        Me.LabelFieldValueTotalMAxFastRMS = New System.Windows.Forms.Label()
        Me.LabelFieldFastDescription = New System.Windows.Forms.Label()
        Me.ButtonTemporalGraph = New System.Windows.Forms.Button()
        Me.LabelFieldValueZ = New System.Windows.Forms.Label()
        Me.LabelFieldValueY = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelFieldTotalDescription = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelFieldValueX = New System.Windows.Forms.Label()
        Me.ButtonRefresh = New System.Windows.Forms.Button()
        Me.ButtonRestart = New System.Windows.Forms.Button()
        Me.ButtonDownloadData = New System.Windows.Forms.Button()
        Me.ButtonDownloadLog = New System.Windows.Forms.Button()
        Me.T_PW_LOG = New System.Windows.Forms.TextBox()
        Me.T_TEMP_LOG = New System.Windows.Forms.TextBox()
        Me.GroupBoxLogOptions = New System.Windows.Forms.GroupBox()
        Me.LabelLogHumidityUnits = New System.Windows.Forms.Label()
        Me.LabelLogTemperatureUnit = New System.Windows.Forms.Label()
        Me.LabelLogPowerUnits = New System.Windows.Forms.Label()
        Me.T_RHUM_LOG = New System.Windows.Forms.TextBox()
        Me.LabelLogHumidity = New System.Windows.Forms.Label()
        Me.LabelLogTemperature = New System.Windows.Forms.Label()
        Me.LabelLogPower = New System.Windows.Forms.Label()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.ButtonNormalMode = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBoxLog = New System.Windows.Forms.TextBox()
        Me.TextBoxLog2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ButtonOffset = New System.Windows.Forms.Button()
        Me.TextBoxOffset = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ButtonGPSPosition = New System.Windows.Forms.Button()
        Me.CheckBoxComaSeparator = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonSwitchToNormalMode = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBoxCommunication.SuspendLayout()
        Me.GroupBoxLightAndSound.SuspendLayout()
        Me.GroupBoxFieldDobleValue.SuspendLayout()
        Me.GroupBoxMeasurement.SuspendLayout()
        Me.GroupBoxGeneral.SuspendLayout()
        Me.GroupBoxAlarm.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxField.SuspendLayout()
        Me.GroupBoxLogOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.AboutToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectThroughEthernetToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'ConnectThroughEthernetToolStripMenuItem
        '
        Me.ConnectThroughEthernetToolStripMenuItem.Name = "ConnectThroughEthernetToolStripMenuItem"
        resources.ApplyResources(Me.ConnectThroughEthernetToolStripMenuItem, "ConnectThroughEthernetToolStripMenuItem")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'OptionToolStripMenuItem
        '
        Me.OptionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModeToolStripMenuItem, Me.LanguageToolStripMenuItem, Me.LowFrequencyLimitToolStripMenuItem, Me.PortToolStripMenuItem, Me.ModBusToolStripMenuItem})
        Me.OptionToolStripMenuItem.Name = "OptionToolStripMenuItem"
        resources.ApplyResources(Me.OptionToolStripMenuItem, "OptionToolStripMenuItem")
        '
        'ModeToolStripMenuItem
        '
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NormalToolStripMenuItem, Me.AdvancedToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        resources.ApplyResources(Me.ModeToolStripMenuItem, "ModeToolStripMenuItem")
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        resources.ApplyResources(Me.NormalToolStripMenuItem, "NormalToolStripMenuItem")
        '
        'AdvancedToolStripMenuItem
        '
        Me.AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        resources.ApplyResources(Me.AdvancedToolStripMenuItem, "AdvancedToolStripMenuItem")
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        resources.ApplyResources(Me.LanguageToolStripMenuItem, "LanguageToolStripMenuItem")
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.Items.AddRange(New Object() {resources.GetString("ToolStripComboBox1.Items"), resources.GetString("ToolStripComboBox1.Items1")})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        resources.ApplyResources(Me.ToolStripComboBox1, "ToolStripComboBox1")
        '
        'LowFrequencyLimitToolStripMenuItem
        '
        Me.LowFrequencyLimitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoneToolStripMenuItem, Me.GeneralToolStripMenuItem, Me.WorkersToolStripMenuItem})
        Me.LowFrequencyLimitToolStripMenuItem.Name = "LowFrequencyLimitToolStripMenuItem"
        resources.ApplyResources(Me.LowFrequencyLimitToolStripMenuItem, "LowFrequencyLimitToolStripMenuItem")
        '
        'NoneToolStripMenuItem
        '
        Me.NoneToolStripMenuItem.Name = "NoneToolStripMenuItem"
        resources.ApplyResources(Me.NoneToolStripMenuItem, "NoneToolStripMenuItem")
        Me.NoneToolStripMenuItem.Tag = "2"
        '
        'GeneralToolStripMenuItem
        '
        Me.GeneralToolStripMenuItem.Name = "GeneralToolStripMenuItem"
        resources.ApplyResources(Me.GeneralToolStripMenuItem, "GeneralToolStripMenuItem")
        Me.GeneralToolStripMenuItem.Tag = "1"
        '
        'WorkersToolStripMenuItem
        '
        Me.WorkersToolStripMenuItem.Name = "WorkersToolStripMenuItem"
        resources.ApplyResources(Me.WorkersToolStripMenuItem, "WorkersToolStripMenuItem")
        Me.WorkersToolStripMenuItem.Tag = "0"
        '
        'PortToolStripMenuItem
        '
        Me.PortToolStripMenuItem.Name = "PortToolStripMenuItem"
        resources.ApplyResources(Me.PortToolStripMenuItem, "PortToolStripMenuItem")
        '
        'ModBusToolStripMenuItem
        '
        Me.ModBusToolStripMenuItem.Name = "ModBusToolStripMenuItem"
        resources.ApplyResources(Me.ModBusToolStripMenuItem, "ModBusToolStripMenuItem")
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DebugToolStripMenuItem, Me.TimerOfflineToolStripMenuItem, Me.DecriptFileToolStripMenuItem, Me.UpdateMonitEMToolStripMenuItem, Me.SaveLogToolStripMenuItem, Me.SearchGPSPostionToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        resources.ApplyResources(Me.ToolsToolStripMenuItem, "ToolsToolStripMenuItem")
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        resources.ApplyResources(Me.DebugToolStripMenuItem, "DebugToolStripMenuItem")
        '
        'TimerOfflineToolStripMenuItem
        '
        Me.TimerOfflineToolStripMenuItem.Name = "TimerOfflineToolStripMenuItem"
        resources.ApplyResources(Me.TimerOfflineToolStripMenuItem, "TimerOfflineToolStripMenuItem")
        Me.TimerOfflineToolStripMenuItem.Tag = "1"
        '
        'DecriptFileToolStripMenuItem
        '
        Me.DecriptFileToolStripMenuItem.Name = "DecriptFileToolStripMenuItem"
        resources.ApplyResources(Me.DecriptFileToolStripMenuItem, "DecriptFileToolStripMenuItem")
        '
        'UpdateMonitEMToolStripMenuItem
        '
        Me.UpdateMonitEMToolStripMenuItem.Name = "UpdateMonitEMToolStripMenuItem"
        resources.ApplyResources(Me.UpdateMonitEMToolStripMenuItem, "UpdateMonitEMToolStripMenuItem")
        Me.UpdateMonitEMToolStripMenuItem.Tag = "updateFirmware"
        '
        'SaveLogToolStripMenuItem
        '
        Me.SaveLogToolStripMenuItem.Name = "SaveLogToolStripMenuItem"
        resources.ApplyResources(Me.SaveLogToolStripMenuItem, "SaveLogToolStripMenuItem")
        '
        'SearchGPSPostionToolStripMenuItem
        '
        Me.SearchGPSPostionToolStripMenuItem.Name = "SearchGPSPostionToolStripMenuItem"
        resources.ApplyResources(Me.SearchGPSPostionToolStripMenuItem, "SearchGPSPostionToolStripMenuItem")
        Me.SearchGPSPostionToolStripMenuItem.Tag = "GPSPosition"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'GroupBoxCommunication
        '
        Me.GroupBoxCommunication.Controls.Add(Me.HTTPS_ON)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelEthernetStatus)
        Me.GroupBoxCommunication.Controls.Add(Me.T_DOWNLOAD)
        Me.GroupBoxCommunication.Controls.Add(Me.ButtonComunicationTest)
        Me.GroupBoxCommunication.Controls.Add(Me.CheckBoxCallOnPowerOn)
        Me.GroupBoxCommunication.Controls.Add(Me.CheckBoxLogDownload)
        Me.GroupBoxCommunication.Controls.Add(Me.CheckBoxDownload)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelDownloadInterval)
        Me.GroupBoxCommunication.Controls.Add(Me.IP_PORT)
        Me.GroupBoxCommunication.Controls.Add(Me.IP_PATH)
        Me.GroupBoxCommunication.Controls.Add(Me.IP_HOST)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelServerPort)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelServerPath)
        Me.GroupBoxCommunication.Controls.Add(Me.S_APN_PASS)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelServerHost)
        Me.GroupBoxCommunication.Controls.Add(Me.S_APN_USER)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelAPNPassword)
        Me.GroupBoxCommunication.Controls.Add(Me.S_APN)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelAPNuser)
        Me.GroupBoxCommunication.Controls.Add(Me.S_PIN)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelAPN)
        Me.GroupBoxCommunication.Controls.Add(Me.LabelPinCode)
        resources.ApplyResources(Me.GroupBoxCommunication, "GroupBoxCommunication")
        Me.GroupBoxCommunication.Name = "GroupBoxCommunication"
        Me.GroupBoxCommunication.TabStop = False
        '
        'HTTPS_ON
        '
        resources.ApplyResources(Me.HTTPS_ON, "HTTPS_ON")
        Me.HTTPS_ON.Name = "HTTPS_ON"
        Me.HTTPS_ON.UseVisualStyleBackColor = True
        '
        'LabelEthernetStatus
        '
        resources.ApplyResources(Me.LabelEthernetStatus, "LabelEthernetStatus")
        Me.LabelEthernetStatus.Name = "LabelEthernetStatus"
        '
        'T_DOWNLOAD
        '
        Me.T_DOWNLOAD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.T_DOWNLOAD.FormattingEnabled = True
        resources.ApplyResources(Me.T_DOWNLOAD, "T_DOWNLOAD")
        Me.T_DOWNLOAD.Items.AddRange(New Object() {resources.GetString("T_DOWNLOAD.Items"), resources.GetString("T_DOWNLOAD.Items1"), resources.GetString("T_DOWNLOAD.Items2"), resources.GetString("T_DOWNLOAD.Items3"), resources.GetString("T_DOWNLOAD.Items4"), resources.GetString("T_DOWNLOAD.Items5"), resources.GetString("T_DOWNLOAD.Items6"), resources.GetString("T_DOWNLOAD.Items7"), resources.GetString("T_DOWNLOAD.Items8")})
        Me.T_DOWNLOAD.Name = "T_DOWNLOAD"
        '
        'ButtonComunicationTest
        '
        resources.ApplyResources(Me.ButtonComunicationTest, "ButtonComunicationTest")
        Me.ButtonComunicationTest.Name = "ButtonComunicationTest"
        Me.ButtonComunicationTest.Tag = "GPRSCommnucationTest"
        Me.ButtonComunicationTest.UseVisualStyleBackColor = True
        '
        'CheckBoxCallOnPowerOn
        '
        resources.ApplyResources(Me.CheckBoxCallOnPowerOn, "CheckBoxCallOnPowerOn")
        Me.CheckBoxCallOnPowerOn.Name = "CheckBoxCallOnPowerOn"
        Me.CheckBoxCallOnPowerOn.UseVisualStyleBackColor = True
        '
        'CheckBoxLogDownload
        '
        resources.ApplyResources(Me.CheckBoxLogDownload, "CheckBoxLogDownload")
        Me.CheckBoxLogDownload.Name = "CheckBoxLogDownload"
        Me.CheckBoxLogDownload.UseVisualStyleBackColor = True
        '
        'CheckBoxDownload
        '
        resources.ApplyResources(Me.CheckBoxDownload, "CheckBoxDownload")
        Me.CheckBoxDownload.Name = "CheckBoxDownload"
        Me.CheckBoxDownload.UseVisualStyleBackColor = True
        '
        'LabelDownloadInterval
        '
        resources.ApplyResources(Me.LabelDownloadInterval, "LabelDownloadInterval")
        Me.LabelDownloadInterval.Name = "LabelDownloadInterval"
        '
        'IP_PORT
        '
        resources.ApplyResources(Me.IP_PORT, "IP_PORT")
        Me.IP_PORT.Name = "IP_PORT"
        '
        'IP_PATH
        '
        resources.ApplyResources(Me.IP_PATH, "IP_PATH")
        Me.IP_PATH.Name = "IP_PATH"
        '
        'IP_HOST
        '
        resources.ApplyResources(Me.IP_HOST, "IP_HOST")
        Me.IP_HOST.Name = "IP_HOST"
        '
        'LabelServerPort
        '
        resources.ApplyResources(Me.LabelServerPort, "LabelServerPort")
        Me.LabelServerPort.Name = "LabelServerPort"
        '
        'LabelServerPath
        '
        resources.ApplyResources(Me.LabelServerPath, "LabelServerPath")
        Me.LabelServerPath.Name = "LabelServerPath"
        '
        'S_APN_PASS
        '
        resources.ApplyResources(Me.S_APN_PASS, "S_APN_PASS")
        Me.S_APN_PASS.Name = "S_APN_PASS"
        '
        'LabelServerHost
        '
        resources.ApplyResources(Me.LabelServerHost, "LabelServerHost")
        Me.LabelServerHost.Name = "LabelServerHost"
        '
        'S_APN_USER
        '
        resources.ApplyResources(Me.S_APN_USER, "S_APN_USER")
        Me.S_APN_USER.Name = "S_APN_USER"
        '
        'LabelAPNPassword
        '
        resources.ApplyResources(Me.LabelAPNPassword, "LabelAPNPassword")
        Me.LabelAPNPassword.Name = "LabelAPNPassword"
        '
        'S_APN
        '
        resources.ApplyResources(Me.S_APN, "S_APN")
        Me.S_APN.Name = "S_APN"
        '
        'LabelAPNuser
        '
        resources.ApplyResources(Me.LabelAPNuser, "LabelAPNuser")
        Me.LabelAPNuser.Name = "LabelAPNuser"
        '
        'S_PIN
        '
        resources.ApplyResources(Me.S_PIN, "S_PIN")
        Me.S_PIN.Name = "S_PIN"
        '
        'LabelAPN
        '
        resources.ApplyResources(Me.LabelAPN, "LabelAPN")
        Me.LabelAPN.Name = "LabelAPN"
        '
        'LabelPinCode
        '
        resources.ApplyResources(Me.LabelPinCode, "LabelPinCode")
        Me.LabelPinCode.Name = "LabelPinCode"
        '
        'GroupBoxLightAndSound
        '
        Me.GroupBoxLightAndSound.Controls.Add(Me.Label8)
        Me.GroupBoxLightAndSound.Controls.Add(Me.Label6)
        Me.GroupBoxLightAndSound.Controls.Add(Me.Label3)
        Me.GroupBoxLightAndSound.Controls.Add(Me.Label1)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_SOUND)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_SOUND_TOFF)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_LIGHT_L_TOFF)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_LIGHT_S_PERIOD)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_LIGHT_L)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_SOUND_TON)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_LIGHT_L_TON)
        Me.GroupBoxLightAndSound.Controls.Add(Me.L_LIGHT_S)
        resources.ApplyResources(Me.GroupBoxLightAndSound, "GroupBoxLightAndSound")
        Me.GroupBoxLightAndSound.Name = "GroupBoxLightAndSound"
        Me.GroupBoxLightAndSound.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'L_SOUND
        '
        resources.ApplyResources(Me.L_SOUND, "L_SOUND")
        Me.L_SOUND.Name = "L_SOUND"
        Me.L_SOUND.UseVisualStyleBackColor = True
        '
        'L_SOUND_TOFF
        '
        resources.ApplyResources(Me.L_SOUND_TOFF, "L_SOUND_TOFF")
        Me.L_SOUND_TOFF.Name = "L_SOUND_TOFF"
        '
        'L_LIGHT_L_TOFF
        '
        resources.ApplyResources(Me.L_LIGHT_L_TOFF, "L_LIGHT_L_TOFF")
        Me.L_LIGHT_L_TOFF.Name = "L_LIGHT_L_TOFF"
        '
        'L_LIGHT_S_PERIOD
        '
        resources.ApplyResources(Me.L_LIGHT_S_PERIOD, "L_LIGHT_S_PERIOD")
        Me.L_LIGHT_S_PERIOD.Name = "L_LIGHT_S_PERIOD"
        '
        'L_LIGHT_L
        '
        resources.ApplyResources(Me.L_LIGHT_L, "L_LIGHT_L")
        Me.L_LIGHT_L.Name = "L_LIGHT_L"
        Me.L_LIGHT_L.UseVisualStyleBackColor = True
        '
        'L_SOUND_TON
        '
        resources.ApplyResources(Me.L_SOUND_TON, "L_SOUND_TON")
        Me.L_SOUND_TON.Name = "L_SOUND_TON"
        '
        'L_LIGHT_L_TON
        '
        resources.ApplyResources(Me.L_LIGHT_L_TON, "L_LIGHT_L_TON")
        Me.L_LIGHT_L_TON.Name = "L_LIGHT_L_TON"
        '
        'L_LIGHT_S
        '
        resources.ApplyResources(Me.L_LIGHT_S, "L_LIGHT_S")
        Me.L_LIGHT_S.BackColor = System.Drawing.SystemColors.Control
        Me.L_LIGHT_S.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_LIGHT_S.Name = "L_LIGHT_S"
        Me.L_LIGHT_S.UseVisualStyleBackColor = False
        '
        'GroupBoxFieldDobleValue
        '
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelHFieldValueZ)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelHFieldValueY)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelHFieldValueX)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelEFieldValueZ)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelEFieldValueY)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelEFieldValueX)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelProbe2)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelProbe1)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelMagneticFieldValueTotal)
        Me.GroupBoxFieldDobleValue.Controls.Add(Me.LabelElectricFieldValueTotal)
        resources.ApplyResources(Me.GroupBoxFieldDobleValue, "GroupBoxFieldDobleValue")
        Me.GroupBoxFieldDobleValue.Name = "GroupBoxFieldDobleValue"
        Me.GroupBoxFieldDobleValue.TabStop = False
        '
        'LabelHFieldValueZ
        '
        resources.ApplyResources(Me.LabelHFieldValueZ, "LabelHFieldValueZ")
        Me.LabelHFieldValueZ.Name = "LabelHFieldValueZ"
        '
        'LabelHFieldValueY
        '
        resources.ApplyResources(Me.LabelHFieldValueY, "LabelHFieldValueY")
        Me.LabelHFieldValueY.Name = "LabelHFieldValueY"
        '
        'LabelHFieldValueX
        '
        resources.ApplyResources(Me.LabelHFieldValueX, "LabelHFieldValueX")
        Me.LabelHFieldValueX.Name = "LabelHFieldValueX"
        '
        'LabelEFieldValueZ
        '
        resources.ApplyResources(Me.LabelEFieldValueZ, "LabelEFieldValueZ")
        Me.LabelEFieldValueZ.Name = "LabelEFieldValueZ"
        '
        'LabelEFieldValueY
        '
        resources.ApplyResources(Me.LabelEFieldValueY, "LabelEFieldValueY")
        Me.LabelEFieldValueY.Name = "LabelEFieldValueY"
        '
        'LabelEFieldValueX
        '
        resources.ApplyResources(Me.LabelEFieldValueX, "LabelEFieldValueX")
        Me.LabelEFieldValueX.Name = "LabelEFieldValueX"
        '
        'LabelProbe2
        '
        resources.ApplyResources(Me.LabelProbe2, "LabelProbe2")
        Me.LabelProbe2.Name = "LabelProbe2"
        '
        'LabelProbe1
        '
        resources.ApplyResources(Me.LabelProbe1, "LabelProbe1")
        Me.LabelProbe1.Name = "LabelProbe1"
        '
        'LabelMagneticFieldValueTotal
        '
        resources.ApplyResources(Me.LabelMagneticFieldValueTotal, "LabelMagneticFieldValueTotal")
        Me.LabelMagneticFieldValueTotal.Name = "LabelMagneticFieldValueTotal"
        '
        'LabelElectricFieldValueTotal
        '
        resources.ApplyResources(Me.LabelElectricFieldValueTotal, "LabelElectricFieldValueTotal")
        Me.LabelElectricFieldValueTotal.Name = "LabelElectricFieldValueTotal"
        '
        'GroupBoxMeasurement
        '
        Me.GroupBoxMeasurement.Controls.Add(Me.F_PROBE)
        Me.GroupBoxMeasurement.Controls.Add(Me.LabelWindowsAveragingMapem)
        Me.GroupBoxMeasurement.Controls.Add(Me.LabelDataLogIntervalMapem)
        Me.GroupBoxMeasurement.Controls.Add(Me.CheckBoxMapEM)
        Me.GroupBoxMeasurement.Controls.Add(Me.T_WINDOWS)
        Me.GroupBoxMeasurement.Controls.Add(Me.T_MEMORY)
        Me.GroupBoxMeasurement.Controls.Add(Me.LabelWindowsInterval)
        Me.GroupBoxMeasurement.Controls.Add(Me.LabelIntervalTime)
        resources.ApplyResources(Me.GroupBoxMeasurement, "GroupBoxMeasurement")
        Me.GroupBoxMeasurement.Name = "GroupBoxMeasurement"
        Me.GroupBoxMeasurement.TabStop = False
        '
        'F_PROBE
        '
        resources.ApplyResources(Me.F_PROBE, "F_PROBE")
        Me.F_PROBE.Name = "F_PROBE"
        Me.F_PROBE.UseVisualStyleBackColor = True
        '
        'LabelWindowsAveragingMapem
        '
        resources.ApplyResources(Me.LabelWindowsAveragingMapem, "LabelWindowsAveragingMapem")
        Me.LabelWindowsAveragingMapem.Name = "LabelWindowsAveragingMapem"
        '
        'LabelDataLogIntervalMapem
        '
        resources.ApplyResources(Me.LabelDataLogIntervalMapem, "LabelDataLogIntervalMapem")
        Me.LabelDataLogIntervalMapem.Name = "LabelDataLogIntervalMapem"
        '
        'CheckBoxMapEM
        '
        resources.ApplyResources(Me.CheckBoxMapEM, "CheckBoxMapEM")
        Me.CheckBoxMapEM.Name = "CheckBoxMapEM"
        Me.CheckBoxMapEM.UseVisualStyleBackColor = True
        '
        'T_WINDOWS
        '
        Me.T_WINDOWS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.T_WINDOWS.FormattingEnabled = True
        resources.ApplyResources(Me.T_WINDOWS, "T_WINDOWS")
        Me.T_WINDOWS.Items.AddRange(New Object() {resources.GetString("T_WINDOWS.Items"), resources.GetString("T_WINDOWS.Items1"), resources.GetString("T_WINDOWS.Items2"), resources.GetString("T_WINDOWS.Items3"), resources.GetString("T_WINDOWS.Items4"), resources.GetString("T_WINDOWS.Items5"), resources.GetString("T_WINDOWS.Items6")})
        Me.T_WINDOWS.Name = "T_WINDOWS"
        '
        'T_MEMORY
        '
        Me.T_MEMORY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.T_MEMORY.FormattingEnabled = True
        resources.ApplyResources(Me.T_MEMORY, "T_MEMORY")
        Me.T_MEMORY.Items.AddRange(New Object() {resources.GetString("T_MEMORY.Items"), resources.GetString("T_MEMORY.Items1"), resources.GetString("T_MEMORY.Items2"), resources.GetString("T_MEMORY.Items3"), resources.GetString("T_MEMORY.Items4"), resources.GetString("T_MEMORY.Items5"), resources.GetString("T_MEMORY.Items6"), resources.GetString("T_MEMORY.Items7"), resources.GetString("T_MEMORY.Items8"), resources.GetString("T_MEMORY.Items9"), resources.GetString("T_MEMORY.Items10"), resources.GetString("T_MEMORY.Items11")})
        Me.T_MEMORY.Name = "T_MEMORY"
        '
        'LabelWindowsInterval
        '
        resources.ApplyResources(Me.LabelWindowsInterval, "LabelWindowsInterval")
        Me.LabelWindowsInterval.Name = "LabelWindowsInterval"
        '
        'LabelIntervalTime
        '
        resources.ApplyResources(Me.LabelIntervalTime, "LabelIntervalTime")
        Me.LabelIntervalTime.Name = "LabelIntervalTime"
        '
        'Label_per_battery
        '
        resources.ApplyResources(Me.Label_per_battery, "Label_per_battery")
        Me.Label_per_battery.Name = "Label_per_battery"
        '
        'LabelUnitAlarm
        '
        resources.ApplyResources(Me.LabelUnitAlarm, "LabelUnitAlarm")
        Me.LabelUnitAlarm.Name = "LabelUnitAlarm"
        '
        'A_LEVEL
        '
        resources.ApplyResources(Me.A_LEVEL, "A_LEVEL")
        Me.A_LEVEL.Name = "A_LEVEL"
        '
        'GroupBoxGeneral
        '
        Me.GroupBoxGeneral.Controls.Add(Me.ButtonProbeCalib)
        Me.GroupBoxGeneral.Controls.Add(Me.CheckBoxDateSync)
        Me.GroupBoxGeneral.Controls.Add(Me.PROBE)
        Me.GroupBoxGeneral.Controls.Add(Me.LabelProbe)
        Me.GroupBoxGeneral.Controls.Add(Me.TIME)
        Me.GroupBoxGeneral.Controls.Add(Me.LabelDate)
        Me.GroupBoxGeneral.Controls.Add(Me.SERIAL)
        Me.GroupBoxGeneral.Controls.Add(Me.labelSerial)
        resources.ApplyResources(Me.GroupBoxGeneral, "GroupBoxGeneral")
        Me.GroupBoxGeneral.Name = "GroupBoxGeneral"
        Me.GroupBoxGeneral.TabStop = False
        '
        'ButtonProbeCalib
        '
        resources.ApplyResources(Me.ButtonProbeCalib, "ButtonProbeCalib")
        Me.ButtonProbeCalib.Name = "ButtonProbeCalib"
        Me.ButtonProbeCalib.UseVisualStyleBackColor = True
        '
        'CheckBoxDateSync
        '
        resources.ApplyResources(Me.CheckBoxDateSync, "CheckBoxDateSync")
        Me.CheckBoxDateSync.Name = "CheckBoxDateSync"
        Me.CheckBoxDateSync.Tag = "false"
        Me.CheckBoxDateSync.UseVisualStyleBackColor = True
        '
        'PROBE
        '
        resources.ApplyResources(Me.PROBE, "PROBE")
        Me.PROBE.Name = "PROBE"
        '
        'LabelProbe
        '
        resources.ApplyResources(Me.LabelProbe, "LabelProbe")
        Me.LabelProbe.Name = "LabelProbe"
        '
        'TIME
        '
        resources.ApplyResources(Me.TIME, "TIME")
        Me.TIME.Name = "TIME"
        '
        'LabelDate
        '
        resources.ApplyResources(Me.LabelDate, "LabelDate")
        Me.LabelDate.Name = "LabelDate"
        '
        'SERIAL
        '
        resources.ApplyResources(Me.SERIAL, "SERIAL")
        Me.SERIAL.Name = "SERIAL"
        '
        'labelSerial
        '
        resources.ApplyResources(Me.labelSerial, "labelSerial")
        Me.labelSerial.Name = "labelSerial"
        '
        'GroupBoxAlarm
        '
        Me.GroupBoxAlarm.Controls.Add(Me.LabelUnitAlarmFast)
        Me.GroupBoxAlarm.Controls.Add(Me.A_LEVELF)
        Me.GroupBoxAlarm.Controls.Add(Me.CheckBoxLevelAlarmFast)
        Me.GroupBoxAlarm.Controls.Add(Me.LabelSecondsRelay)
        Me.GroupBoxAlarm.Controls.Add(Me.Label_L_RELAY_TIMEOUT)
        Me.GroupBoxAlarm.Controls.Add(Me.L_RELAY_TIMEOUT)
        Me.GroupBoxAlarm.Controls.Add(Me.A_LEVEL_WINDOW)
        Me.GroupBoxAlarm.Controls.Add(Me.Label20)
        Me.GroupBoxAlarm.Controls.Add(Me.Label19)
        Me.GroupBoxAlarm.Controls.Add(Me.A_TEMP_MAX)
        Me.GroupBoxAlarm.Controls.Add(Me.A_TEMP_MIN)
        Me.GroupBoxAlarm.Controls.Add(Me.CheckBoxTemperatureAlarm)
        Me.GroupBoxAlarm.Controls.Add(Me.LabelUnit2Alarm)
        Me.GroupBoxAlarm.Controls.Add(Me.A_LEVEL2)
        Me.GroupBoxAlarm.Controls.Add(Me.Label_per_battery)
        Me.GroupBoxAlarm.Controls.Add(Me.LabelUnitAlarm)
        Me.GroupBoxAlarm.Controls.Add(Me.CheckBoxDoorAlarm)
        Me.GroupBoxAlarm.Controls.Add(Me.A_LEVEL)
        Me.GroupBoxAlarm.Controls.Add(Me.CheckBoxLevelAlarm)
        Me.GroupBoxAlarm.Controls.Add(Me.Label13)
        Me.GroupBoxAlarm.Controls.Add(Me.CheckBoxBatteryAlarm)
        Me.GroupBoxAlarm.Controls.Add(Me.A_BATTERY)
        Me.GroupBoxAlarm.Controls.Add(Me.LabelLimitBattery)
        resources.ApplyResources(Me.GroupBoxAlarm, "GroupBoxAlarm")
        Me.GroupBoxAlarm.Name = "GroupBoxAlarm"
        Me.GroupBoxAlarm.TabStop = False
        '
        'LabelUnitAlarmFast
        '
        resources.ApplyResources(Me.LabelUnitAlarmFast, "LabelUnitAlarmFast")
        Me.LabelUnitAlarmFast.Name = "LabelUnitAlarmFast"
        '
        'A_LEVELF
        '
        resources.ApplyResources(Me.A_LEVELF, "A_LEVELF")
        Me.A_LEVELF.Name = "A_LEVELF"
        '
        'CheckBoxLevelAlarmFast
        '
        resources.ApplyResources(Me.CheckBoxLevelAlarmFast, "CheckBoxLevelAlarmFast")
        Me.CheckBoxLevelAlarmFast.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBoxLevelAlarmFast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxLevelAlarmFast.Name = "CheckBoxLevelAlarmFast"
        Me.CheckBoxLevelAlarmFast.UseVisualStyleBackColor = False
        '
        'LabelSecondsRelay
        '
        resources.ApplyResources(Me.LabelSecondsRelay, "LabelSecondsRelay")
        Me.LabelSecondsRelay.Name = "LabelSecondsRelay"
        '
        'Label_L_RELAY_TIMEOUT
        '
        resources.ApplyResources(Me.Label_L_RELAY_TIMEOUT, "Label_L_RELAY_TIMEOUT")
        Me.Label_L_RELAY_TIMEOUT.Name = "Label_L_RELAY_TIMEOUT"
        '
        'L_RELAY_TIMEOUT
        '
        resources.ApplyResources(Me.L_RELAY_TIMEOUT, "L_RELAY_TIMEOUT")
        Me.L_RELAY_TIMEOUT.Name = "L_RELAY_TIMEOUT"
        '
        'A_LEVEL_WINDOW
        '
        resources.ApplyResources(Me.A_LEVEL_WINDOW, "A_LEVEL_WINDOW")
        Me.A_LEVEL_WINDOW.BackColor = System.Drawing.SystemColors.Control
        Me.A_LEVEL_WINDOW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.A_LEVEL_WINDOW.Name = "A_LEVEL_WINDOW"
        Me.A_LEVEL_WINDOW.UseVisualStyleBackColor = False
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'A_TEMP_MAX
        '
        resources.ApplyResources(Me.A_TEMP_MAX, "A_TEMP_MAX")
        Me.A_TEMP_MAX.Name = "A_TEMP_MAX"
        '
        'A_TEMP_MIN
        '
        resources.ApplyResources(Me.A_TEMP_MIN, "A_TEMP_MIN")
        Me.A_TEMP_MIN.Name = "A_TEMP_MIN"
        '
        'CheckBoxTemperatureAlarm
        '
        resources.ApplyResources(Me.CheckBoxTemperatureAlarm, "CheckBoxTemperatureAlarm")
        Me.CheckBoxTemperatureAlarm.Name = "CheckBoxTemperatureAlarm"
        Me.CheckBoxTemperatureAlarm.UseVisualStyleBackColor = True
        '
        'LabelUnit2Alarm
        '
        resources.ApplyResources(Me.LabelUnit2Alarm, "LabelUnit2Alarm")
        Me.LabelUnit2Alarm.Name = "LabelUnit2Alarm"
        '
        'A_LEVEL2
        '
        resources.ApplyResources(Me.A_LEVEL2, "A_LEVEL2")
        Me.A_LEVEL2.Name = "A_LEVEL2"
        '
        'CheckBoxDoorAlarm
        '
        resources.ApplyResources(Me.CheckBoxDoorAlarm, "CheckBoxDoorAlarm")
        Me.CheckBoxDoorAlarm.Name = "CheckBoxDoorAlarm"
        Me.CheckBoxDoorAlarm.UseVisualStyleBackColor = True
        '
        'CheckBoxLevelAlarm
        '
        resources.ApplyResources(Me.CheckBoxLevelAlarm, "CheckBoxLevelAlarm")
        Me.CheckBoxLevelAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBoxLevelAlarm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxLevelAlarm.Name = "CheckBoxLevelAlarm"
        Me.CheckBoxLevelAlarm.UseVisualStyleBackColor = False
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'CheckBoxBatteryAlarm
        '
        resources.ApplyResources(Me.CheckBoxBatteryAlarm, "CheckBoxBatteryAlarm")
        Me.CheckBoxBatteryAlarm.Name = "CheckBoxBatteryAlarm"
        Me.CheckBoxBatteryAlarm.UseVisualStyleBackColor = True
        '
        'A_BATTERY
        '
        resources.ApplyResources(Me.A_BATTERY, "A_BATTERY")
        Me.A_BATTERY.Name = "A_BATTERY"
        '
        'LabelLimitBattery
        '
        resources.ApplyResources(Me.LabelLimitBattery, "LabelLimitBattery")
        Me.LabelLimitBattery.Name = "LabelLimitBattery"
        '
        'ButtonUpdate
        '
        resources.ApplyResources(Me.ButtonUpdate, "ButtonUpdate")
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Tag = "update"
        Me.ButtonUpdate.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelSetupMode)
        Me.GroupBox1.Controls.Add(Me.LabelBatterySOC)
        Me.GroupBox1.Controls.Add(Me.LabelDoorRelayStateValue)
        Me.GroupBox1.Controls.Add(Me.LabelDoorRelayState)
        Me.GroupBox1.Controls.Add(Me.LabelVBattery)
        Me.GroupBox1.Controls.Add(Me.LabelFirmware)
        Me.GroupBox1.Controls.Add(Me.LabelPanelSolarValue)
        Me.GroupBox1.Controls.Add(Me.LabelPanelSolar)
        Me.GroupBox1.Controls.Add(Me.LabelMemoryCard)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.LabelSupplyValue)
        Me.GroupBox1.Controls.Add(Me.LabelSupply)
        Me.GroupBox1.Controls.Add(Me.LabelTemperatureValue)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.LabelTemperature)
        Me.GroupBox1.Controls.Add(Me.ProgressBarBattery)
        Me.GroupBox1.Controls.Add(Me.LabelBattery)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'LabelSetupMode
        '
        resources.ApplyResources(Me.LabelSetupMode, "LabelSetupMode")
        Me.LabelSetupMode.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelSetupMode.Name = "LabelSetupMode"
        '
        'LabelBatterySOC
        '
        resources.ApplyResources(Me.LabelBatterySOC, "LabelBatterySOC")
        Me.LabelBatterySOC.Name = "LabelBatterySOC"
        '
        'LabelDoorRelayStateValue
        '
        resources.ApplyResources(Me.LabelDoorRelayStateValue, "LabelDoorRelayStateValue")
        Me.LabelDoorRelayStateValue.Name = "LabelDoorRelayStateValue"
        '
        'LabelDoorRelayState
        '
        resources.ApplyResources(Me.LabelDoorRelayState, "LabelDoorRelayState")
        Me.LabelDoorRelayState.Name = "LabelDoorRelayState"
        '
        'LabelVBattery
        '
        resources.ApplyResources(Me.LabelVBattery, "LabelVBattery")
        Me.LabelVBattery.Name = "LabelVBattery"
        '
        'LabelFirmware
        '
        resources.ApplyResources(Me.LabelFirmware, "LabelFirmware")
        Me.LabelFirmware.Name = "LabelFirmware"
        '
        'LabelPanelSolarValue
        '
        resources.ApplyResources(Me.LabelPanelSolarValue, "LabelPanelSolarValue")
        Me.LabelPanelSolarValue.Name = "LabelPanelSolarValue"
        '
        'LabelPanelSolar
        '
        resources.ApplyResources(Me.LabelPanelSolar, "LabelPanelSolar")
        Me.LabelPanelSolar.Name = "LabelPanelSolar"
        '
        'LabelMemoryCard
        '
        resources.ApplyResources(Me.LabelMemoryCard, "LabelMemoryCard")
        Me.LabelMemoryCard.Name = "LabelMemoryCard"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'LabelSupplyValue
        '
        resources.ApplyResources(Me.LabelSupplyValue, "LabelSupplyValue")
        Me.LabelSupplyValue.Name = "LabelSupplyValue"
        '
        'LabelSupply
        '
        resources.ApplyResources(Me.LabelSupply, "LabelSupply")
        Me.LabelSupply.Name = "LabelSupply"
        '
        'LabelTemperatureValue
        '
        resources.ApplyResources(Me.LabelTemperatureValue, "LabelTemperatureValue")
        Me.LabelTemperatureValue.Name = "LabelTemperatureValue"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'LabelTemperature
        '
        resources.ApplyResources(Me.LabelTemperature, "LabelTemperature")
        Me.LabelTemperature.Name = "LabelTemperature"
        '
        'ProgressBarBattery
        '
        resources.ApplyResources(Me.ProgressBarBattery, "ProgressBarBattery")
        Me.ProgressBarBattery.Name = "ProgressBarBattery"
        '
        'LabelBattery
        '
        resources.ApplyResources(Me.LabelBattery, "LabelBattery")
        Me.LabelBattery.Name = "LabelBattery"
        '
        'LabelFieldValueTotal
        '
        resources.ApplyResources(Me.LabelFieldValueTotal, "LabelFieldValueTotal")
        Me.LabelFieldValueTotal.Name = "LabelFieldValueTotal"
        '
        'GroupBoxField
        '
        Me.GroupBoxField.Controls.Add(Me.LabelFieldValueTotalMAxFastRMS)
        Me.GroupBoxField.Controls.Add(Me.LabelFieldFastDescription)
        Me.GroupBoxField.Controls.Add(Me.ButtonTemporalGraph)
        Me.GroupBoxField.Controls.Add(Me.LabelFieldValueZ)
        Me.GroupBoxField.Controls.Add(Me.LabelFieldValueY)
        Me.GroupBoxField.Controls.Add(Me.Label11)
        Me.GroupBoxField.Controls.Add(Me.LabelFieldTotalDescription)
        Me.GroupBoxField.Controls.Add(Me.LabelFieldValueTotal)
        Me.GroupBoxField.Controls.Add(Me.Label10)
        Me.GroupBoxField.Controls.Add(Me.Label9)
        Me.GroupBoxField.Controls.Add(Me.LabelFieldValueX)
        resources.ApplyResources(Me.GroupBoxField, "GroupBoxField")
        Me.GroupBoxField.Name = "GroupBoxField"
        Me.GroupBoxField.TabStop = False
        '
        'LabelFieldValueTotalMAxFastRMS
        '
        resources.ApplyResources(Me.LabelFieldValueTotalMAxFastRMS, "LabelFieldValueTotalMAxFastRMS")
        Me.LabelFieldValueTotalMAxFastRMS.Name = "LabelFieldValueTotalMAxFastRMS"
        '
        'LabelFieldFastDescription
        '
        resources.ApplyResources(Me.LabelFieldFastDescription, "LabelFieldFastDescription")
        Me.LabelFieldFastDescription.Name = "LabelFieldFastDescription"
        '
        'ButtonTemporalGraph
        '
        resources.ApplyResources(Me.ButtonTemporalGraph, "ButtonTemporalGraph")
        Me.ButtonTemporalGraph.Name = "ButtonTemporalGraph"
        Me.ButtonTemporalGraph.UseVisualStyleBackColor = True
        '
        'LabelFieldValueZ
        '
        resources.ApplyResources(Me.LabelFieldValueZ, "LabelFieldValueZ")
        Me.LabelFieldValueZ.Name = "LabelFieldValueZ"
        '
        'LabelFieldValueY
        '
        resources.ApplyResources(Me.LabelFieldValueY, "LabelFieldValueY")
        Me.LabelFieldValueY.Name = "LabelFieldValueY"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'LabelFieldTotalDescription
        '
        resources.ApplyResources(Me.LabelFieldTotalDescription, "LabelFieldTotalDescription")
        Me.LabelFieldTotalDescription.Name = "LabelFieldTotalDescription"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'LabelFieldValueX
        '
        resources.ApplyResources(Me.LabelFieldValueX, "LabelFieldValueX")
        Me.LabelFieldValueX.Name = "LabelFieldValueX"
        '
        'ButtonRefresh
        '
        resources.ApplyResources(Me.ButtonRefresh, "ButtonRefresh")
        Me.ButtonRefresh.Name = "ButtonRefresh"
        Me.ButtonRefresh.Tag = "refresh"
        Me.ButtonRefresh.UseVisualStyleBackColor = True
        '
        'ButtonRestart
        '
        resources.ApplyResources(Me.ButtonRestart, "ButtonRestart")
        Me.ButtonRestart.Name = "ButtonRestart"
        Me.ButtonRestart.Tag = "reset"
        Me.ButtonRestart.UseVisualStyleBackColor = True
        '
        'ButtonDownloadData
        '
        resources.ApplyResources(Me.ButtonDownloadData, "ButtonDownloadData")
        Me.ButtonDownloadData.Name = "ButtonDownloadData"
        Me.ButtonDownloadData.Tag = "downloadMeasurement"
        Me.ButtonDownloadData.UseVisualStyleBackColor = True
        '
        'ButtonDownloadLog
        '
        resources.ApplyResources(Me.ButtonDownloadLog, "ButtonDownloadLog")
        Me.ButtonDownloadLog.Name = "ButtonDownloadLog"
        Me.ButtonDownloadLog.Tag = "downloadLog"
        Me.ButtonDownloadLog.UseVisualStyleBackColor = True
        '
        'T_PW_LOG
        '
        resources.ApplyResources(Me.T_PW_LOG, "T_PW_LOG")
        Me.T_PW_LOG.Name = "T_PW_LOG"
        '
        'T_TEMP_LOG
        '
        resources.ApplyResources(Me.T_TEMP_LOG, "T_TEMP_LOG")
        Me.T_TEMP_LOG.Name = "T_TEMP_LOG"
        '
        'GroupBoxLogOptions
        '
        Me.GroupBoxLogOptions.Controls.Add(Me.LabelLogHumidityUnits)
        Me.GroupBoxLogOptions.Controls.Add(Me.LabelLogTemperatureUnit)
        Me.GroupBoxLogOptions.Controls.Add(Me.LabelLogPowerUnits)
        Me.GroupBoxLogOptions.Controls.Add(Me.T_PW_LOG)
        Me.GroupBoxLogOptions.Controls.Add(Me.T_RHUM_LOG)
        Me.GroupBoxLogOptions.Controls.Add(Me.T_TEMP_LOG)
        Me.GroupBoxLogOptions.Controls.Add(Me.LabelLogHumidity)
        Me.GroupBoxLogOptions.Controls.Add(Me.LabelLogTemperature)
        Me.GroupBoxLogOptions.Controls.Add(Me.LabelLogPower)
        resources.ApplyResources(Me.GroupBoxLogOptions, "GroupBoxLogOptions")
        Me.GroupBoxLogOptions.Name = "GroupBoxLogOptions"
        Me.GroupBoxLogOptions.TabStop = False
        '
        'LabelLogHumidityUnits
        '
        resources.ApplyResources(Me.LabelLogHumidityUnits, "LabelLogHumidityUnits")
        Me.LabelLogHumidityUnits.Name = "LabelLogHumidityUnits"
        '
        'LabelLogTemperatureUnit
        '
        resources.ApplyResources(Me.LabelLogTemperatureUnit, "LabelLogTemperatureUnit")
        Me.LabelLogTemperatureUnit.Name = "LabelLogTemperatureUnit"
        '
        'LabelLogPowerUnits
        '
        resources.ApplyResources(Me.LabelLogPowerUnits, "LabelLogPowerUnits")
        Me.LabelLogPowerUnits.Name = "LabelLogPowerUnits"
        '
        'T_RHUM_LOG
        '
        resources.ApplyResources(Me.T_RHUM_LOG, "T_RHUM_LOG")
        Me.T_RHUM_LOG.Name = "T_RHUM_LOG"
        '
        'LabelLogHumidity
        '
        resources.ApplyResources(Me.LabelLogHumidity, "LabelLogHumidity")
        Me.LabelLogHumidity.Name = "LabelLogHumidity"
        '
        'LabelLogTemperature
        '
        resources.ApplyResources(Me.LabelLogTemperature, "LabelLogTemperature")
        Me.LabelLogTemperature.Name = "LabelLogTemperature"
        '
        'LabelLogPower
        '
        resources.ApplyResources(Me.LabelLogPower, "LabelLogPower")
        Me.LabelLogPower.Name = "LabelLogPower"
        '
        'ButtonConnect
        '
        resources.ApplyResources(Me.ButtonConnect, "ButtonConnect")
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'ButtonNormalMode
        '
        resources.ApplyResources(Me.ButtonNormalMode, "ButtonNormalMode")
        Me.ButtonNormalMode.Name = "ButtonNormalMode"
        Me.ButtonNormalMode.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.Tag = "1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.Tag = "0"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.Tag = "-1"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBoxLog
        '
        resources.ApplyResources(Me.TextBoxLog, "TextBoxLog")
        Me.TextBoxLog.Name = "TextBoxLog"
        '
        'TextBoxLog2
        '
        resources.ApplyResources(Me.TextBoxLog2, "TextBoxLog2")
        Me.TextBoxLog2.Name = "TextBoxLog2"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'ButtonOffset
        '
        resources.ApplyResources(Me.ButtonOffset, "ButtonOffset")
        Me.ButtonOffset.Name = "ButtonOffset"
        Me.ButtonOffset.Tag = "offset"
        Me.ButtonOffset.UseVisualStyleBackColor = True
        '
        'TextBoxOffset
        '
        resources.ApplyResources(Me.TextBoxOffset, "TextBoxOffset")
        Me.TextBoxOffset.Name = "TextBoxOffset"
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.Tag = "2"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.Tag = "0"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.Tag = "1"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ButtonGPSPosition
        '
        resources.ApplyResources(Me.ButtonGPSPosition, "ButtonGPSPosition")
        Me.ButtonGPSPosition.Name = "ButtonGPSPosition"
        Me.ButtonGPSPosition.Tag = "GPSPosition"
        Me.ButtonGPSPosition.UseVisualStyleBackColor = True
        '
        'CheckBoxComaSeparator
        '
        resources.ApplyResources(Me.CheckBoxComaSeparator, "CheckBoxComaSeparator")
        Me.CheckBoxComaSeparator.Name = "CheckBoxComaSeparator"
        Me.CheckBoxComaSeparator.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'ButtonSwitchToNormalMode
        '
        resources.ApplyResources(Me.ButtonSwitchToNormalMode, "ButtonSwitchToNormalMode")
        Me.ButtonSwitchToNormalMode.Name = "ButtonSwitchToNormalMode"
        Me.ButtonSwitchToNormalMode.UseVisualStyleBackColor = True
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxLightAndSound)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.ButtonSwitchToNormalMode)
        Me.Controls.Add(Me.CheckBoxComaSeparator)
        Me.Controls.Add(Me.ButtonGPSPosition)
        Me.Controls.Add(Me.GroupBoxFieldDobleValue)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.TextBoxOffset)
        Me.Controls.Add(Me.ButtonOffset)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxLog2)
        Me.Controls.Add(Me.TextBoxLog)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ButtonNormalMode)
        Me.Controls.Add(Me.ButtonConnect)
        Me.Controls.Add(Me.GroupBoxLogOptions)
        Me.Controls.Add(Me.ButtonDownloadLog)
        Me.Controls.Add(Me.ButtonDownloadData)
        Me.Controls.Add(Me.GroupBoxField)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonRestart)
        Me.Controls.Add(Me.ButtonRefresh)
        Me.Controls.Add(Me.ButtonUpdate)
        Me.Controls.Add(Me.GroupBoxAlarm)
        Me.Controls.Add(Me.GroupBoxGeneral)
        Me.Controls.Add(Me.GroupBoxMeasurement)
        Me.Controls.Add(Me.GroupBoxCommunication)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Main"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBoxCommunication.ResumeLayout(False)
        Me.GroupBoxCommunication.PerformLayout()
        Me.GroupBoxLightAndSound.ResumeLayout(False)
        Me.GroupBoxLightAndSound.PerformLayout()
        Me.GroupBoxFieldDobleValue.ResumeLayout(False)
        Me.GroupBoxFieldDobleValue.PerformLayout()
        Me.GroupBoxMeasurement.ResumeLayout(False)
        Me.GroupBoxMeasurement.PerformLayout()
        Me.GroupBoxGeneral.ResumeLayout(False)
        Me.GroupBoxGeneral.PerformLayout()
        Me.GroupBoxAlarm.ResumeLayout(False)
        Me.GroupBoxAlarm.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxField.ResumeLayout(False)
        Me.GroupBoxField.PerformLayout()
        Me.GroupBoxLogOptions.ResumeLayout(False)
        Me.GroupBoxLogOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBoxCommunication As System.Windows.Forms.GroupBox
    Friend WithEvents S_PIN As System.Windows.Forms.TextBox
    Friend WithEvents LabelPinCode As System.Windows.Forms.Label
    Friend WithEvents S_APN As System.Windows.Forms.TextBox
    Friend WithEvents LabelAPN As System.Windows.Forms.Label
    Friend WithEvents S_APN_PASS As System.Windows.Forms.TextBox
    Friend WithEvents S_APN_USER As System.Windows.Forms.TextBox
    Friend WithEvents LabelAPNPassword As System.Windows.Forms.Label
    Friend WithEvents LabelAPNuser As System.Windows.Forms.Label
    Friend WithEvents IP_HOST As System.Windows.Forms.TextBox
    Friend WithEvents LabelServerHost As System.Windows.Forms.Label
    Friend WithEvents IP_PATH As System.Windows.Forms.TextBox
    Friend WithEvents LabelServerPath As System.Windows.Forms.Label
    Friend WithEvents GroupBoxMeasurement As System.Windows.Forms.GroupBox
    Friend WithEvents LabelIntervalTime As System.Windows.Forms.Label
    Friend WithEvents LabelUnitAlarm As System.Windows.Forms.Label
    Friend WithEvents A_LEVEL As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents SERIAL As System.Windows.Forms.TextBox
    Friend WithEvents labelSerial As System.Windows.Forms.Label
    Friend WithEvents TIME As System.Windows.Forms.TextBox
    Friend WithEvents LabelDate As System.Windows.Forms.Label
    Friend WithEvents PROBE As System.Windows.Forms.TextBox
    Friend WithEvents LabelProbe As System.Windows.Forms.Label
    Friend WithEvents GroupBoxAlarm As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxDoorAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLevelAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents CheckBoxDateSync As System.Windows.Forms.CheckBox
    Friend WithEvents Label_per_battery As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelBattery As System.Windows.Forms.Label
    Friend WithEvents LabelTemperatureValue As System.Windows.Forms.Label
    Friend WithEvents LabelTemperature As System.Windows.Forms.Label
    Friend WithEvents ProgressBarBattery As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelSupplyValue As System.Windows.Forms.Label
    Friend WithEvents LabelSupply As System.Windows.Forms.Label
    Friend WithEvents LabelMemoryCard As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelFieldValueTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBoxField As System.Windows.Forms.GroupBox
    Friend WithEvents LabelFieldValueX As System.Windows.Forms.Label
    Friend WithEvents LabelFieldValueZ As System.Windows.Forms.Label
    Friend WithEvents LabelFieldValueY As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelFieldTotalDescription As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ButtonComunicationTest As System.Windows.Forms.Button
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents LabelHFieldValueZ As System.Windows.Forms.Label
    Friend WithEvents LabelHFieldValueY As System.Windows.Forms.Label
    Friend WithEvents LabelHFieldValueX As System.Windows.Forms.Label
    Friend WithEvents LabelEFieldValueZ As System.Windows.Forms.Label
    Friend WithEvents LabelEFieldValueY As System.Windows.Forms.Label
    Friend WithEvents LabelEFieldValueX As System.Windows.Forms.Label
    Friend WithEvents LabelUnit2Alarm As System.Windows.Forms.Label
    Friend WithEvents A_LEVEL2 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents A_TEMP_MAX As System.Windows.Forms.TextBox
    Friend WithEvents A_TEMP_MIN As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxTemperatureAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents IP_PORT As System.Windows.Forms.TextBox
    Friend WithEvents LabelServerPort As System.Windows.Forms.Label
    Friend WithEvents T_MEMORY As System.Windows.Forms.ComboBox
    Friend WithEvents T_WINDOWS As System.Windows.Forms.ComboBox
    Friend WithEvents T_DOWNLOAD As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxMapEM As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDataLogIntervalMapem As System.Windows.Forms.Label
    Friend WithEvents LabelWindowsAveragingMapem As System.Windows.Forms.Label
    Friend WithEvents ButtonGPSPosition As System.Windows.Forms.Button
    Friend WithEvents LabelVBattery As System.Windows.Forms.Label
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LowFrequencyLimitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeneralToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBoxComaSeparator As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDoorRelayStateValue As System.Windows.Forms.Label
    Friend WithEvents LabelDoorRelayState As System.Windows.Forms.Label
    Friend WithEvents GroupBoxLightAndSound As System.Windows.Forms.GroupBox
    Friend WithEvents L_SOUND As System.Windows.Forms.CheckBox
    Friend WithEvents L_LIGHT_S_PERIOD As System.Windows.Forms.TextBox
    Friend WithEvents L_LIGHT_L As System.Windows.Forms.CheckBox
    Friend WithEvents L_LIGHT_S As System.Windows.Forms.CheckBox
    Friend WithEvents L_SOUND_TOFF As System.Windows.Forms.TextBox
    Friend WithEvents L_LIGHT_L_TOFF As System.Windows.Forms.TextBox
    Friend WithEvents L_SOUND_TON As System.Windows.Forms.TextBox
    Friend WithEvents L_LIGHT_L_TON As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents A_LEVEL_WINDOW As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
