Partial Public Class ConfigureForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing
    Private stGroupScanning As System.Windows.Forms.GroupBox
    Private stGroupScanningMedia As System.Windows.Forms.GroupBox
    Private stGroupImageChannel As System.Windows.Forms.GroupBox
    Private stGroupRGBColorDepth As System.Windows.Forms.GroupBox
    Private stGroupIRColorDepth As System.Windows.Forms.GroupBox
    Private stResolution As System.Windows.Forms.Label
    Private btnRadioSMCard As System.Windows.Forms.RadioButton
    Private btnRadioSMCheckPaper As System.Windows.Forms.RadioButton
    Private cmbResolution As System.Windows.Forms.ComboBox
    Private btnRadioICRGBIR As System.Windows.Forms.RadioButton
    Private btnRadioICRGB As System.Windows.Forms.RadioButton
    Private btnRadioICIR As System.Windows.Forms.RadioButton
    Private btnRadioCDRColor As System.Windows.Forms.RadioButton
    Private btnCheckSCSave As System.Windows.Forms.CheckBox
    Private btnRadioCDIBW As System.Windows.Forms.RadioButton
    Private btnRadioCDIGray As System.Windows.Forms.RadioButton
    Private btnRadioCDRBW As System.Windows.Forms.RadioButton
    Private btnRadioCDRGray As System.Windows.Forms.RadioButton
    Private stGroupMICR As System.Windows.Forms.GroupBox
    Private stGroupMICRFont As System.Windows.Forms.GroupBox
    Private btnCheckMISaveFile As System.Windows.Forms.CheckBox
    Private btnCheckMIClearSpace As System.Windows.Forms.CheckBox
    Private btnRadioMFCMC7 As System.Windows.Forms.RadioButton
    Private btnRadioMFE13B As System.Windows.Forms.RadioButton
    Private stGroupEndorsement As System.Windows.Forms.GroupBox
    Private btnCheckENPrintImage As System.Windows.Forms.CheckBox
    Private btnCheckENPrintText As System.Windows.Forms.CheckBox
    Private stGroupPrintType As System.Windows.Forms.GroupBox
    Private btnRadioPTElectronic As System.Windows.Forms.RadioButton
    Private btnRadioPTPhysical As System.Windows.Forms.RadioButton
    Private btnOK As System.Windows.Forms.Button
    Private btnCancel As System.Windows.Forms.Button
    Private stGroupPrintMode As System.Windows.Forms.GroupBox
    Private btnRadioPMDataWaiting As System.Windows.Forms.RadioButton
    Private btnRadioPMHighSpeed As System.Windows.Forms.RadioButton
    Private btnCheckENPrnDataReceiveCancel As System.Windows.Forms.CheckBox

    Private Sub InitializeComponent()
        Me.stGroupScanning = New System.Windows.Forms.GroupBox()
        Me.btnCheckSCSave = New System.Windows.Forms.CheckBox()
        Me.stGroupIRColorDepth = New System.Windows.Forms.GroupBox()
        Me.btnRadioCDIBW = New System.Windows.Forms.RadioButton()
        Me.btnRadioCDIGray = New System.Windows.Forms.RadioButton()
        Me.cmbResolution = New System.Windows.Forms.ComboBox()
        Me.stGroupImageChannel = New System.Windows.Forms.GroupBox()
        Me.btnRadioICRGBIR = New System.Windows.Forms.RadioButton()
        Me.btnRadioICRGB = New System.Windows.Forms.RadioButton()
        Me.btnRadioICIR = New System.Windows.Forms.RadioButton()
        Me.stResolution = New System.Windows.Forms.Label()
        Me.stGroupRGBColorDepth = New System.Windows.Forms.GroupBox()
        Me.btnRadioCDRBW = New System.Windows.Forms.RadioButton()
        Me.btnRadioCDRGray = New System.Windows.Forms.RadioButton()
        Me.btnRadioCDRColor = New System.Windows.Forms.RadioButton()
        Me.stGroupScanningMedia = New System.Windows.Forms.GroupBox()
        Me.btnRadioSMCard = New System.Windows.Forms.RadioButton()
        Me.btnRadioSMCheckPaper = New System.Windows.Forms.RadioButton()
        Me.stGroupMICR = New System.Windows.Forms.GroupBox()
        Me.btnCheckMISaveFile = New System.Windows.Forms.CheckBox()
        Me.btnCheckMIClearSpace = New System.Windows.Forms.CheckBox()
        Me.stGroupMICRFont = New System.Windows.Forms.GroupBox()
        Me.btnRadioMFCMC7 = New System.Windows.Forms.RadioButton()
        Me.btnRadioMFE13B = New System.Windows.Forms.RadioButton()
        Me.stGroupEndorsement = New System.Windows.Forms.GroupBox()
        Me.btnCheckENPrnDataReceiveCancel = New System.Windows.Forms.CheckBox()
        Me.stGroupPrintMode = New System.Windows.Forms.GroupBox()
        Me.btnRadioPMDataWaiting = New System.Windows.Forms.RadioButton()
        Me.btnRadioPMHighSpeed = New System.Windows.Forms.RadioButton()
        Me.btnCheckENPrintImage = New System.Windows.Forms.CheckBox()
        Me.btnCheckENPrintText = New System.Windows.Forms.CheckBox()
        Me.stGroupPrintType = New System.Windows.Forms.GroupBox()
        Me.btnRadioPTElectronic = New System.Windows.Forms.RadioButton()
        Me.btnRadioPTPhysical = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.stGroupScanning.SuspendLayout()
        Me.stGroupIRColorDepth.SuspendLayout()
        Me.stGroupImageChannel.SuspendLayout()
        Me.stGroupRGBColorDepth.SuspendLayout()
        Me.stGroupScanningMedia.SuspendLayout()
        Me.stGroupMICR.SuspendLayout()
        Me.stGroupMICRFont.SuspendLayout()
        Me.stGroupEndorsement.SuspendLayout()
        Me.stGroupPrintMode.SuspendLayout()
        Me.stGroupPrintType.SuspendLayout()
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
        Me.stGroupScanning.Name = "stGroupScanning"
        Me.stGroupScanning.Size = New System.Drawing.Size(249, 276)
        Me.stGroupScanning.TabIndex = 0
        Me.stGroupScanning.TabStop = False
        Me.stGroupScanning.Text = "Scanning"
        '
        'btnCheckSCSave
        '
        Me.btnCheckSCSave.AutoSize = True
        Me.btnCheckSCSave.Location = New System.Drawing.Point(6, 252)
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
        Me.stGroupIRColorDepth.Location = New System.Drawing.Point(6, 198)
        Me.stGroupIRColorDepth.Name = "stGroupIRColorDepth"
        Me.stGroupIRColorDepth.Size = New System.Drawing.Size(238, 42)
        Me.stGroupIRColorDepth.TabIndex = 4
        Me.stGroupIRColorDepth.TabStop = False
        Me.stGroupIRColorDepth.Text = "IR ColorDepth"
        '
        'btnRadioCDIBW
        '
        Me.btnRadioCDIBW.AutoSize = True
        Me.btnRadioCDIBW.Location = New System.Drawing.Point(159, 20)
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
        Me.btnRadioCDIGray.Name = "btnRadioCDIGray"
        Me.btnRadioCDIGray.Size = New System.Drawing.Size(47, 17)
        Me.btnRadioCDIGray.TabIndex = 0
        Me.btnRadioCDIGray.TabStop = True
        Me.btnRadioCDIGray.Text = "Gray"
        Me.btnRadioCDIGray.UseVisualStyleBackColor = True
        '
        'cmbResolution
        '
        Me.cmbResolution.FormattingEnabled = True
        Me.cmbResolution.Location = New System.Drawing.Point(69, 73)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(175, 21)
        Me.cmbResolution.TabIndex = 5
        '
        'stGroupImageChannel
        '
        Me.stGroupImageChannel.Controls.Add(Me.btnRadioICRGBIR)
        Me.stGroupImageChannel.Controls.Add(Me.btnRadioICRGB)
        Me.stGroupImageChannel.Controls.Add(Me.btnRadioICIR)
        Me.stGroupImageChannel.Location = New System.Drawing.Point(6, 101)
        Me.stGroupImageChannel.Name = "stGroupImageChannel"
        Me.stGroupImageChannel.Size = New System.Drawing.Size(238, 42)
        Me.stGroupImageChannel.TabIndex = 2
        Me.stGroupImageChannel.TabStop = False
        Me.stGroupImageChannel.Text = "Image Channel"
        '
        'btnRadioICRGBIR
        '
        Me.btnRadioICRGBIR.AutoSize = True
        Me.btnRadioICRGBIR.Location = New System.Drawing.Point(159, 18)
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
        Me.btnRadioICRGB.Location = New System.Drawing.Point(6, 18)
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
        Me.btnRadioICIR.Location = New System.Drawing.Point(90, 18)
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
        Me.stGroupRGBColorDepth.Name = "stGroupRGBColorDepth"
        Me.stGroupRGBColorDepth.Size = New System.Drawing.Size(238, 42)
        Me.stGroupRGBColorDepth.TabIndex = 3
        Me.stGroupRGBColorDepth.TabStop = False
        Me.stGroupRGBColorDepth.Text = "RGB ColorDepth"
        '
        'btnRadioCDRBW
        '
        Me.btnRadioCDRBW.AutoSize = True
        Me.btnRadioCDRBW.Location = New System.Drawing.Point(159, 18)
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
        Me.btnRadioCDRGray.Location = New System.Drawing.Point(90, 18)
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
        Me.btnRadioCDRColor.Location = New System.Drawing.Point(6, 18)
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
        Me.stGroupScanningMedia.Name = "stGroupScanningMedia"
        Me.stGroupScanningMedia.Size = New System.Drawing.Size(238, 42)
        Me.stGroupScanningMedia.TabIndex = 1
        Me.stGroupScanningMedia.TabStop = False
        Me.stGroupScanningMedia.Text = "Scanning Media"
        '
        'btnRadioSMCard
        '
        Me.btnRadioSMCard.AutoSize = True
        Me.btnRadioSMCard.Location = New System.Drawing.Point(149, 20)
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
        Me.stGroupMICR.Name = "stGroupMICR"
        Me.stGroupMICR.Size = New System.Drawing.Size(249, 124)
        Me.stGroupMICR.TabIndex = 1
        Me.stGroupMICR.TabStop = False
        Me.stGroupMICR.Text = "MICR"
        '
        'btnCheckMISaveFile
        '
        Me.btnCheckMISaveFile.AutoSize = True
        Me.btnCheckMISaveFile.Location = New System.Drawing.Point(6, 101)
        Me.btnCheckMISaveFile.Name = "btnCheckMISaveFile"
        Me.btnCheckMISaveFile.Size = New System.Drawing.Size(106, 17)
        Me.btnCheckMISaveFile.TabIndex = 4
        Me.btnCheckMISaveFile.Text = "Save to harddisk"
        Me.btnCheckMISaveFile.UseVisualStyleBackColor = True
        '
        'btnCheckMIClearSpace
        '
        Me.btnCheckMIClearSpace.AutoSize = True
        Me.btnCheckMIClearSpace.Location = New System.Drawing.Point(6, 75)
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
        Me.stGroupMICRFont.Name = "stGroupMICRFont"
        Me.stGroupMICRFont.Size = New System.Drawing.Size(238, 42)
        Me.stGroupMICRFont.TabIndex = 2
        Me.stGroupMICRFont.TabStop = False
        Me.stGroupMICRFont.Text = "MICR Font"
        '
        'btnRadioMFCMC7
        '
        Me.btnRadioMFCMC7.AutoSize = True
        Me.btnRadioMFCMC7.Location = New System.Drawing.Point(144, 20)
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
        Me.btnRadioMFE13B.Name = "btnRadioMFE13B"
        Me.btnRadioMFE13B.Size = New System.Drawing.Size(51, 17)
        Me.btnRadioMFE13B.TabIndex = 0
        Me.btnRadioMFE13B.TabStop = True
        Me.btnRadioMFE13B.Text = "E13B"
        Me.btnRadioMFE13B.UseVisualStyleBackColor = True
        '
        'stGroupEndorsement
        '
        Me.stGroupEndorsement.Controls.Add(Me.btnCheckENPrnDataReceiveCancel)
        Me.stGroupEndorsement.Controls.Add(Me.stGroupPrintMode)
        Me.stGroupEndorsement.Controls.Add(Me.btnCheckENPrintImage)
        Me.stGroupEndorsement.Controls.Add(Me.btnCheckENPrintText)
        Me.stGroupEndorsement.Controls.Add(Me.stGroupPrintType)
        Me.stGroupEndorsement.Location = New System.Drawing.Point(267, 143)
        Me.stGroupEndorsement.Name = "stGroupEndorsement"
        Me.stGroupEndorsement.Size = New System.Drawing.Size(249, 211)
        Me.stGroupEndorsement.TabIndex = 2
        Me.stGroupEndorsement.TabStop = False
        Me.stGroupEndorsement.Text = "Endorsement"
        '
        'btnCheckENPrnDataReceiveCancel
        '
        Me.btnCheckENPrnDataReceiveCancel.AutoSize = True
        Me.btnCheckENPrnDataReceiveCancel.Location = New System.Drawing.Point(6, 179)
        Me.btnCheckENPrnDataReceiveCancel.Name = "btnCheckENPrnDataReceiveCancel"
        Me.btnCheckENPrnDataReceiveCancel.Size = New System.Drawing.Size(233, 17)
        Me.btnCheckENPrnDataReceiveCancel.TabIndex = 4
        Me.btnCheckENPrnDataReceiveCancel.Text = "Cancel scanning after unreceived data error"
        Me.btnCheckENPrnDataReceiveCancel.UseVisualStyleBackColor = True
        '
        'stGroupPrintMode
        '
        Me.stGroupPrintMode.Controls.Add(Me.btnRadioPMDataWaiting)
        Me.stGroupPrintMode.Controls.Add(Me.btnRadioPMHighSpeed)
        Me.stGroupPrintMode.Location = New System.Drawing.Point(6, 122)
        Me.stGroupPrintMode.Name = "stGroupPrintMode"
        Me.stGroupPrintMode.Size = New System.Drawing.Size(238, 42)
        Me.stGroupPrintMode.TabIndex = 3
        Me.stGroupPrintMode.TabStop = False
        Me.stGroupPrintMode.Text = "Print Mode"
        '
        'btnRadioPMDataWaiting
        '
        Me.btnRadioPMDataWaiting.AutoSize = True
        Me.btnRadioPMDataWaiting.Location = New System.Drawing.Point(121, 19)
        Me.btnRadioPMDataWaiting.Name = "btnRadioPMDataWaiting"
        Me.btnRadioPMDataWaiting.Size = New System.Drawing.Size(117, 17)
        Me.btnRadioPMDataWaiting.TabIndex = 1
        Me.btnRadioPMDataWaiting.TabStop = True
        Me.btnRadioPMDataWaiting.Text = "Data Waiting Mode"
        Me.btnRadioPMDataWaiting.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioPMDataWaiting.CheckedChanged, AddressOf Me.btnRadioPMDataWaiting_CheckedChanged
        '
        'btnRadioPMHighSpeed
        '
        Me.btnRadioPMHighSpeed.AutoSize = True
        Me.btnRadioPMHighSpeed.Location = New System.Drawing.Point(6, 19)
        Me.btnRadioPMHighSpeed.Name = "btnRadioPMHighSpeed"
        Me.btnRadioPMHighSpeed.Size = New System.Drawing.Size(111, 17)
        Me.btnRadioPMHighSpeed.TabIndex = 0
        Me.btnRadioPMHighSpeed.TabStop = True
        Me.btnRadioPMHighSpeed.Text = "High Speed Mode"
        Me.btnRadioPMHighSpeed.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioPMHighSpeed.CheckedChanged, AddressOf Me.btnRadioPMHighSpeed_CheckedChanged
        '
        'btnCheckENPrintImage
        '
        Me.btnCheckENPrintImage.AutoSize = True
        Me.btnCheckENPrintImage.Location = New System.Drawing.Point(6, 102)
        Me.btnCheckENPrintImage.Name = "btnCheckENPrintImage"
        Me.btnCheckENPrintImage.Size = New System.Drawing.Size(79, 17)
        Me.btnCheckENPrintImage.TabIndex = 2
        Me.btnCheckENPrintImage.Text = "Print Image"
        Me.btnCheckENPrintImage.UseVisualStyleBackColor = True
        '
        'btnCheckENPrintText
        '
        Me.btnCheckENPrintText.AutoSize = True
        Me.btnCheckENPrintText.Location = New System.Drawing.Point(6, 78)
        Me.btnCheckENPrintText.Name = "btnCheckENPrintText"
        Me.btnCheckENPrintText.Size = New System.Drawing.Size(71, 17)
        Me.btnCheckENPrintText.TabIndex = 1
        Me.btnCheckENPrintText.Text = "Print Text"
        Me.btnCheckENPrintText.UseVisualStyleBackColor = True
        '
        'stGroupPrintType
        '
        Me.stGroupPrintType.Controls.Add(Me.btnRadioPTElectronic)
        Me.stGroupPrintType.Controls.Add(Me.btnRadioPTPhysical)
        Me.stGroupPrintType.Location = New System.Drawing.Point(6, 20)
        Me.stGroupPrintType.Name = "stGroupPrintType"
        Me.stGroupPrintType.Size = New System.Drawing.Size(238, 42)
        Me.stGroupPrintType.TabIndex = 0
        Me.stGroupPrintType.TabStop = False
        Me.stGroupPrintType.Text = "Type"
        '
        'btnRadioPTElectronic
        '
        Me.btnRadioPTElectronic.AutoSize = True
        Me.btnRadioPTElectronic.Location = New System.Drawing.Point(144, 18)
        Me.btnRadioPTElectronic.Name = "btnRadioPTElectronic"
        Me.btnRadioPTElectronic.Size = New System.Drawing.Size(72, 17)
        Me.btnRadioPTElectronic.TabIndex = 1
        Me.btnRadioPTElectronic.TabStop = True
        Me.btnRadioPTElectronic.Text = "Electronic"
        Me.btnRadioPTElectronic.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioPTElectronic.CheckedChanged, AddressOf Me.btnRadioPTElectronic_CheckedChanged
        '
        'btnRadioPTPhysical
        '
        Me.btnRadioPTPhysical.AutoSize = True
        Me.btnRadioPTPhysical.Location = New System.Drawing.Point(6, 18)
        Me.btnRadioPTPhysical.Name = "btnRadioPTPhysical"
        Me.btnRadioPTPhysical.Size = New System.Drawing.Size(64, 17)
        Me.btnRadioPTPhysical.TabIndex = 0
        Me.btnRadioPTPhysical.TabStop = True
        Me.btnRadioPTPhysical.Text = "Physical"
        Me.btnRadioPTPhysical.UseVisualStyleBackColor = True
        AddHandler Me.btnRadioPTPhysical.CheckedChanged, AddressOf Me.btnRadioPTPhysical_CheckedChanged
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(364, 360)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        AddHandler Me.btnOK.Click, AddressOf Me.btnOK_Click
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(443, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        AddHandler Me.btnCancel.Click, AddressOf Me.btnCancel_Click
        '
        'ConfigureForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(530, 394)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.stGroupEndorsement)
        Me.Controls.Add(Me.stGroupMICR)
        Me.Controls.Add(Me.stGroupScanning)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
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
        Me.stGroupEndorsement.ResumeLayout(False)
        Me.stGroupEndorsement.PerformLayout()
        Me.stGroupPrintMode.ResumeLayout(False)
        Me.stGroupPrintMode.PerformLayout()
        Me.stGroupPrintType.ResumeLayout(False)
        Me.stGroupPrintType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
