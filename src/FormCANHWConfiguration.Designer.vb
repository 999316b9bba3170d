<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCANHWConfiguration
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCANHWConfiguration))
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.btCopyCANtoClipboard = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btCalcCANConfiguration = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbINFO = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btSendCANConfiguration = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbCANFrameextended = New System.Windows.Forms.RadioButton()
        Me.rBCANFrameStandard = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbBaudrates = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Module_rxID = New System.Windows.Forms.TextBox()
        Me.Module_txID = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(635, 514)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "E&xit"
        '
        'btCopyCANtoClipboard
        '
        Me.btCopyCANtoClipboard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btCopyCANtoClipboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCopyCANtoClipboard.Location = New System.Drawing.Point(36, 401)
        Me.btCopyCANtoClipboard.Name = "btCopyCANtoClipboard"
        Me.btCopyCANtoClipboard.Size = New System.Drawing.Size(675, 39)
        Me.btCopyCANtoClipboard.TabIndex = 20
        Me.btCopyCANtoClipboard.Text = "Copy values to Clipboard"
        Me.btCopyCANtoClipboard.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(31, 488)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(635, 15)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "* This function is only available with an already installed PCAN-USB-Adapter with" & _
            " Device Driver 3.x"
        '
        'btCalcCANConfiguration
        '
        Me.btCalcCANConfiguration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCalcCANConfiguration.Location = New System.Drawing.Point(292, 185)
        Me.btCalcCANConfiguration.Name = "btCalcCANConfiguration"
        Me.btCalcCANConfiguration.Size = New System.Drawing.Size(167, 31)
        Me.btCalcCANConfiguration.TabIndex = 18
        Me.btCalcCANConfiguration.Text = "Calculate Configuration"
        Me.btCalcCANConfiguration.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.tbINFO)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(36, 231)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(675, 164)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuration-Values - send with Baud-rate 500kBaud to Address Hex 0x7D0 (standar" & _
            "d frame)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(252, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Values are displayed in decimal convention"
        '
        'tbINFO
        '
        Me.tbINFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbINFO.Location = New System.Drawing.Point(7, 32)
        Me.tbINFO.Multiline = True
        Me.tbINFO.Name = "tbINFO"
        Me.tbINFO.Size = New System.Drawing.Size(654, 126)
        Me.tbINFO.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(31, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(410, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "by setting the jumper or switch and connect the module to powersupply"
        '
        'btSendCANConfiguration
        '
        Me.btSendCANConfiguration.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btSendCANConfiguration.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSendCANConfiguration.Location = New System.Drawing.Point(34, 446)
        Me.btSendCANConfiguration.Name = "btSendCANConfiguration"
        Me.btSendCANConfiguration.Size = New System.Drawing.Size(677, 39)
        Me.btSendCANConfiguration.TabIndex = 15
        Me.btSendCANConfiguration.Text = "Send Configuration to connected CAN-Module (*)"
        Me.btSendCANConfiguration.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cbbBaudrates)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Module_rxID)
        Me.GroupBox2.Controls.Add(Me.Module_txID)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(34, 63)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(677, 110)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Identifiers"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbCANFrameextended)
        Me.GroupBox3.Controls.Add(Me.rBCANFrameStandard)
        Me.GroupBox3.Location = New System.Drawing.Point(535, 29)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(117, 67)
        Me.GroupBox3.TabIndex = 39
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Frame format"
        '
        'rbCANFrameextended
        '
        Me.rbCANFrameextended.AutoSize = True
        Me.rbCANFrameextended.Location = New System.Drawing.Point(11, 42)
        Me.rbCANFrameextended.Name = "rbCANFrameextended"
        Me.rbCANFrameextended.Size = New System.Drawing.Size(78, 17)
        Me.rbCANFrameextended.TabIndex = 1
        Me.rbCANFrameextended.Text = "Extended"
        Me.rbCANFrameextended.UseVisualStyleBackColor = True
        '
        'rBCANFrameStandard
        '
        Me.rBCANFrameStandard.AutoSize = True
        Me.rBCANFrameStandard.Checked = True
        Me.rBCANFrameStandard.Location = New System.Drawing.Point(11, 19)
        Me.rBCANFrameStandard.Name = "rBCANFrameStandard"
        Me.rBCANFrameStandard.Size = New System.Drawing.Size(76, 17)
        Me.rBCANFrameStandard.TabIndex = 0
        Me.rBCANFrameStandard.TabStop = True
        Me.rBCANFrameStandard.Text = "Standard"
        Me.rBCANFrameStandard.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(336, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Baudrate:"
        '
        'cbbBaudrates
        '
        Me.cbbBaudrates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbbBaudrates.Location = New System.Drawing.Point(339, 47)
        Me.cbbBaudrates.Name = "cbbBaudrates"
        Me.cbbBaudrates.Size = New System.Drawing.Size(190, 24)
        Me.cbbBaudrates.TabIndex = 37
        Me.cbbBaudrates.Text = "PCAN_BAUD_1M"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(185, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Control-ID (Hex):"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Telegramm-ID (Hex):"
        '
        'Module_rxID
        '
        Me.Module_rxID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Module_rxID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Module_rxID.Location = New System.Drawing.Point(188, 47)
        Me.Module_rxID.MaxLength = 3
        Me.Module_rxID.Name = "Module_rxID"
        Me.Module_rxID.Size = New System.Drawing.Size(112, 22)
        Me.Module_rxID.TabIndex = 1
        Me.Module_rxID.Text = "200"
        '
        'Module_txID
        '
        Me.Module_txID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Module_txID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Module_txID.Location = New System.Drawing.Point(28, 47)
        Me.Module_txID.MaxLength = 3
        Me.Module_txID.Name = "Module_txID"
        Me.Module_txID.Size = New System.Drawing.Size(120, 22)
        Me.Module_txID.TabIndex = 0
        Me.Module_txID.Text = "300"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(168, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(25, 16)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "0x"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(23, 16)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "0x"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(31, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(474, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "To configurate the CAN-Interface, please enter configuration mode on the module "
        '
        'FormCANHWConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 549)
        Me.Controls.Add(Me.btCopyCANtoClipboard)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btCalcCANConfiguration)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btSendCANConfiguration)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormCANHWConfiguration"
        Me.Text = "CAN-Hardware-Configuration V2.2- JalvaRa GmbH"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents btCopyCANtoClipboard As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btCalcCANConfiguration As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbINFO As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btSendCANConfiguration As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCANFrameextended As System.Windows.Forms.RadioButton
    Friend WithEvents rBCANFrameStandard As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbbBaudrates As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Module_rxID As System.Windows.Forms.TextBox
    Friend WithEvents Module_txID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label

End Class
