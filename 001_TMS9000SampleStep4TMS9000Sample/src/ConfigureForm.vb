' A settings dialog that edits scan, MICR and endorsement options held in a StructByStep object.
' The caller hands in settings with SetConfigData, which go into the form's own instance. At load
' the captions and the full resolution list are filled, the controls are set from that instance,
' and UpdateControls applies the dependency rules between options. Radio choices are stored as
' small integer codes and the resolution as its position in the six-entry list, so data and
' controls are converted both ways by fixed mappings. OK writes the controls back into the
' instance before closing, Cancel only closes, and the caller reads the result with GetConfigData.
Partial Public Class ConfigureForm
    ''' <summary>
    ''' Working instance the dialog edits, allocated in the constructor so SetConfigData and
    ''' GetConfigData never meet Nothing here. Only SetConfigData and GetControlData change it, so
    ''' closing with Cancel leaves what SetConfigData last supplied.
    ''' </summary>
    Private m_objConfigData As StructByStep = Nothing

    Public Sub New()
        InitializeComponent()

        ' Create instance.
        m_objConfigData = New StructByStep()
    End Sub

    ''' <summary>
    ''' Order matters: LoadResourceString must add the resolution entries before SetControlData
    ''' selects one by index. UpdateControls must run last because it reads the selected resolution
    ''' text and radio states to rebuild the list and set enablement.
    ''' </summary>
    Private Sub ConfigureForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        LoadResourceString()
        SetControlData()
        UpdateControls()
    End Sub

    Public Sub SetConfigData(ByVal objConfigData As StructByStep)
        ' Hands the caller's object to Copy on the form's own instance. It should be called before
        ' the form loads, since SetControlData reads the instance only at load.
        m_objConfigData.Copy(objConfigData)
    End Sub

    ''' <summary>
    ''' A Nothing argument is ignored silently. Otherwise the form's instance is handed to the
    ''' argument's Copy, and that instance holds the user's edits only after OK has run
    ''' GetControlData.
    ''' </summary>
    Public Sub GetConfigData(ByRef objConfigData As StructByStep)
        If objConfigData IsNot Nothing Then
            objConfigData.Copy(m_objConfigData)
        End If
    End Sub

    Private Sub LoadResourceString()

        btnOK.Text = "OK"
        btnCancel.Text = "Cancel"

        stGroupScanning.Text = "Scan"
        stGroupScanningMedia.Text = "Media"
        stGroupImageChannel.Text = "Scan Type"
        stGroupRGBColorDepth.Text = "RGB Image Type"
        stGroupIRColorDepth.Text = "IR Image Type"
        stResolution.Text = "Resolution"

        btnRadioSMCheckPaper.Text = "Check"
        btnRadioSMCard.Text = "Card"

        btnRadioICRGB.Text = "RGB"
        btnRadioICIR.Text = "IR"
        btnRadioICRGBIR.Text = "RGB+IR"

        btnRadioCDRColor.Text = "Color"
        btnRadioCDRGray.Text = "Grayscale"
        btnRadioCDRBW.Text = "B / W"
        btnRadioCDIGray.Text = "Grayscale"
        btnRadioCDIBW.Text = "B / W"

        btnCheckSCSave.Text = "Save to harddisk"

        ' These six entries, in this order, define resolution codes 0 to 5, which SetControlData
        ' uses as an index and GetValueResolutionCombobox returns. UpdateControls replaces this
        ' list right afterward according to the media.
        cmbResolution.Items.Add("600dpi x 600dpi")
        cmbResolution.Items.Add("300dpi x 300dpi")
        cmbResolution.Items.Add("240dpi x 240dpi")
        cmbResolution.Items.Add("200dpi x 200dpi")
        cmbResolution.Items.Add("120dpi x 120dpi")
        cmbResolution.Items.Add("100dpi x 100dpi")

        stGroupMICR.Text = "MICR"
        stGroupMICRFont.Text = "MICR Font"

        btnRadioMFE13B.Text = "E13B"
        btnRadioMFCMC7.Text = "CMC7"

        btnCheckMIClearSpace.Text = "Clear Spaces"
        btnCheckMISaveFile.Text = "Save to harddisk"

        stGroupEndorsement.Text = "Endorsement"

        stGroupPrintType.Text = "Type"
        stGroupPrintMode.Text = "Print Mode"

        btnRadioPTPhysical.Text = "Physical"
        btnRadioPTElectronic.Text = "Electronic"

        btnRadioPMHighSpeed.Text = "HighSpeedMode"
        btnRadioPMDataWaiting.Text = "DataWaitingMode"

        btnCheckENPrintText.Text = "Print Text"
        btnCheckENPrintImage.Text = "Print Image"
        btnCheckENPrnDataReceiveCancel.Text = "Cancel scanning after unreceived data error"

    End Sub

    ''' <summary>
    ''' Applies stored codes to the controls. A code that matches no Case leaves that group as the
    ''' designer set it. The resolution code is used directly as an index into the six-entry list,
    ''' so 0 selects 600dpi and 5 selects 100dpi; -1 clears the selection and a value above 5 makes
    ''' SelectedIndex throw.
    ''' </summary>
    Private Sub SetControlData()
        ' Scanning Media.
        Select Case (m_objConfigData.nRadio_ScanningMedia)
            Case 0
                btnRadioSMCheckPaper.Checked = True
                btnRadioSMCard.Checked = False
            Case 1
                btnRadioSMCheckPaper.Checked = False
                btnRadioSMCard.Checked = True
        End Select

        ' Image Channel.
        Select Case (m_objConfigData.nRadio_ImageChannel)
            Case 0
                btnRadioICRGB.Checked = True
                btnRadioICIR.Checked = False
                btnRadioICRGBIR.Checked = False
            Case 1
                btnRadioICRGB.Checked = False
                btnRadioICIR.Checked = True
                btnRadioICRGBIR.Checked = False
            Case 2
                btnRadioICRGB.Checked = False
                btnRadioICIR.Checked = False
                btnRadioICRGBIR.Checked = True
        End Select

        ' RGB ColorDepth.
        Select Case (m_objConfigData.nRadio_RGBColorDepth)
            Case 0
                btnRadioCDRColor.Checked = True
                btnRadioCDRGray.Checked = False
                btnRadioCDRBW.Checked = False
            Case 1
                btnRadioCDRColor.Checked = False
                btnRadioCDRGray.Checked = True
                btnRadioCDRBW.Checked = False
            Case 2
                btnRadioCDRColor.Checked = False
                btnRadioCDRGray.Checked = False
                btnRadioCDRBW.Checked = True
        End Select

        ' IR ColorDepth.
        Select Case (m_objConfigData.nRadio_IRColorDepth)
            Case 0
                btnRadioCDIGray.Checked = True
                btnRadioCDIBW.Checked = False
            Case 1
                btnRadioCDIGray.Checked = False
                btnRadioCDIBW.Checked = True
        End Select

        ' Scan Save File.
        btnCheckSCSave.Checked = m_objConfigData.bCheck_Scan_SaveFile

        ' Resolution.
        cmbResolution.SelectedIndex = m_objConfigData.nCombo_Resolution

        ' Font.
        Select Case (m_objConfigData.nRadio_MICRFont)
            Case 0
                btnRadioMFE13B.Checked = True
                btnRadioMFCMC7.Checked = False
            Case 1
                btnRadioMFE13B.Checked = False
                btnRadioMFCMC7.Checked = True
        End Select

        ' MICR Read ParamClearSpace.
        btnCheckMIClearSpace.Checked = m_objConfigData.bCheck_MICR_ClearSpace

        ' MICR Read ParamSaveFile.
        btnCheckMISaveFile.Checked = m_objConfigData.bCheck_MICR_SaveFile

        ' Endorsement Type.
        Select Case (m_objConfigData.nRadio_PrintType)
            Case 0
                btnRadioPTPhysical.Checked = True
                btnRadioPTElectronic.Checked = False
            Case 1
                btnRadioPTPhysical.Checked = False
                btnRadioPTElectronic.Checked = True
        End Select

        ' Endorsement Print Mode.
        Select Case (m_objConfigData.nRadio_PrintMode)
            Case 0
                btnRadioPMHighSpeed.Checked = True
                btnRadioPMDataWaiting.Checked = False
            Case 1
                btnRadioPMHighSpeed.Checked = False
                btnRadioPMDataWaiting.Checked = True
        End Select

        ' Print Text.
        btnCheckENPrintText.Checked = m_objConfigData.bCheck_Endorsement_PrintText

        ' Print Image.
        btnCheckENPrintImage.Checked = m_objConfigData.bCheck_Endorsement_PrintImage

        ' Printing data unreceive cancel.
        btnCheckENPrnDataReceiveCancel.Checked = m_objConfigData.bCheck_Endorsement_PrnDataUnreceiveCancel
    End Sub

    ''' <summary>
    ''' Inverse of SetControlData. If no button in a group is checked, that field keeps its earlier
    ''' value. Resolution is recovered from the shown text, not SelectedIndex, because
    ''' UpdateControls shortens the list and positions no longer match the codes.
    ''' </summary>
    Private Sub GetControlData()
        ' Scanning Media.
        If (btnRadioSMCheckPaper.Checked) Then
            m_objConfigData.nRadio_ScanningMedia = 0
        ElseIf (btnRadioSMCard.Checked) Then
            m_objConfigData.nRadio_ScanningMedia = 1
        End If

        ' Image Channel.
        If (btnRadioICRGB.Checked) Then
            m_objConfigData.nRadio_ImageChannel = 0
        ElseIf (btnRadioICIR.Checked) Then
            m_objConfigData.nRadio_ImageChannel = 1
        ElseIf (btnRadioICRGBIR.Checked) Then
            m_objConfigData.nRadio_ImageChannel = 2
        End If

        ' RGB ColorDepth.
        If (btnRadioCDRColor.Checked) Then
            m_objConfigData.nRadio_RGBColorDepth = 0
        ElseIf (btnRadioCDRGray.Checked) Then
            m_objConfigData.nRadio_RGBColorDepth = 1
        ElseIf (btnRadioCDRBW.Checked) Then
            m_objConfigData.nRadio_RGBColorDepth = 2
        End If

        ' IR ColorDepth.
        If (btnRadioCDIGray.Checked) Then
            m_objConfigData.nRadio_IRColorDepth = 0
        ElseIf (btnRadioCDIBW.Checked) Then
            m_objConfigData.nRadio_IRColorDepth = 1
        End If

        ' Scan Save File.
        m_objConfigData.bCheck_Scan_SaveFile = btnCheckSCSave.Checked

        ' Resolution.
        m_objConfigData.nCombo_Resolution = GetValueResolutionCombobox()

        ' Font.
        If (btnRadioMFE13B.Checked) Then
            m_objConfigData.nRadio_MICRFont = 0
        ElseIf (btnRadioMFCMC7.Checked) Then
            m_objConfigData.nRadio_MICRFont = 1
        End If

        ' MICR Read ParamClearSpace.
        m_objConfigData.bCheck_MICR_ClearSpace = btnCheckMIClearSpace.Checked

        ' MICR Read ParamSaveFile.
        m_objConfigData.bCheck_MICR_SaveFile = btnCheckMISaveFile.Checked

        ' Endorsement Type.
        If (btnRadioPTPhysical.Checked) Then
            m_objConfigData.nRadio_PrintType = 0
        ElseIf (btnRadioPTElectronic.Checked) Then
            m_objConfigData.nRadio_PrintType = 1
        End If

        ' Endorsement Print Mode.
        If (btnRadioPMHighSpeed.Checked) Then
            m_objConfigData.nRadio_PrintMode = 0
        ElseIf (btnRadioPMDataWaiting.Checked) Then
            m_objConfigData.nRadio_PrintMode = 1
        End If

        ' Print Text.
        m_objConfigData.bCheck_Endorsement_PrintText = btnCheckENPrintText.Checked

        ' Print Image.
        m_objConfigData.bCheck_Endorsement_PrintImage = btnCheckENPrintImage.Checked

        ' Printing data unreceive cancel.
        m_objConfigData.bCheck_Endorsement_PrnDataUnreceiveCancel = btnCheckENPrnDataReceiveCancel.Checked
    End Sub

    ''' <summary>
    ''' Recomputes which controls are enabled from the current media, channel and print type, and
    ''' moves selections off some options that become unavailable. It reads only control state,
    ''' never m_objConfigData.
    ''' </summary>
    Private Sub UpdateControls()
        ' Enable or disable RGB+IR radio button.
        If (btnRadioSMCard.Checked) Then
            ' Card media cannot combine RGB and IR, so a checked RGB+IR switches to IR. The blocks
            ' below then see the IR channel when they decide color depth enablement.
            btnRadioICRGBIR.Enabled = False
            If (btnRadioICRGBIR.Checked) Then
                btnRadioICIR.Checked = True
                btnRadioICRGBIR.Checked = False
            End If
        ElseIf (btnRadioSMCheckPaper.Checked) Then
            btnRadioICRGBIR.Enabled = True
        End If

        ' Enable or disable RGB ColorDepth Color radio button.
        If (btnRadioICIR.Checked) Then
            ' With IR only there is no RGB image, so RGB Color and Grayscale are disabled. RGB B/W
            ' is disabled for IR only and also for card media.
            btnRadioCDRColor.Enabled = False
        Else
            btnRadioCDRColor.Enabled = True
        End If

        ' Enable or disable RGB ColorDepth Gray radio button.
        If (btnRadioICIR.Checked) Then
            btnRadioCDRGray.Enabled = False
        Else
            btnRadioCDRGray.Enabled = True
        End If

        ' Enable or disable RGB ColorDepth B/W radio button.
        If (btnRadioICIR.Checked OrElse btnRadioSMCard.Checked) Then
            btnRadioCDRBW.Enabled = False
        Else
            btnRadioCDRBW.Enabled = True
        End If

        ' Enable or disable IR ColorDepth Gray radio button.
        If (btnRadioICRGB.Checked) Then
            ' Mirror rule for IR depths: RGB only disables both IR options, and card media
            ' additionally disables IR B/W.
            btnRadioCDIGray.Enabled = False
        Else
            btnRadioCDIGray.Enabled = True
        End If

        ' Enable or disable IR ColorDepth B/W radio button.
        If (btnRadioICRGB.Checked OrElse btnRadioSMCard.Checked) Then
            btnRadioCDIBW.Enabled = False
        Else
            btnRadioCDIBW.Enabled = True
        End If

        ' If RGB B/W is checked but now disabled while Grayscale stays enabled, the selection
        ' moves to Grayscale. Example: card media with the RGB channel disables B/W but not
        ' Grayscale, so B/W becomes Grayscale. With the IR channel Grayscale is disabled too, so
        ' the disabled B/W stays checked.
        If (btnRadioCDRBW.Checked) Then
            If (btnRadioCDRGray.Enabled.Equals(True)) Then
                If (Not btnRadioCDRBW.Enabled.Equals(True)) Then
                    btnRadioCDRColor.Checked = False
                    btnRadioCDRGray.Checked = True
                    btnRadioCDRBW.Checked = False
                End If
            End If
        End If

        ' Same rule for IR: card media with the IR channel disables IR B/W but not IR Grayscale,
        ' so an IR B/W choice becomes Grayscale.
        If (btnRadioCDIBW.Checked) Then
            If (btnRadioCDIGray.Enabled.Equals(True)) Then
                If (Not btnRadioCDIBW.Enabled.Equals(True)) Then
                    btnRadioCDIGray.Checked = True
                    btnRadioCDIBW.Checked = False
                End If
            End If
        End If

        ' The text is captured before Items.Clear drops the current selection, so the same
        ' resolution can be chosen again in the new list.
        Dim strResol As String = cmbResolution.Text

        If (btnRadioSMCheckPaper.Checked) Then
            ' Remove resolution 600dpi x 600dpi from combobox.
            cmbResolution.Items.Clear()
            cmbResolution.Items.Add("300dpi x 300dpi")
            cmbResolution.Items.Add("240dpi x 240dpi")
            cmbResolution.Items.Add("200dpi x 200dpi")
            cmbResolution.Items.Add("120dpi x 120dpi")
            cmbResolution.Items.Add("100dpi x 100dpi")
            ' On no match SetIndexResolutionCombobox has already set index 0, and this keeps 0,
            ' the 300dpi entry. Example: card at 600dpi switched to check paper falls back to
            ' 300dpi.
            If Not SetIndexResolutionCombobox(strResol) Then
                cmbResolution.SelectedIndex = 0
            End If
        ElseIf (btnRadioSMCard.Checked) Then
            ' Remove resolution 100dpi x 100dpi, 120dpi x 120dpi, 240dpi x 240dpi
            ' from combobox.
            cmbResolution.Items.Clear()
            cmbResolution.Items.Add("600dpi x 600dpi")
            cmbResolution.Items.Add("300dpi x 300dpi")
            cmbResolution.Items.Add("200dpi x 200dpi")
            ' The card fallback replaces the helper's 0 with index 2, the 200dpi entry. Example:
            ' check paper at 240dpi switched to card finds no 240dpi entry, so 200dpi is selected.
            ' If neither media radio is checked, the list is left as it was.
            If Not SetIndexResolutionCombobox(strResol) Then
                cmbResolution.SelectedIndex = 2
            End If
        End If

        ' MICR options apply only to check paper. Card media disables the font radios and both
        ' MICR checkboxes without changing their checked state, so GetControlData still stores
        ' their values.
        If (btnRadioSMCard.Checked) Then
            btnRadioMFE13B.Enabled = False
            btnRadioMFCMC7.Enabled = False
            btnCheckMIClearSpace.Enabled = False
            btnCheckMISaveFile.Enabled = False
        ElseIf (btnRadioSMCheckPaper.Checked) Then
            btnRadioMFE13B.Enabled = True
            btnRadioMFCMC7.Enabled = True
            btnCheckMIClearSpace.Enabled = True
            btnCheckMISaveFile.Enabled = True
        End If

        ' Same for endorsement. The enabling done here for check paper is then narrowed by the two
        ' blocks below.
        If (btnRadioSMCard.Checked) Then
            btnRadioPTPhysical.Enabled = False
            btnRadioPTElectronic.Enabled = False
            btnRadioPMHighSpeed.Enabled = False
            btnRadioPMDataWaiting.Enabled = False
            btnCheckENPrintText.Enabled = False
            btnCheckENPrintImage.Enabled = False
            btnCheckENPrnDataReceiveCancel.Enabled = False
        ElseIf (btnRadioSMCheckPaper.Checked) Then
            btnRadioPTPhysical.Enabled = True
            btnRadioPTElectronic.Enabled = True
            btnRadioPMHighSpeed.Enabled = True
            btnRadioPMDataWaiting.Enabled = True
            btnCheckENPrintText.Enabled = True
            btnCheckENPrintImage.Enabled = True
            btnCheckENPrnDataReceiveCancel.Enabled = True
        End If

        ' Update status data waiting radio button Physical.
        If (btnRadioPTPhysical.Enabled.Equals(True) AndAlso btnRadioPTPhysical.Checked) Then
            btnRadioPMHighSpeed.Enabled = True
            btnRadioPMDataWaiting.Enabled = True
        Else
            btnRadioPMHighSpeed.Enabled = False
            btnRadioPMDataWaiting.Enabled = False
        End If

        ' Update status checkbox data waiting.
        If (btnRadioPMHighSpeed.Enabled.Equals(True) AndAlso btnRadioPMHighSpeed.Checked) Then
            btnCheckENPrnDataReceiveCancel.Enabled = True
        Else
            btnCheckENPrnDataReceiveCancel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the controls into the instance before closing. Without this step GetConfigData would
    ''' return the values from SetConfigData.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        GetControlData()
        Close()
    End Sub

    ''' <summary>
    ''' Closes without GetControlData, discarding every edit made in the dialog.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Media and channel changes call UpdateControls because enablement, the resolution list and
    ''' color depth selections depend on them.
    ''' </summary>
    Private Sub OnChangeRadioScanningMedia(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControls()
    End Sub

    Private Sub OnChangeRadioImageChannel(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Selects the entry whose text equals strResolution and returns True. On Nothing or no match
    ''' it sets index 0 and returns False, so callers can pick their own fallback. Setting index 0
    ''' needs a non-empty list, which holds because callers fill it first.
    ''' </summary>
    Private Function SetIndexResolutionCombobox(ByVal strResolution As String) As Boolean
        If (strResolution IsNot Nothing) Then
            If (cmbResolution.Items.Contains(strResolution)) Then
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

    ''' <summary>
    ''' Translates the shown text to its code in the full six-entry list, whatever the current list
    ''' holds. Example: with card media "200dpi x 200dpi" sits at position 2 in the combo but
    ''' returns 3. Unknown text gives -1, which SetControlData would later apply as no selection.
    ''' </summary>
    Private Function GetValueResolutionCombobox() As Integer
        Dim strResolution As String = cmbResolution.Text

        If (strResolution.Equals("600dpi x 600dpi")) Then
            Return 0
        ElseIf (strResolution.Equals("300dpi x 300dpi")) Then
            Return 1
        ElseIf (strResolution.Equals("240dpi x 240dpi")) Then
            Return 2
        ElseIf (strResolution.Equals("200dpi x 200dpi")) Then
            Return 3
        ElseIf (strResolution.Equals("120dpi x 120dpi")) Then
            Return 4
        ElseIf (strResolution.Equals("100dpi x 100dpi")) Then
            Return 5
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Print mode and print type changes rerun UpdateControls so the print mode radios and the
    ''' unreceived-data cancel checkbox follow the new choice.
    ''' </summary>
    Private Sub btnRadioPMHighSpeed_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControls()
    End Sub

    Private Sub btnRadioPMDataWaiting_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControls()
    End Sub

    Private Sub btnRadioPTPhysical_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControls()
    End Sub

    Private Sub btnRadioPTElectronic_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControls()
    End Sub

End Class
