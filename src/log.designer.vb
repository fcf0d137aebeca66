<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class log
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Textcommand = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckBoxMultislave = New System.Windows.Forms.CheckBox()
        Me.TextBoxSerial = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(748, 454)
        Me.TextBox1.TabIndex = 0
        '
        'Textcommand
        '
        Me.Textcommand.Location = New System.Drawing.Point(31, 498)
        Me.Textcommand.Name = "Textcommand"
        Me.Textcommand.Size = New System.Drawing.Size(149, 20)
        Me.Textcommand.TabIndex = 21
        '
        'Button2
        '
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(202, 496)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(113, 23)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = "send command"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CheckBoxMultislave
        '
        Me.CheckBoxMultislave.AutoSize = True
        Me.CheckBoxMultislave.Location = New System.Drawing.Point(364, 500)
        Me.CheckBoxMultislave.Name = "CheckBoxMultislave"
        Me.CheckBoxMultislave.Size = New System.Drawing.Size(73, 17)
        Me.CheckBoxMultislave.TabIndex = 23
        Me.CheckBoxMultislave.Text = "Multislave"
        Me.CheckBoxMultislave.UseVisualStyleBackColor = True
        '
        'TextBoxSerial
        '
        Me.TextBoxSerial.Location = New System.Drawing.Point(615, 496)
        Me.TextBoxSerial.Name = "TextBoxSerial"
        Me.TextBoxSerial.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxSerial.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(573, 501)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Serial:"
        '
        'log
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(785, 554)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxSerial)
        Me.Controls.Add(Me.CheckBoxMultislave)
        Me.Controls.Add(Me.Textcommand)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "log"
        Me.Text = "log"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Textcommand As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBoxMultislave As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxSerial As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
