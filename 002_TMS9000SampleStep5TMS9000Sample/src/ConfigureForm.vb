Option Strict On
Option Explicit On 

Public Class ConfigureForm

#Region " Private variable "

    Private m_objConfigData As StructByStep = Nothing       ' Config data

#End Region

#Region " Public Function "

    '--------------------------------
    '  FUNC : Constructor
    '  ROLE : Constructor
    '  IN   : Non
    '  RTN  : Non
    '--------------------------------
    Public Sub New()
        InitializeComponent()
        ' A default object lets the form load even when SetConfigData is never called.
        m_objConfigData = New StructByStep()
    End Sub

    '--------------------------------
    '  FUNC : ConfigureForm_Load
    '  ROLE : Load ConfigureForm
    '  IN   : Non
    '  RTN  : Non
    '--------------------------------
    Private Sub ConfigureForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Load ResourceString
        LoadResourceString()
        ' Set Control Data
        SetControlData()
        ' Update control
        UpdateControls()
    End Sub

    '--------------------------------
    '  FUNC : SetConfigData
    '  ROLE : Set config data
    '  IN   : [in]  StructConfigData
    '  RTN  : Non
    '--------------------------------
    Public Sub SetConfigData(ByVal objConfigData As StructByStep)
        ' Call this before showing the form, since Load reads these values.
        m_objConfigData.Copy(objConfigData)
    End Sub

    '--------------------------------
    '  FUNC : Get config data
    '  ROLE : Get config data
    '  IN   : [out] StructConfigData
    '  RTN  : Non
    '--------------------------------
    Public Sub GetConfigData(ByRef objConfigData As StructByStep)
        ' A Nothing argument is left as is. The caller must pass an existing object to be filled.
        If objConfigData Is Nothing = False Then
            objConfigData.Copy(m_objConfigData)
        End If
    End Sub

#End Region

#Region " Private Function "

    '--------------------------------
    '  FUNC : LoadResourceString
    '  ROLE : Load resourcse string
    '  IN   : Non
    '  RTN  : Non
    '--------------------------------
    Private Sub LoadResourceString()
        ' String button
        btnOK.Text = "OK"
        btnCancel.Text = "Cancel"
        ' String group
        stGroupScanning.Text = "Scan"
        stGroupScanningMedia.Text = "Media"
        stGroupImageChannel.Text = "Scan Type"
        stGroupRGBColorDepth.Text = "RGB Image Type"
        stGroupIRColorDepth.Text = "IR Image Type"
        stResolution.Text = "Resolution"
        btnRadioSMCheckPaper.Text = "Check"
        btnRadioSMCard.Text = "Card"
        ' String radio
        btnRadioICRGB.Text = "RGB"
        btnRadioICIR.Text = "IR"
        btnRadioICRGBIR.Text = "RGB+IR"
        btnRadioCDRColor.Text = "Color"
        btnRadioCDRGray.Text = "Grayscale"
        btnRadioCDRBW.Text = "B / W"
        btnRadioCDIGray.Text = "Grayscale"
        btnRadioCDIBW.Text = "B / W"
        ' String checkbox
        btnCheckSCSave.Text = "Save to harddisk"
        ' Resolution Combobox
        cmbResolution.Items.Add("600dpi x 600dpi")
        cmbResolution.Items.Add("300dpi x 300dpi")
        cmbResolution.Items.Add("240dpi x 240dpi")
        cmbResolution.Items.Add("200dpi x 200dpi")
        cmbResolution.Items.Add("120dpi x 120dpi")
        cmbResolution.Items.Add("100dpi x 100dpi")
        ' MICR
        stGroupMICR.Text = "MICR"
        stGroupMICRFont.Text = "MICR Font"
        btnRadioMFE13B.Text = "E13B"
        btnRadioMFCMC7.Text = "CMC7"
        btnCheckMIClearSpace.Text = "Clear Spaces"
        btnCheckMISaveFile.Text = "Save to harddisk"
        ' Print
        stGroupPrinting.Text = "Print"
        stPrintStation.Text = "Print Station"
        stPrintingNumber.Text = "Print Qty"
        btnCheckScanning.Text = "Scan"
        ' Print combobox
        cmbPrintStation.Items.Add("Cut Sheet")
        cmbPrintStation.Items.Add("Cashier's Check")
        ' This reads config data, so SetConfigData must be called before the form loads.
        If m_objConfigData.bIsRollPaperSupported = True Then
            cmbPrintStation.Items.Add("Roll Paper")
        End If
    End Sub

    '--------------------------------
    ' FUNC : SetControlData
    ' ROLE : Set control data
    '   IN : Non
    ' RTN  : Non
    '--------------------------------
    Private Sub SetControlData()
        ' Scanning Media
        Select Case m_objConfigData.nRadio_ScanningMedia
            Case 0 ' CHECK_PAPER
                btnRadioSMCheckPaper.Checked = True
                btnRadioSMCard.Checked = False
            Case 1 ' CARD
                btnRadioSMCheckPaper.Checked = False
                btnRadioSMCard.Checked = True
        End Select
        ' Image Chanel
        Select Case m_objConfigData.nRadio_ImageChannel
            Case 0 ' RGB
                btnRadioICRGB.Checked = True
                btnRadioICIR.Checked = False
                btnRadioICRGBIR.Checked = False
            Case 1 ' IR
                btnRadioICRGB.Checked = False
                btnRadioICIR.Checked = True
                btnRadioICRGBIR.Checked = False
            Case 2 ' RGB+IR
                btnRadioICRGB.Checked = False
                btnRadioICIR.Checked = False
                btnRadioICRGBIR.Checked = True
        End Select
        ' RGB color depth
        Select Case m_objConfigData.nRadio_RGBColorDepth
            Case 0 ' COLOR
                btnRadioCDRColor.Checked = True
                btnRadioCDRGray.Checked = False
                btnRadioCDRBW.Checked = False
            Case 1 ' GRAY
                btnRadioCDRColor.Checked = False
                btnRadioCDRGray.Checked = True
                btnRadioCDRBW.Checked = False
            Case 2 ' BLACK_WHITE
                btnRadioCDRColor.Checked = False
                btnRadioCDRGray.Checked = False
                btnRadioCDRBW.Checked = True
        End Select
        ' IR color depth
        Select Case m_objConfigData.nRadio_IRColorDepth
            Case 0 ' GRAY
                btnRadioCDIGray.Checked = True
                btnRadioCDIBW.Checked = False
            Case 1 ' BLACK_WHITE
                btnRadioCDIGray.Checked = False
                btnRadioCDIBW.Checked = True
        End Select
        ' Save to harddisk checkbox (Scanning)
        btnCheckSCSave.Checked = m_objConfigData.bCheck_Scan_SaveFile
        ' Resolution combobox
        cmbResolution.SelectedIndex = m_objConfigData.nCombo_Resolution
        ' MICR font
        Select Case m_objConfigData.nRadio_MICRFont
            Case 0 ' E13B
                btnRadioMFE13B.Checked = True
                btnRadioMFCMC7.Checked = False
            Case 1 ' CMC7
                btnRadioMFE13B.Checked = False
                btnRadioMFCMC7.Checked = True
        End Select
        ' Clear Spaces
        btnCheckMIClearSpace.Checked = m_objConfigData.bCheck_MICR_ClearSpace
        ' Save to harddisk (MICR)
        btnCheckMISaveFile.Checked = m_objConfigData.bCheck_MICR_SaveFile
        ' Print station
        cmbPrintStation.SelectedIndex = m_objConfigData.nCombo_PrintStation
        ' Scan
        btnCheckScanning.Checked = m_objConfigData.bCheck_Print_Scanning
        ' Print quantity
        udPrintingNumber.Minimum = 0
        udPrintingNumber.Maximum = 255
        ' Minimum and Maximum are set first because a Value outside the range throws. The range 0
        ' to 255 matches the byte field, so Convert.ToByte in GetControlData cannot overflow.
        udPrintingNumber.Value = m_objConfigData.byNumeric_Printing_Number
    End Sub

    '--------------------------------
    '  FUNC : GetControl Data
    '  ROLE : Get control data
    '  IN   : Non
    '  RTN  : Non
    '--------------------------------
    Private Sub GetControlData()
        ' Senning media
        If btnRadioSMCheckPaper.Checked = True Then
            ' If no media radio is checked, the previous value is kept. The same holds for the
            ' other radio groups below.
            m_objConfigData.nRadio_ScanningMedia = 0
        ElseIf btnRadioSMCard.Checked = True Then
            m_objConfigData.nRadio_ScanningMedia = 1
        End If
        ' Image channel
        If btnRadioICRGB.Checked = True Then
            m_objConfigData.nRadio_ImageChannel = 0
        ElseIf btnRadioICIR.Checked = True Then
            m_objConfigData.nRadio_ImageChannel = 1
        ElseIf btnRadioICRGBIR.Checked = True Then
            m_objConfigData.nRadio_ImageChannel = 2
        End If
        ' RGB Color depth
        If btnRadioCDRColor.Checked = True Then
            m_objConfigData.nRadio_RGBColorDepth = 0
        ElseIf btnRadioCDRGray.Checked = True Then
            m_objConfigData.nRadio_RGBColorDepth = 1
        ElseIf btnRadioCDRBW.Checked = True Then
            m_objConfigData.nRadio_RGBColorDepth = 2
        End If
        ' IR Color depth
        If btnRadioCDIGray.Checked = True Then
            m_objConfigData.nRadio_IRColorDepth = 0
        ElseIf btnRadioCDIBW.Checked = True Then
            m_objConfigData.nRadio_IRColorDepth = 1
        End If
        ' Save to harddisk checkbox (Scanning)
        m_objConfigData.bCheck_Scan_SaveFile = btnCheckSCSave.Checked
        ' Resolution combobox
        m_objConfigData.nCombo_Resolution = GetValueResolutionCombobox()
        ' MICR font
        If btnRadioMFE13B.Checked = True Then
            m_objConfigData.nRadio_MICRFont = 0
        ElseIf btnRadioMFCMC7.Checked = True Then
            m_objConfigData.nRadio_MICRFont = 1
        End If
        ' Clear Spaces
        m_objConfigData.bCheck_MICR_ClearSpace = btnCheckMIClearSpace.Checked
        ' Save to harddisk (MICR)
        m_objConfigData.bCheck_MICR_SaveFile = btnCheckMISaveFile.Checked
        ' Print station
        m_objConfigData.nCombo_PrintStation = GetValuePrintStationCombobox()
        ' Scan
        m_objConfigData.bCheck_Print_Scanning = btnCheckScanning.Checked
        ' Print number
        m_objConfigData.byNumeric_Printing_Number = Convert.ToByte(udPrintingNumber.Value)
    End Sub

    '--------------------------------
    '  FUNC : Update control
    '  ROLE : Update control
    '  IN   : Non
    '  RTN  : Non
    '--------------------------------
    Private Sub UpdateControls()
        ' Image Chanel
        If btnRadioSMCard.Checked = True Then
            ' Disable RGB+IR radiobutton
            btnRadioICRGBIR.Enabled = False
            ' Card cannot use RGB+IR, so that choice moves to IR.
            If btnRadioICRGBIR.Checked = True Then
                btnRadioICIR.Checked = True
                btnRadioICRGBIR.Checked = False
            End If
        ElseIf btnRadioSMCheckPaper.Checked = True Then
            ' Enable RGB+IR radiobutton
            btnRadioICRGBIR.Enabled = True
        End If
        ' RGB Color depth
        ' Image channel is IR
        If btnRadioICIR.Checked = True Then
            ' The user is reserved and is the last state
            btnRadioCDRColor.Enabled = False
        Else
            btnRadioCDRColor.Enabled = True
        End If
        If btnRadioICIR.Checked = True Then
            ' The user is reserved and is the last state
            btnRadioCDRGray.Enabled = False
        Else
            btnRadioCDRGray.Enabled = True
        End If
        ' With Card and IR both selected, all three RGB depth choices are disabled.
        If btnRadioICIR.Checked = True OrElse btnRadioSMCard.Checked = True Then
            ' The user is reserved and is the last state
            btnRadioCDRBW.Enabled = False
        Else
            btnRadioCDRBW.Enabled = True
        End If
        ' The last state
        If btnRadioCDRBW.Checked = True Then
            ' This fires only when B/W was just disabled but Gray still allows it. Example: Card
            ' with RGB and B/W moves to Gray. With the IR channel, Gray is disabled too, and B/W
            ' stays checked.
            If btnRadioCDRGray.Enabled.Equals(True) Then
                ' Grey radio enable
                If btnRadioCDRBW.Enabled.Equals(True) = False Then
                    ' BW radio disable
                    ' Make radiobutton Gray is checked
                    btnRadioCDRColor.Checked = False
                    btnRadioCDRGray.Checked = True
                    btnRadioCDRBW.Checked = False
                End If
            End If
        End If
        ' IR color depth
        ' Image channel is RGB
        If btnRadioICRGB.Checked = True Then
            ' The user is reserved and is the last state
            btnRadioCDIGray.Enabled = False
        Else
            btnRadioCDIGray.Enabled = True
        End If
        If btnRadioICRGB.Checked = True OrElse btnRadioSMCard.Checked = True Then
            ' The user is reserved and is the last state
            btnRadioCDIBW.Enabled = False
        Else
            btnRadioCDIBW.Enabled = True
        End If
        ' The last state
        If btnRadioCDIBW.Checked = True Then
            ' Same rule for IR depth: Card with IR and B/W moves to Gray. With the RGB channel
            ' both IR choices are disabled and B/W stays checked.
            If btnRadioCDIGray.Enabled.Equals(True) Then
                ' Grey radio enable
                If btnRadioCDIBW.Enabled.Equals(True) = False Then
                    ' BW radio disable
                    ' Make radiobutton Gray is checked
                    btnRadioCDIGray.Checked = True
                    btnRadioCDIBW.Checked = False
                End If
            End If
        End If

        ' Resolution combobox
        Dim strNowCBMResolution As String = cmbResolution.Text
        ' Scanning media
        If btnRadioSMCheckPaper.Checked.Equals(True) Then
            cmbResolution.Items.Clear()
            cmbResolution.Items.Add("300dpi x 300dpi")
            cmbResolution.Items.Add("240dpi x 240dpi")
            cmbResolution.Items.Add("200dpi x 200dpi")
            cmbResolution.Items.Add("120dpi x 120dpi")
            cmbResolution.Items.Add("100dpi x 100dpi")
            ' The user is reserved and is the last state      
            If SetIndexResolutionCombobox(strNowCBMResolution) = False Then
                ' Set default state, if last state is not reserved
                cmbResolution.SelectedIndex = 0
            End If
        ElseIf btnRadioSMCard.Checked.Equals(True) Then
            cmbResolution.Items.Clear()
            cmbResolution.Items.Add("600dpi x 600dpi")
            cmbResolution.Items.Add("300dpi x 300dpi")
            cmbResolution.Items.Add("200dpi x 200dpi")
            ' The user is reserved and is the last state      
            If SetIndexResolutionCombobox(strNowCBMResolution) = False Then
                ' Set default state, if last state is not reserved
                cmbResolution.SelectedIndex = 2
            End If
        End If

        ' Scanning media
        If btnRadioSMCard.Checked.Equals(True) Then
            ' MICR options apply only to check paper, so they are disabled for Card. Their checked
            ' states are kept.
            btnRadioMFE13B.Enabled = False
            btnRadioMFCMC7.Enabled = False
            btnCheckMIClearSpace.Enabled = False
            btnCheckMISaveFile.Enabled = False
        ElseIf btnRadioSMCheckPaper.Checked.Equals(True) Then
            btnRadioMFE13B.Enabled = True
            btnRadioMFCMC7.Enabled = True
            btnCheckMIClearSpace.Enabled = True
            btnCheckMISaveFile.Enabled = True
        End If

        '----------------------------------------------------------------------------------------------
        ' Print
        Dim nIndexPrintStation As Integer = GetValuePrintStationCombobox()
        ' Print number
        If nIndexPrintStation = 1 Then
            ' Cashier's Check
            udPrintingNumber.Enabled = True
        Else
            ' Print quantity and scan-after-print are enabled only for Cashier's Check, index 1.
            ' This includes -1 when no station is selected.
            udPrintingNumber.Enabled = False
        End If

        ' Scan
        If nIndexPrintStation = 1 Then
            ' Cashier's Check
            btnCheckScanning.Enabled = True
        Else
            btnCheckScanning.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' OK also carries DialogResult.OK from the designer, so ShowDialog returns OK. The choices are
    ''' copied into m_objConfigData first, so GetConfigData sees them.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Get Control data
        Me.GetControlData()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Click fires only on user clicks. Checked changes made inside UpdateControls do not raise it,
    ''' so there is no recursion.
    ''' </summary>
    Private Sub OnChangeRadioScanningMedia(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Update control
        UpdateControls()
    End Sub

    Private Sub OnChangeRadioImageChannel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Update control
        UpdateControls()
    End Sub

    '--------------------------------
    ' FUNC : Set Index Resolution Combobox
    '   IN : strResolution As String
    ' RTN  : Boolean
    '   true  = Success
    '   false = Failure
    '--------------------------------
    Private Function SetIndexResolutionCombobox(ByVal strResolution As String) As Boolean
        ' On every failure this selects index 0, and the caller may override it.
        If Not strResolution Is Nothing Then
            If cmbResolution.Items.Contains(strResolution) = True Then
                cmbResolution.SelectedIndex = cmbResolution.Items.IndexOf(strResolution)
                Return True
            Else
                cmbResolution.SelectedIndex = 0
                Return False
            End If
        Else
            cmbResolution.SelectedIndex = 0
            Return False
        End If
    End Function

    '--------------------------------
    ' FUNC : Get value resolution combobox
    '   IN : Non
    ' RTN  : Resolution value
    '   = -1 : Error
    '--------------------------------
    Private Function GetValueResolutionCombobox() As Int32
        ' The result is the position in the full six-item list, not in the current list. For
        ' example, 200dpi returns 3 even when it is item 2 of the Card list. This returns -1 when
        ' nothing is selected and Text is empty.
        Dim strResolution As String = cmbResolution.Text
        If strResolution.Equals("600dpi x 600dpi") = True Then
            Return 0
        ElseIf strResolution.Equals("300dpi x 300dpi") = True Then
            Return 1
        ElseIf strResolution.Equals("240dpi x 240dpi") = True Then
            Return 2
        ElseIf strResolution.Equals("200dpi x 200dpi") = True Then
            Return 3
        ElseIf strResolution.Equals("120dpi x 120dpi") = True Then
            Return 4
        ElseIf strResolution.Equals("100dpi x 100dpi") = True Then
            Return 5
        End If
        Return -1
    End Function

    Private Sub cmbPrintStation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Update control
        UpdateControls()
    End Sub

    '--------------------------------
    ' FUNC : Get value print station combobox
    '   IN : Non
    ' RTN  : Print station value
    '   = -1 : Error
    '--------------------------------
    Private Function GetValuePrintStationCombobox() As Int32
        ' Mapping is by item text, so these strings must match those added in LoadResourceString.
        ' This returns -1 when nothing is selected.
        Dim strPrintStation As String = cmbPrintStation.Text
        If strPrintStation.Equals("Cut Sheet") = True Then
            Return 0
        ElseIf strPrintStation.Equals("Cashier's Check") = True Then
            Return 1
        ElseIf strPrintStation.Equals("Roll Paper") = True Then
            Return 2
        End If
        Return -1
    End Function

#End Region

End Class
