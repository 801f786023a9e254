Partial Class ConfigureForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.stGroupScanning = New System.Windows.Forms.GroupBox
        Me.btnCheckSCSave = New System.Windows.Forms.CheckBox
        Me.stGroupIRColorDepth = New System.Windows.Forms.GroupBox
        Me.btnRadioCDIBW = New System.Windows.Forms.RadioButton
        Me.btnRadioCDIGray = New System.Windows.Forms.RadioButton
        Me.cmbResolution = New System.Windows.Forms.ComboBox
        Me.stGroupImageChannel = New System.Windows.Forms.GroupBox
        Me.btnRadioICRGBIR = New System.Windows.Forms.RadioButton
        Me.btnRadioICRGB = New System.Windows.Forms.RadioButton
        Me.btnRadioICIR = New System.Windows.Forms.RadioButton
        Me.stResolution = New System.Windows.Forms.Label
        Me.stGroupRGBColorDepth = New System.Windows.Forms.GroupBox
        Me.btnRadioCDRBW = New System.Windows.Forms.RadioButton
        Me.btnRadioCDRGray = New System.Windows.Forms.RadioButton
        Me.btnRadioCDRColor = New System.Windows.Forms.RadioButton
        Me.stGroupScanningMedia = New System.Windows.Forms.GroupBox
        Me.btnRadioSMCard = New System.Windows.Forms.RadioButton
        Me.btnRadioSMCheckPaper = New System.Windows.Forms.RadioButton
        Me.stGroupMICR = New System.Windows.Forms.GroupBox
        Me.btnCheckMISaveFile = New System.Windows.Forms.CheckBox
        Me.btnCheckMIClearSpace = New System.Windows.Forms.CheckBox
        Me.stGroupMICRFont = New System.Windows.Forms.GroupBox
        Me.btnRadioMFCMC7 = New System.Windows.Forms.RadioButton
        Me.btnRadioMFE13B = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.stGroupPrinting = New System.Windows.Forms.GroupBox
        Me.btnCheckScanning = New System.Windows.Forms.CheckBox
        Me.udPrintingNumber = New System.Windows.Forms.NumericUpDown
        Me.cmbPrintStation = New System.Windows.Forms.ComboBox
        Me.stPrintingNumber = New System.Windows.Forms.Label
        Me.stPrintStation = New System.Windows.Forms.Label
        Me.stGroupScanning.SuspendLayout()
        Me.stGroupIRColorDepth.SuspendLayout()
        Me.stGroupImageChannel.SuspendLayout()
        Me.stGroupRGBColorDepth.SuspendLayout()
        Me.stGroupScanningMedia.SuspendLayout()
        Me.stGroupMICR.SuspendLayout()
        Me.stGroupMICRFont.SuspendLayout()
        Me.stGroupPrinting.SuspendLayout()
        CType(Me.udPrintingNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'stGroupScanning
        '
        Me.stGroupScanning.Controls.Add(Me.btnCheckSCSave)
        Me.stGroupScanning.Controls.Add(Me.stGroupIRColorDepth)
        Me.stGroupScanning.Controls.Add(Me.cmbResolution)
        Me.stGroupScanning.Controls.Add(Me.stGroupImageChannel)
        Me.stGroupScanning.Controls.Add(Me.stResolution)
        Me.stGroupScanning.Controls.Add(Me.stGroupRGBColorDepth)
        Me.stGroupScanning.Controls.Add(Me.stGroupScanningMedia)
        Me.stGroupScanning.Location = New System.Drawing.Point(12, 13)
        Me.stGroupScanning.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupScanning.Name = "stGroupScanning"
        Me.stGroupScanning.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupScanning.Size = New System.Drawing.Size(249, 277)
        Me.stGroupScanning.TabIndex = 1
        Me.stGroupScanning.TabStop = False
        Me.stGroupScanning.Text = "Scanning"
        '
        'btnCheckSCSave
        '
        Me.btnCheckSCSave.AutoSize = True
        Me.btnCheckSCSave.Location = New System.Drawing.Point(6, 253)
        Me.btnCheckSCSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCheckSCSave.Name = "btnCheckSCSave"
        Me.btnCheckSCSave.Size = New System.Drawing.Size(106, 17)
        Me.btnCheckSCSave.TabIndex = 6
        Me.btnCheckSCSave.Text = "Save to harddisk"
        Me.btnCheckSCSave.UseVisualStyleBackColor = True
        '
        'stGroupIRColorDepth
        '
        Me.stGroupIRColorDepth.Controls.Add(Me.btnRadioCDIBW)
        Me.stGroupIRColorDepth.Controls.Add(Me.btnRadioCDIGray)
        Me.stGroupIRColorDepth.Location = New System.Drawing.Point(6, 199)
        Me.stGroupIRColorDepth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupIRColorDepth.Name = "stGroupIRColorDepth"
        Me.stGroupIRColorDepth.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupIRColorDepth.Size = New System.Drawing.Size(238, 43)
        Me.stGroupIRColorDepth.TabIndex = 4
        Me.stGroupIRColorDepth.TabStop = False
        Me.stGroupIRColorDepth.Text = "IR ColorDepth"
        '
        'btnRadioCDIBW
        '
        Me.btnRadioCDIBW.AutoSize = True
        Me.btnRadioCDIBW.Location = New System.Drawing.Point(159, 20)
        Me.btnRadioCDIBW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioCDIBW.Name = "btnRadioCDIBW"
        Me.btnRadioCDIBW.Size = New System.Drawing.Size(54, 17)
        Me.btnRadioCDIBW.TabIndex = 1
        Me.btnRadioCDIBW.TabStop = True
        Me.btnRadioCDIBW.Text = "B / W"
        Me.btnRadioCDIBW.UseVisualStyleBackColor = True
        '
        'btnRadioCDIGray
        '
        Me.btnRadioCDIGray.AutoSize = True
        Me.btnRadioCDIGray.Location = New System.Drawing.Point(6, 20)
        Me.btnRadioCDIGray.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioCDIGray.Name = "btnRadioCDIGray"
        Me.btnRadioCDIGray.Size = New System.Drawing.Size(47, 17)
        Me.btnRadioCDIGray.TabIndex = 0
        Me.btnRadioCDIGray.TabStop = True
        Me.btnRadioCDIGray.Text = "Gray"
        Me.btnRadioCDIGray.UseVisualStyleBackColor = True
        '
        'cmbResolution
        '
        Me.cmbResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResolution.FormattingEnabled = True
        Me.cmbResolution.Location = New System.Drawing.Point(69, 72)
        Me.cmbResolution.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(175, 21)
        Me.cmbResolution.TabIndex = 5
        '
        'stGroupImageChannel
        '
        Me.stGroupImageChannel.Controls.Add(Me.btnRadioICRGBIR)
        Me.stGroupImageChannel.Controls.Add(Me.btnRadioICRGB)
        Me.stGroupImageChannel.Controls.Add(Me.btnRadioICIR)
        Me.stGroupImageChannel.Location = New System.Drawing.Point(6, 100)
        Me.stGroupImageChannel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupImageChannel.Name = "stGroupImageChannel"
        Me.stGroupImageChannel.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupImageChannel.Size = New System.Drawing.Size(238, 43)
        Me.stGroupImageChannel.TabIndex = 2
        Me.stGroupImageChannel.TabStop = False
        Me.stGroupImageChannel.Text = "Image Channel"
        '
        'btnRadioICRGBIR
        '
        Me.btnRadioICRGBIR.AutoSize = True
        Me.btnRadioICRGBIR.Location = New System.Drawing.Point(159, 19)
        Me.btnRadioICRGBIR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioICRGBIR.Name = "btnRadioICRGBIR"
        Me.btnRadioICRGBIR.Size = New System.Drawing.Size(65, 17)
        Me.btnRadioICRGBIR.TabIndex = 2
        Me.btnRadioICRGBIR.TabStop = True
        Me.btnRadioICRGBIR.Text = "RGB+IR"
        Me.btnRadioICRGBIR.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioICRGBIR.Click, AddressOf Me.OnChangeRadioImageChannel
        '
        'btnRadioICRGB
        '
        Me.btnRadioICRGB.AutoSize = True
        Me.btnRadioICRGB.Location = New System.Drawing.Point(6, 19)
        Me.btnRadioICRGB.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioICRGB.Name = "btnRadioICRGB"
        Me.btnRadioICRGB.Size = New System.Drawing.Size(48, 17)
        Me.btnRadioICRGB.TabIndex = 0
        Me.btnRadioICRGB.TabStop = True
        Me.btnRadioICRGB.Text = "RGB"
        Me.btnRadioICRGB.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioICRGB.Click, AddressOf Me.OnChangeRadioImageChannel
        '
        'btnRadioICIR
        '
        Me.btnRadioICIR.AutoSize = True
        Me.btnRadioICIR.Location = New System.Drawing.Point(90, 19)
        Me.btnRadioICIR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioICIR.Name = "btnRadioICIR"
        Me.btnRadioICIR.Size = New System.Drawing.Size(36, 17)
        Me.btnRadioICIR.TabIndex = 1
        Me.btnRadioICIR.TabStop = True
        Me.btnRadioICIR.Text = "IR"
        Me.btnRadioICIR.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioICIR.Click, AddressOf Me.OnChangeRadioImageChannel
        '
        'stResolution
        '
        Me.stResolution.AutoSize = True
        Me.stResolution.Location = New System.Drawing.Point(4, 76)
        Me.stResolution.Name = "stResolution"
        Me.stResolution.Size = New System.Drawing.Size(57, 13)
        Me.stResolution.TabIndex = 4
        Me.stResolution.Text = "Resolution"
        '
        'stGroupRGBColorDepth
        '
        Me.stGroupRGBColorDepth.Controls.Add(Me.btnRadioCDRBW)
        Me.stGroupRGBColorDepth.Controls.Add(Me.btnRadioCDRGray)
        Me.stGroupRGBColorDepth.Controls.Add(Me.btnRadioCDRColor)
        Me.stGroupRGBColorDepth.Location = New System.Drawing.Point(6, 150)
        Me.stGroupRGBColorDepth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupRGBColorDepth.Name = "stGroupRGBColorDepth"
        Me.stGroupRGBColorDepth.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupRGBColorDepth.Size = New System.Drawing.Size(238, 43)
        Me.stGroupRGBColorDepth.TabIndex = 3
        Me.stGroupRGBColorDepth.TabStop = False
        Me.stGroupRGBColorDepth.Text = "RGB ColorDepth"
        '
        'btnRadioCDRBW
        '
        Me.btnRadioCDRBW.AutoSize = True
        Me.btnRadioCDRBW.Location = New System.Drawing.Point(159, 19)
        Me.btnRadioCDRBW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioCDRBW.Name = "btnRadioCDRBW"
        Me.btnRadioCDRBW.Size = New System.Drawing.Size(54, 17)
        Me.btnRadioCDRBW.TabIndex = 2
        Me.btnRadioCDRBW.TabStop = True
        Me.btnRadioCDRBW.Text = "B / W"
        Me.btnRadioCDRBW.UseVisualStyleBackColor = True
        '
        'btnRadioCDRGray
        '
        Me.btnRadioCDRGray.AutoSize = True
        Me.btnRadioCDRGray.Location = New System.Drawing.Point(90, 19)
        Me.btnRadioCDRGray.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioCDRGray.Name = "btnRadioCDRGray"
        Me.btnRadioCDRGray.Size = New System.Drawing.Size(47, 17)
        Me.btnRadioCDRGray.TabIndex = 1
        Me.btnRadioCDRGray.TabStop = True
        Me.btnRadioCDRGray.Text = "Gray"
        Me.btnRadioCDRGray.UseVisualStyleBackColor = True
        '
        'btnRadioCDRColor
        '
        Me.btnRadioCDRColor.AutoSize = True
        Me.btnRadioCDRColor.Location = New System.Drawing.Point(6, 19)
        Me.btnRadioCDRColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioCDRColor.Name = "btnRadioCDRColor"
        Me.btnRadioCDRColor.Size = New System.Drawing.Size(49, 17)
        Me.btnRadioCDRColor.TabIndex = 0
        Me.btnRadioCDRColor.TabStop = True
        Me.btnRadioCDRColor.Text = "Color"
        Me.btnRadioCDRColor.UseVisualStyleBackColor = True
        '
        'stGroupScanningMedia
        '
        Me.stGroupScanningMedia.Controls.Add(Me.btnRadioSMCard)
        Me.stGroupScanningMedia.Controls.Add(Me.btnRadioSMCheckPaper)
        Me.stGroupScanningMedia.Location = New System.Drawing.Point(6, 20)
        Me.stGroupScanningMedia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupScanningMedia.Name = "stGroupScanningMedia"
        Me.stGroupScanningMedia.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupScanningMedia.Size = New System.Drawing.Size(238, 43)
        Me.stGroupScanningMedia.TabIndex = 1
        Me.stGroupScanningMedia.TabStop = False
        Me.stGroupScanningMedia.Text = "Scanning Media"
        '
        'btnRadioSMCard
        '
        Me.btnRadioSMCard.AutoSize = True
        Me.btnRadioSMCard.Location = New System.Drawing.Point(149, 20)
        Me.btnRadioSMCard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioSMCard.Name = "btnRadioSMCard"
        Me.btnRadioSMCard.Size = New System.Drawing.Size(47, 17)
        Me.btnRadioSMCard.TabIndex = 1
        Me.btnRadioSMCard.TabStop = True
        Me.btnRadioSMCard.Text = "Card"
        Me.btnRadioSMCard.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioSMCard.Click, AddressOf Me.OnChangeRadioScanningMedia
        '
        'btnRadioSMCheckPaper
        '
        Me.btnRadioSMCheckPaper.AutoSize = True
        Me.btnRadioSMCheckPaper.Location = New System.Drawing.Point(6, 20)
        Me.btnRadioSMCheckPaper.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioSMCheckPaper.Name = "btnRadioSMCheckPaper"
        Me.btnRadioSMCheckPaper.Size = New System.Drawing.Size(84, 17)
        Me.btnRadioSMCheckPaper.TabIndex = 0
        Me.btnRadioSMCheckPaper.TabStop = True
        Me.btnRadioSMCheckPaper.Text = "CheckPaper"
        Me.btnRadioSMCheckPaper.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioSMCheckPaper.Click, AddressOf Me.OnChangeRadioScanningMedia
        '
        'stGroupMICR
        '
        Me.stGroupMICR.Controls.Add(Me.btnCheckMISaveFile)
        Me.stGroupMICR.Controls.Add(Me.btnCheckMIClearSpace)
        Me.stGroupMICR.Controls.Add(Me.stGroupMICRFont)
        Me.stGroupMICR.Location = New System.Drawing.Point(267, 13)
        Me.stGroupMICR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupMICR.Name = "stGroupMICR"
        Me.stGroupMICR.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupMICR.Size = New System.Drawing.Size(249, 124)
        Me.stGroupMICR.TabIndex = 2
        Me.stGroupMICR.TabStop = False
        Me.stGroupMICR.Text = "MICR"
        '
        'btnCheckMISaveFile
        '
        Me.btnCheckMISaveFile.AutoSize = True
        Me.btnCheckMISaveFile.Location = New System.Drawing.Point(6, 100)
        Me.btnCheckMISaveFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCheckMISaveFile.Name = "btnCheckMISaveFile"
        Me.btnCheckMISaveFile.Size = New System.Drawing.Size(106, 17)
        Me.btnCheckMISaveFile.TabIndex = 4
        Me.btnCheckMISaveFile.Text = "Save to harddisk"
        Me.btnCheckMISaveFile.UseVisualStyleBackColor = True
        '
        'btnCheckMIClearSpace
        '
        Me.btnCheckMIClearSpace.AutoSize = True
        Me.btnCheckMIClearSpace.Location = New System.Drawing.Point(6, 74)
        Me.btnCheckMIClearSpace.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCheckMIClearSpace.Name = "btnCheckMIClearSpace"
        Me.btnCheckMIClearSpace.Size = New System.Drawing.Size(84, 17)
        Me.btnCheckMIClearSpace.TabIndex = 3
        Me.btnCheckMIClearSpace.Text = "Clear Space"
        Me.btnCheckMIClearSpace.UseVisualStyleBackColor = True
        '
        'stGroupMICRFont
        '
        Me.stGroupMICRFont.Controls.Add(Me.btnRadioMFCMC7)
        Me.stGroupMICRFont.Controls.Add(Me.btnRadioMFE13B)
        Me.stGroupMICRFont.Location = New System.Drawing.Point(6, 20)
        Me.stGroupMICRFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupMICRFont.Name = "stGroupMICRFont"
        Me.stGroupMICRFont.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupMICRFont.Size = New System.Drawing.Size(238, 43)
        Me.stGroupMICRFont.TabIndex = 2
        Me.stGroupMICRFont.TabStop = False
        Me.stGroupMICRFont.Text = "MICR Font"
        '
        'btnRadioMFCMC7
        '
        Me.btnRadioMFCMC7.AutoSize = True
        Me.btnRadioMFCMC7.Location = New System.Drawing.Point(144, 20)
        Me.btnRadioMFCMC7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioMFCMC7.Name = "btnRadioMFCMC7"
        Me.btnRadioMFCMC7.Size = New System.Drawing.Size(54, 17)
        Me.btnRadioMFCMC7.TabIndex = 1
        Me.btnRadioMFCMC7.TabStop = True
        Me.btnRadioMFCMC7.Text = "CMC7"
        Me.btnRadioMFCMC7.UseVisualStyleBackColor = True
        '
        'btnRadioMFE13B
        '
        Me.btnRadioMFE13B.AutoSize = True
        Me.btnRadioMFE13B.Location = New System.Drawing.Point(6, 20)
        Me.btnRadioMFE13B.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRadioMFE13B.Name = "btnRadioMFE13B"
        Me.btnRadioMFE13B.Size = New System.Drawing.Size(51, 17)
        Me.btnRadioMFE13B.TabIndex = 0
        Me.btnRadioMFE13B.TabStop = True
        Me.btnRadioMFE13B.Text = "E13B"
        Me.btnRadioMFE13B.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(443, 294)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(364, 295)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        AddHandler Me.btnOK.Click, AddressOf Me.btnOK_Click
        '
        'stGroupPrinting
        '
        Me.stGroupPrinting.Controls.Add(Me.btnCheckScanning)
        Me.stGroupPrinting.Controls.Add(Me.udPrintingNumber)
        Me.stGroupPrinting.Controls.Add(Me.cmbPrintStation)
        Me.stGroupPrinting.Controls.Add(Me.stPrintingNumber)
        Me.stGroupPrinting.Controls.Add(Me.stPrintStation)
        Me.stGroupPrinting.Location = New System.Drawing.Point(267, 143)
        Me.stGroupPrinting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupPrinting.Name = "stGroupPrinting"
        Me.stGroupPrinting.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stGroupPrinting.Size = New System.Drawing.Size(249, 130)
        Me.stGroupPrinting.TabIndex = 7
        Me.stGroupPrinting.TabStop = False
        Me.stGroupPrinting.Text = "Printing"
        '
        'btnCheckScanning
        '
        Me.btnCheckScanning.AutoSize = True
        Me.btnCheckScanning.Location = New System.Drawing.Point(8, 106)
        Me.btnCheckScanning.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCheckScanning.Name = "btnCheckScanning"
        Me.btnCheckScanning.Size = New System.Drawing.Size(71, 17)
        Me.btnCheckScanning.TabIndex = 4
        Me.btnCheckScanning.Text = "Scanning"
        Me.btnCheckScanning.UseVisualStyleBackColor = True
        '
        'udPrintingNumber
        '
        Me.udPrintingNumber.BackColor = System.Drawing.SystemColors.Window
        Me.udPrintingNumber.Location = New System.Drawing.Point(99, 69)
        Me.udPrintingNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.udPrintingNumber.Name = "udPrintingNumber"
        Me.udPrintingNumber.ReadOnly = True
        Me.udPrintingNumber.Size = New System.Drawing.Size(144, 20)
        Me.udPrintingNumber.TabIndex = 3
        '
        'cmbPrintStation
        '
        Me.cmbPrintStation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrintStation.FormattingEnabled = True
        Me.cmbPrintStation.Location = New System.Drawing.Point(99, 31)
        Me.cmbPrintStation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPrintStation.Name = "cmbPrintStation"
        Me.cmbPrintStation.Size = New System.Drawing.Size(144, 21)
        Me.cmbPrintStation.TabIndex = 2
        AddHandler Me.cmbPrintStation.SelectedIndexChanged, AddressOf Me.cmbPrintStation_SelectedIndexChanged
        '
        'stPrintingNumber
        '
        Me.stPrintingNumber.AutoSize = True
        Me.stPrintingNumber.Location = New System.Drawing.Point(6, 69)
        Me.stPrintingNumber.Name = "stPrintingNumber"
        Me.stPrintingNumber.Size = New System.Drawing.Size(82, 13)
        Me.stPrintingNumber.TabIndex = 1
        Me.stPrintingNumber.Text = "Printing Number"
        '
        'stPrintStation
        '
        Me.stPrintStation.AutoSize = True
        Me.stPrintStation.Location = New System.Drawing.Point(6, 33)
        Me.stPrintStation.Name = "stPrintStation"
        Me.stPrintStation.Size = New System.Drawing.Size(64, 13)
        Me.stPrintStation.TabIndex = 0
        Me.stPrintStation.Text = "Print Station"
        '
        'ConfigureForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(530, 329)
        Me.Controls.Add(Me.stGroupPrinting)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.stGroupMICR)
        Me.Controls.Add(Me.stGroupScanning)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ConfigureForm"
        Me.Text = "Configure"
        AddHandler Me.Load, AddressOf Me.ConfigureForm_Load
        Me.stGroupScanning.ResumeLayout(False)
        Me.stGroupScanning.PerformLayout()
        Me.stGroupIRColorDepth.ResumeLayout(False)
        Me.stGroupIRColorDepth.PerformLayout()
        Me.stGroupImageChannel.ResumeLayout(False)
        Me.stGroupImageChannel.PerformLayout()
        Me.stGroupRGBColorDepth.ResumeLayout(False)
        Me.stGroupRGBColorDepth.PerformLayout()
        Me.stGroupScanningMedia.ResumeLayout(False)
        Me.stGroupScanningMedia.PerformLayout()
        Me.stGroupMICR.ResumeLayout(False)
        Me.stGroupMICR.PerformLayout()
        Me.stGroupMICRFont.ResumeLayout(False)
        Me.stGroupMICRFont.PerformLayout()
        Me.stGroupPrinting.ResumeLayout(False)
        Me.stGroupPrinting.PerformLayout()
        CType(Me.udPrintingNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private stGroupScanning As System.Windows.Forms.GroupBox
    Private btnCheckSCSave As System.Windows.Forms.CheckBox
    Private stGroupIRColorDepth As System.Windows.Forms.GroupBox
    Private btnRadioCDIBW As System.Windows.Forms.RadioButton
    Private btnRadioCDIGray As System.Windows.Forms.RadioButton
    Private cmbResolution As System.Windows.Forms.ComboBox
    Private stGroupImageChannel As System.Windows.Forms.GroupBox
    Private btnRadioICRGBIR As System.Windows.Forms.RadioButton
    Private btnRadioICRGB As System.Windows.Forms.RadioButton
    Private btnRadioICIR As System.Windows.Forms.RadioButton
    Private stResolution As System.Windows.Forms.Label
    Private stGroupRGBColorDepth As System.Windows.Forms.GroupBox
    Private btnRadioCDRBW As System.Windows.Forms.RadioButton
    Private btnRadioCDRGray As System.Windows.Forms.RadioButton
    Private btnRadioCDRColor As System.Windows.Forms.RadioButton
    Private stGroupScanningMedia As System.Windows.Forms.GroupBox
    Private btnRadioSMCard As System.Windows.Forms.RadioButton
    Private btnRadioSMCheckPaper As System.Windows.Forms.RadioButton
    Private stGroupMICR As System.Windows.Forms.GroupBox
    Private btnCheckMISaveFile As System.Windows.Forms.CheckBox
    Private btnCheckMIClearSpace As System.Windows.Forms.CheckBox
    Private stGroupMICRFont As System.Windows.Forms.GroupBox
    Private btnRadioMFCMC7 As System.Windows.Forms.RadioButton
    Private btnRadioMFE13B As System.Windows.Forms.RadioButton
    Private btnCancel As System.Windows.Forms.Button
    Private btnOK As System.Windows.Forms.Button
    Private stGroupPrinting As System.Windows.Forms.GroupBox
    Private cmbPrintStation As System.Windows.Forms.ComboBox
    Private stPrintingNumber As System.Windows.Forms.Label
    Private stPrintStation As System.Windows.Forms.Label
    Private btnCheckScanning As System.Windows.Forms.CheckBox
    Private udPrintingNumber As System.Windows.Forms.NumericUpDown
End Class
