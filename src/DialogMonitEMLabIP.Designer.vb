<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogMonitEMLabIP
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogMonitEMLabIP))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.TextBoxIP1 = New System.Windows.Forms.TextBox()
        Me.TextBoxIP2 = New System.Windows.Forms.TextBox()
        Me.TextBoxIP3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.LabelIPRangeToSearch = New System.Windows.Forms.Label()
        Me.TextBoxPort = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxAutoSearch = New System.Windows.Forms.CheckBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.GroupBoxParameter = New System.Windows.Forms.GroupBox()
        Me.TextBoxMonitEMIP = New System.Windows.Forms.TextBox()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BackgroundWorkerIPsearch = New System.ComponentModel.BackgroundWorker()
        Me.CheckBoxConnectAtStartup = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxParameter.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'ListView1
        '
        Me.ListView1.FullRowSelect = True
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.Name = "ListView1"
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ProgressBar
        '
        resources.ApplyResources(Me.ProgressBar, "ProgressBar")
        Me.ProgressBar.Maximum = 254
        Me.ProgressBar.Name = "ProgressBar"
        '
        'TextBoxIP1
        '
        resources.ApplyResources(Me.TextBoxIP1, "TextBoxIP1")
        Me.TextBoxIP1.Name = "TextBoxIP1"
        '
        'TextBoxIP2
        '
        resources.ApplyResources(Me.TextBoxIP2, "TextBoxIP2")
        Me.TextBoxIP2.Name = "TextBoxIP2"
        '
        'TextBoxIP3
        '
        resources.ApplyResources(Me.TextBoxIP3, "TextBoxIP3")
        Me.TextBoxIP3.Name = "TextBoxIP3"
        '
        'TextBox4
        '
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        Me.TextBox4.Name = "TextBox4"
        '
        'LabelIPRangeToSearch
        '
        resources.ApplyResources(Me.LabelIPRangeToSearch, "LabelIPRangeToSearch")
        Me.LabelIPRangeToSearch.Name = "LabelIPRangeToSearch"
        '
        'TextBoxPort
        '
        resources.ApplyResources(Me.TextBoxPort, "TextBoxPort")
        Me.TextBoxPort.Name = "TextBoxPort"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxAutoSearch)
        Me.GroupBox1.Controls.Add(Me.OK_Button)
        Me.GroupBox1.Controls.Add(Me.ProgressBar)
        Me.GroupBox1.Controls.Add(Me.LabelIPRangeToSearch)
        Me.GroupBox1.Controls.Add(Me.GroupBoxParameter)
        Me.GroupBox1.Controls.Add(Me.TextBoxIP1)
        Me.GroupBox1.Controls.Add(Me.TextBoxIP2)
        Me.GroupBox1.Controls.Add(Me.TextBoxIP3)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CheckBoxAutoSearch
        '
        resources.ApplyResources(Me.CheckBoxAutoSearch, "CheckBoxAutoSearch")
        Me.CheckBoxAutoSearch.Checked = True
        Me.CheckBoxAutoSearch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxAutoSearch.Name = "CheckBoxAutoSearch"
        Me.CheckBoxAutoSearch.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'GroupBoxParameter
        '
        Me.GroupBoxParameter.Controls.Add(Me.ListView1)
        resources.ApplyResources(Me.GroupBoxParameter, "GroupBoxParameter")
        Me.GroupBoxParameter.Name = "GroupBoxParameter"
        Me.GroupBoxParameter.TabStop = False
        '
        'TextBoxMonitEMIP
        '
        resources.ApplyResources(Me.TextBoxMonitEMIP, "TextBoxMonitEMIP")
        Me.TextBoxMonitEMIP.Name = "TextBoxMonitEMIP"
        '
        'ButtonConnect
        '
        resources.ApplyResources(Me.ButtonConnect, "ButtonConnect")
        Me.ButtonConnect.Name = "ButtonConnect"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'BackgroundWorkerIPsearch
        '
        Me.BackgroundWorkerIPsearch.WorkerReportsProgress = True
        Me.BackgroundWorkerIPsearch.WorkerSupportsCancellation = True
        '
        'CheckBoxConnectAtStartup
        '
        resources.ApplyResources(Me.CheckBoxConnectAtStartup, "CheckBoxConnectAtStartup")
        Me.CheckBoxConnectAtStartup.Name = "CheckBoxConnectAtStartup"
        Me.CheckBoxConnectAtStartup.UseVisualStyleBackColor = True
        '
        'DialogMonitEMLabIP
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.CheckBoxConnectAtStartup)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ButtonConnect)
        Me.Controls.Add(Me.TextBoxMonitEMIP)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxPort)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogMonitEMLabIP"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxParameter.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TextBoxIP1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxIP2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxIP3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents LabelIPRangeToSearch As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBoxPort As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents TextBoxMonitEMIP As System.Windows.Forms.TextBox
    Friend WithEvents ButtonConnect As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents BackgroundWorkerIPsearch As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBoxParameter As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxAutoSearch As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxConnectAtStartup As System.Windows.Forms.CheckBox

End Class
