Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("monitEM.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _and() As String
            Get
                Return ResourceManager.GetString("_and", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _Date() As String
            Get
                Return ResourceManager.GetString("_Date", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _Error() As String
            Get
                Return ResourceManager.GetString("_Error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _NotConnected() As String
            Get
                Return ResourceManager.GetString("_NotConnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _Time() As String
            Get
                Return ResourceManager.GetString("_Time", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property About() As String
            Get
                Return ResourceManager.GetString("About", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Activated() As String
            Get
                Return ResourceManager.GetString("Activated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Alarm() As String
            Get
                Return ResourceManager.GetString("Alarm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AreYouSureYouWantToActivateModbusTCPIP() As String
            Get
                Return ResourceManager.GetString("AreYouSureYouWantToActivateModbusTCPIP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AreYouSureYouWantToActivateModbusTCPIP_uncompatibleWIthEthernet() As String
            Get
                Return ResourceManager.GetString("AreYouSureYouWantToActivateModbusTCPIP_uncompatibleWIthEthernet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AreYouSureYouWantToDeactivateModbusTCPIP() As String
            Get
                Return ResourceManager.GetString("AreYouSureYouWantToDeactivateModbusTCPIP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Battery() As String
            Get
                Return ResourceManager.GetString("Battery", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property closed() As String
            Get
                Return ResourceManager.GetString("closed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Connect() As String
            Get
                Return ResourceManager.GetString("Connect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property connected() As String
            Get
                Return ResourceManager.GetString("connected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property connectionWithMonitEMLabHasNotBeenSuccesfull() As String
            Get
                Return ResourceManager.GetString("connectionWithMonitEMLabHasNotBeenSuccesfull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConterCenterOK() As String
            Get
                Return ResourceManager.GetString("ConterCenterOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoverageEqual() As String
            Get
                Return ResourceManager.GetString("CoverageEqual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DataConnectionAccepted() As String
            Get
                Return ResourceManager.GetString("DataConnectionAccepted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DataConnectionError() As String
            Get
                Return ResourceManager.GetString("DataConnectionError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DataConnectionStarted() As String
            Get
                Return ResourceManager.GetString("DataConnectionStarted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DataDownloaded() As String
            Get
                Return ResourceManager.GetString("DataDownloaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DataSentControlCenter() As String
            Get
                Return ResourceManager.GetString("DataSentControlCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DC() As String
            Get
                Return ResourceManager.GetString("DC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Deactivated() As String
            Get
                Return ResourceManager.GetString("Deactivated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Disconnect() As String
            Get
                Return ResourceManager.GetString("Disconnect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Door_state_colon() As String
            Get
                Return ResourceManager.GetString("Door_state_colon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DownloadingData() As String
            Get
                Return ResourceManager.GetString("DownloadingData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DownloadingLog() As String
            Get
                Return ResourceManager.GetString("DownloadingLog", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFileSeemsNOK() As String
            Get
                Return ResourceManager.GetString("ErrorFileSeemsNOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorMonitEMisNotConnected() As String
            Get
                Return ResourceManager.GetString("ErrorMonitEMisNotConnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorMonitEMLabisNotConnected() As String
            Get
                Return ResourceManager.GetString("ErrorMonitEMLabisNotConnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSIM() As String
            Get
                Return ResourceManager.GetString("ErrorSIM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSIMPoweredDown() As String
            Get
                Return ResourceManager.GetString("ErrorSIMPoweredDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSIMPUKNeeded() As String
            Get
                Return ResourceManager.GetString("ErrorSIMPUKNeeded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorUploadingFile() As String
            Get
                Return ResourceManager.GetString("ErrorUploadingFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorWithModem() As String
            Get
                Return ResourceManager.GetString("ErrorWithModem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FieldIn() As String
            Get
                Return ResourceManager.GetString("FieldIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileChecked() As String
            Get
                Return ResourceManager.GetString("FileChecked", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileUploadedCheckingFile() As String
            Get
                Return ResourceManager.GetString("FileUploadedCheckingFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FirmwareNewDetected() As String
            Get
                Return ResourceManager.GetString("FirmwareNewDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FirmwareOutdated() As String
            Get
                Return ResourceManager.GetString("FirmwareOutdated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Frequencies() As String
            Get
                Return ResourceManager.GetString("Frequencies", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleMap() As String
            Get
                Return ResourceManager.GetString("GoogleMap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HostDown() As String
            Get
                Return ResourceManager.GetString("HostDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property hybrid() As String
            Get
                Return ResourceManager.GetString("hybrid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IfNotSoftwareClose() As String
            Get
                Return ResourceManager.GetString("IfNotSoftwareClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property information() As String
            Get
                Return ResourceManager.GetString("information", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property launchingCommunication() As String
            Get
                Return ResourceManager.GetString("launchingCommunication", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LogDownloaded() As String
            Get
                Return ResourceManager.GetString("LogDownloaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaxAvg() As String
            Get
                Return ResourceManager.GetString("MaxAvg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaxFastRMS() As String
            Get
                Return ResourceManager.GetString("MaxFastRMS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaxInstant() As String
            Get
                Return ResourceManager.GetString("MaxInstant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModbusHasBeenActivated() As String
            Get
                Return ResourceManager.GetString("ModbusHasBeenActivated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModbusHasBeenDeactivated() As String
            Get
                Return ResourceManager.GetString("ModbusHasBeenDeactivated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModelEqual() As String
            Get
                Return ResourceManager.GetString("ModelEqual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModemIMEI() As String
            Get
                Return ResourceManager.GetString("ModemIMEI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModemRegistered() As String
            Get
                Return ResourceManager.GetString("ModemRegistered", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModemRegistration() As String
            Get
                Return ResourceManager.GetString("ModemRegistration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property modemSwitchON() As String
            Get
                Return ResourceManager.GetString("modemSwitchON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModemTurnedOff() As String
            Get
                Return ResourceManager.GetString("ModemTurnedOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property monitEMBackupData() As String
            Get
                Return ResourceManager.GetString("monitEMBackupData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitemConnected() As String
            Get
                Return ResourceManager.GetString("MonitemConnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitEMDisconnected() As String
            Get
                Return ResourceManager.GetString("MonitEMDisconnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitEMRefreshed() As String
            Get
                Return ResourceManager.GetString("MonitEMRefreshed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitemReset() As String
            Get
                Return ResourceManager.GetString("MonitemReset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitEMSearching() As String
            Get
                Return ResourceManager.GetString("MonitEMSearching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitEMSerial() As String
            Get
                Return ResourceManager.GetString("MonitEMSerial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitEMupdated() As String
            Get
                Return ResourceManager.GetString("MonitEMupdated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MonitEMUpdating() As String
            Get
                Return ResourceManager.GetString("MonitEMUpdating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property No_Alarm() As String
            Get
                Return ResourceManager.GetString("No_Alarm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoDataDownloaded() As String
            Get
                Return ResourceManager.GetString("NoDataDownloaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoDataToDownload() As String
            Get
                Return ResourceManager.GetString("NoDataToDownload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoResponseControlCenter() As String
            Get
                Return ResourceManager.GetString("NoResponseControlCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property notConnected() As String
            Get
                Return ResourceManager.GetString("notConnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property notDetected() As String
            Get
                Return ResourceManager.GetString("notDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OK() As String
            Get
                Return ResourceManager.GetString("OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property opened() As String
            Get
                Return ResourceManager.GetString("opened", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PleaseRestart() As String
            Get
                Return ResourceManager.GetString("PleaseRestart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PleaseVerifyTheIPAddressItDoesNotSeemToBeValid() As String
            Get
                Return ResourceManager.GetString("PleaseVerifyTheIPAddressItDoesNotSeemToBeValid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PowerBoardWithError() As String
            Get
                Return ResourceManager.GetString("PowerBoardWithError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property probe() As String
            Get
                Return ResourceManager.GetString("probe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProbeIntegrated() As String
            Get
                Return ResourceManager.GetString("ProbeIntegrated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property probes() As String
            Get
                Return ResourceManager.GetString("probes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProbeSerial() As String
            Get
                Return ResourceManager.GetString("ProbeSerial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property probeType() As String
            Get
                Return ResourceManager.GetString("probeType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Relay_state_colon() As String
            Get
                Return ResourceManager.GetString("Relay_state_colon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveFile() As String
            Get
                Return ResourceManager.GetString("SaveFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SendingDataSpace() As String
            Get
                Return ResourceManager.GetString("SendingDataSpace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SendingSpace() As String
            Get
                Return ResourceManager.GetString("SendingSpace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SerialPortNumberCannotbeEmpty() As String
            Get
                Return ResourceManager.GetString("SerialPortNumberCannotbeEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerHostNoRightParameter() As String
            Get
                Return ResourceManager.GetString("ServerHostNoRightParameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerPathHostDown() As String
            Get
                Return ResourceManager.GetString("ServerPathHostDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerRejectedUnit() As String
            Get
                Return ResourceManager.GetString("ServerRejectedUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Setup_Mode_explanation1() As String
            Get
                Return ResourceManager.GetString("Setup_Mode_explanation1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Setup_Mode_explanation2() As String
            Get
                Return ResourceManager.GetString("Setup_Mode_explanation2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SIMNotAllowedToRegister() As String
            Get
                Return ResourceManager.GetString("SIMNotAllowedToRegister", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SIMPINAccepted() As String
            Get
                Return ResourceManager.GetString("SIMPINAccepted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SIMPINCodeNeeded() As String
            Get
                Return ResourceManager.GetString("SIMPINCodeNeeded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SIMPINCodeNotNeeded() As String
            Get
                Return ResourceManager.GetString("SIMPINCodeNotNeeded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SIMPINNotAbleToIntroduce() As String
            Get
                Return ResourceManager.GetString("SIMPINNotAbleToIntroduce", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SIMPINNotAccepted() As String
            Get
                Return ResourceManager.GetString("SIMPINNotAccepted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property solar() As String
            Get
                Return ResourceManager.GetString("solar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Time_is_expressed_tens_of_milliseconds() As String
            Get
                Return ResourceManager.GetString("Time_is_expressed_tens_of_milliseconds", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TimerOffline() As String
            Get
                Return ResourceManager.GetString("TimerOffline", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TimerOnline() As String
            Get
                Return ResourceManager.GetString("TimerOnline", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToChangeThisParameterYouNeedToRestartTheUnit() As String
            Get
                Return ResourceManager.GetString("ToChangeThisParameterYouNeedToRestartTheUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Unit_log_interval() As String
            Get
                Return ResourceManager.GetString("Unit_log_interval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Unit_log_interval_in_hours() As String
            Get
                Return ResourceManager.GetString("Unit_log_interval_in_hours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Unit_log_interval_in_minutes() As String
            Get
                Return ResourceManager.GetString("Unit_log_interval_in_minutes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property unitDoesNotHaveSerial() As String
            Get
                Return ResourceManager.GetString("unitDoesNotHaveSerial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Units() As String
            Get
                Return ResourceManager.GetString("Units", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateDone() As String
            Get
                Return ResourceManager.GetString("UpdateDone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateStarted() As String
            Get
                Return ResourceManager.GetString("UpdateStarted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdatingPleaseWait() As String
            Get
                Return ResourceManager.GetString("UpdatingPleaseWait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UPS() As String
            Get
                Return ResourceManager.GetString("UPS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Value() As String
            Get
                Return ResourceManager.GetString("Value", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Version() As String
            Get
                Return ResourceManager.GetString("Version", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WaitingForSIM() As String
            Get
                Return ResourceManager.GetString("WaitingForSIM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WaitTurningOffModem() As String
            Get
                Return ResourceManager.GetString("WaitTurningOffModem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property warning() As String
            Get
                Return ResourceManager.GetString("warning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property warningAdvanced() As String
            Get
                Return ResourceManager.GetString("warningAdvanced", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property warningSendLogToControlCenter() As String
            Get
                Return ResourceManager.GetString("warningSendLogToControlCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BravevikMonitEMData() As String
            Get
                Return ResourceManager.GetString("BravevikMonitEMData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BravevikMonitEMLabData() As String
            Get
                Return ResourceManager.GetString("BravevikMonitEMLabData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WindowsAveragingValueNeedsTobeUpdated() As String
            Get
                Return ResourceManager.GetString("WindowsAveragingValueNeedsTobeUpdated", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
