<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GPSPosition
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.ButtonLaunch = New System.Windows.Forms.Button()
        Me.TextBoxMapem = New System.Windows.Forms.TextBox()
        Me.webBrowserMeasurementInformation = New System.Windows.Forms.WebBrowser()
        Me.LabelLatitude = New System.Windows.Forms.Label()
        Me.TextBoxLatitude = New System.Windows.Forms.TextBox()
        Me.TextBoxLongitude = New System.Windows.Forms.TextBox()
        Me.LabelLongitude = New System.Windows.Forms.Label()
        Me.TextBoxHeigth = New System.Windows.Forms.TextBox()
        Me.LabelHeight = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 79.04192!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.95808!))
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonExit, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonLaunch, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(669, 541)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(334, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ButtonExit
        '
        Me.ButtonExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonExit.Location = New System.Drawing.Point(267, 3)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(64, 23)
        Me.ButtonExit.TabIndex = 2
        Me.ButtonExit.Text = "Exit"
        '
        'ButtonLaunch
        '
        Me.ButtonLaunch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonLaunch.Location = New System.Drawing.Point(6, 3)
        Me.ButtonLaunch.Name = "ButtonLaunch"
        Me.ButtonLaunch.Size = New System.Drawing.Size(252, 23)
        Me.ButtonLaunch.TabIndex = 0
        Me.ButtonLaunch.Text = "Search GPS Postion"
        '
        'TextBoxMapem
        '
        Me.TextBoxMapem.Location = New System.Drawing.Point(273, 491)
        Me.TextBoxMapem.Multiline = True
        Me.TextBoxMapem.Name = "TextBoxMapem"
        Me.TextBoxMapem.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxMapem.Size = New System.Drawing.Size(727, 44)
        Me.TextBoxMapem.TabIndex = 1
        Me.TextBoxMapem.Visible = False
        '
        'webBrowserMeasurementInformation
        '
        Me.webBrowserMeasurementInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webBrowserMeasurementInformation.IsWebBrowserContextMenuEnabled = False
        Me.webBrowserMeasurementInformation.Location = New System.Drawing.Point(12, 12)
        Me.webBrowserMeasurementInformation.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webBrowserMeasurementInformation.Name = "webBrowserMeasurementInformation"
        Me.webBrowserMeasurementInformation.ScrollBarsEnabled = False
        Me.webBrowserMeasurementInformation.Size = New System.Drawing.Size(991, 463)
        Me.webBrowserMeasurementInformation.TabIndex = 2
        '
        'LabelLatitude
        '
        Me.LabelLatitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelLatitude.AutoSize = True
        Me.LabelLatitude.Location = New System.Drawing.Point(32, 494)
        Me.LabelLatitude.Name = "LabelLatitude"
        Me.LabelLatitude.Size = New System.Drawing.Size(45, 13)
        Me.LabelLatitude.TabIndex = 3
        Me.LabelLatitude.Text = "Latitude"
        '
        'TextBoxLatitude
        '
        Me.TextBoxLatitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxLatitude.Enabled = False
        Me.TextBoxLatitude.Location = New System.Drawing.Point(93, 491)
        Me.TextBoxLatitude.Name = "TextBoxLatitude"
        Me.TextBoxLatitude.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxLatitude.TabIndex = 4
        '
        'TextBoxLongitude
        '
        Me.TextBoxLongitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxLongitude.Enabled = False
        Me.TextBoxLongitude.Location = New System.Drawing.Point(93, 515)
        Me.TextBoxLongitude.Name = "TextBoxLongitude"
        Me.TextBoxLongitude.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxLongitude.TabIndex = 6
        '
        'LabelLongitude
        '
        Me.LabelLongitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelLongitude.AutoSize = True
        Me.LabelLongitude.Location = New System.Drawing.Point(32, 518)
        Me.LabelLongitude.Name = "LabelLongitude"
        Me.LabelLongitude.Size = New System.Drawing.Size(54, 13)
        Me.LabelLongitude.TabIndex = 5
        Me.LabelLongitude.Text = "Longitude"
        '
        'TextBoxHeigth
        '
        Me.TextBoxHeigth.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxHeigth.Enabled = False
        Me.TextBoxHeigth.Location = New System.Drawing.Point(93, 541)
        Me.TextBoxHeigth.Name = "TextBoxHeigth"
        Me.TextBoxHeigth.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxHeigth.TabIndex = 8
        '
        'LabelHeight
        '
        Me.LabelHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelHeight.AutoSize = True
        Me.LabelHeight.Location = New System.Drawing.Point(32, 544)
        Me.LabelHeight.Name = "LabelHeight"
        Me.LabelHeight.Size = New System.Drawing.Size(38, 13)
        Me.LabelHeight.TabIndex = 7
        Me.LabelHeight.Text = "Height"
        '
        'GPSPosition
        '
        Me.AcceptButton = Me.ButtonLaunch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1015, 582)
        Me.Controls.Add(Me.TextBoxHeigth)
        Me.Controls.Add(Me.LabelHeight)
        Me.Controls.Add(Me.TextBoxLongitude)
        Me.Controls.Add(Me.LabelLongitude)
        Me.Controls.Add(Me.TextBoxLatitude)
        Me.Controls.Add(Me.LabelLatitude)
        Me.Controls.Add(Me.webBrowserMeasurementInformation)
        Me.Controls.Add(Me.TextBoxMapem)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GPSPosition"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GPS positionning"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonLaunch As System.Windows.Forms.Button
    Friend WithEvents TextBoxMapem As System.Windows.Forms.TextBox
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents webBrowserMeasurementInformation As System.Windows.Forms.WebBrowser
    Friend WithEvents LabelLatitude As System.Windows.Forms.Label
    Friend WithEvents TextBoxLatitude As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLongitude As System.Windows.Forms.TextBox
    Friend WithEvents LabelLongitude As System.Windows.Forms.Label
    Friend WithEvents TextBoxHeigth As System.Windows.Forms.TextBox
    Friend WithEvents LabelHeight As System.Windows.Forms.Label
End Class
