''' <summary>
''' Runs a check and card scanner from a Windows form. The driver is initialized on load, and the
''' buttons start a check or card scan, cancel it, run MICR cleaning, change settings or shut the
''' device down. Settings live in a StructByStep and are converted field by field to and from the
''' driver's scan, MICR, endorse and option parameter objects. Results come back through callbacks
''' registered on CApp; the image and MICR handlers fetch data and pass it to display and save
''' methods that re-post themselves to the UI thread with BeginInvoke when needed. Scanned bitmaps
''' are parked in fields and reach the picture boxes only when a repaint scales them in, so each
''' display step ends with Me.Refresh. Driver errors become message boxes, and several paths then
''' call CancelError on CApp.
''' </summary>
Public Class TMS9000SampleForm

    'private members
    Private m_objDriverControl As CApp = Nothing

    ''' <summary>
    ''' The form's working copy of the settings. InitializeConfigData fills it from the driver, and
    ''' the configuration dialog replaces it. The callbacks read it to choose which images to fetch,
    ''' which picture boxes to fill and whether to save files.
    ''' </summary>
    Private m_objConfigData As StructByStep = Nothing

    ''' <summary>
    ''' Signature for re-posting CallbackDisplayMicrText onto the UI thread. The field below holds
    ''' the instance handed to BeginInvoke, and it is created in InitializeDriver.
    ''' </summary>
    Private Delegate Sub CallbackProcDisplayMicrText(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal objMicrResult As CMicrResult)
    Private CallbackFuncDisplayMicrText As CallbackProcDisplayMicrText = Nothing

    ''' <summary>
    ''' Same re-posting pattern as above, used for writing the MICR text file from
    ''' CallbackSaveMicrText.
    ''' </summary>
    Private Delegate Sub CallbackProcSaveMicrText(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal objMicrResult As CMicrResult)
    Private CallbackFuncSaveMicrText As CallbackProcSaveMicrText = Nothing

    ''' <summary>
    ''' Re-posting signature for CallbackDisplayImageData. The Boolean selects the four-image bitmap
    ''' fields instead of the two-image ones, so it has to travel with the call across threads.
    ''' </summary>
    Private Delegate Sub CallbackProcDisplayImage(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal objImageResult As CImageResult, ByVal bFourSheetScan As Boolean)
    Private CallbackFuncDisplayImageData As CallbackProcDisplayImage = Nothing

    ''' <summary>
    ''' Re-posting signature for CallbackSaveImageData. The CImageResult carries the face, gradation
    ''' and format that the save method uses to build the file name.
    ''' </summary>
    Private Delegate Sub CallbackProcSaveImageData(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal objImageResult As CImageResult)
    Private CallbackFuncSaveImageData As CallbackProcSaveImageData = Nothing

    ''' <summary>
    ''' The error, image, MICR and endorse handlers are wrapped in CApp's delegate types and kept in
    ''' these fields, so the registered instances stay referenced as long as the form does. All five
    ''' are assigned and registered in InitializeDriver, after the device opens and the endorse file
    ''' loads.
    ''' </summary>
    Private CallbackFuncProcessError As CApp.CallbackProcProcessError = Nothing

    Private CallbackFuncImage As CApp.CallbackProcImage = Nothing

    Private CallbackFuncMicr As CApp.CallbackProcMicr = Nothing

    Private CallbackFuncPhysicalEndorse As CApp.CallbackProcPhysicalEndorse = Nothing

    Private CallbackFuncElectronicEndorse As CApp.CallbackProcElectronicEndorse = Nothing

    ''' <summary>
    ''' Set just before a failed CancelScan is reported, so that ShowErrorMessage words
    ''' ERR_WITHOUT_CB as the scanner not being in operation rather than the callback not being
    ''' registered. That branch of ShowErrorMessage clears it again.
    ''' </summary>
    Private m_bScanCancelError As Boolean = False

    'private attributes
    Private m_biImage2Front As Bitmap = Nothing
    ''' <summary>
    ''' Two-image set: gray or IR, front and back, used when nRadio_ImageChannel is 0 or 1.
    ''' CallbackDisplayImageData writes these fields, the Paint handlers draw them, and ClearImage
    ''' disposes them.
    ''' </summary>
    Private m_biImage2Back As Bitmap = Nothing
    ''' <summary>
    ''' Four-image set for nRadio_ImageChannel 2. The gray front and back go into the RGB fields and
    ''' the IR front and back into the Ir fields, chosen by the image's gradation and face.
    ''' </summary>
    Private m_biImage4RGBFront As Bitmap = Nothing
    Private m_biImage4RGBBack As Bitmap = Nothing
    Private m_biImage4IrFront As Bitmap = Nothing
    Private m_biImage4IrBack As Bitmap = Nothing

#Region "Form Event"

    ''' <summary>
    ''' Startup order matters. The driver must be initialized before InitializeConfigData, because
    ''' the config data is read back from the driver's current parameters. UpdateControls runs last
    ''' because it depends on nRadio_ImageChannel from that data.
    ''' </summary>
    Private Sub TMS9000SampleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Create CApp instance
        m_objDriverControl = New CApp()
        m_objConfigData = New StructByStep()

        'Initializes parameters for the function.
        If (Not InitializeDriver()) Then
            ' If the user cancels the retry dialog or the endorse file fails to load, the form
            ' closes before any settings are read.
            Me.Close()
            Exit Sub
        End If

        'Initialize the config data structure for the sample
        Call InitializeConfigData()

        'Load string resource for  the from
        Call LoadResourceString()

        'Update the from based on the config data.
        Call UpdateControls()

    End Sub

    ''' <summary>
    ''' Handler that CApp calls for driver errors. Cover-open and paper-jam errors are handled
    ''' interactively here and then cleared with CancelError. MICR no-data and bad-data produce no
    ''' dialog and no CancelError. Every other code goes to ShowErrorMessage and is not cleared
    ''' here.
    ''' </summary>
    Private Sub CallbackProcProcessError(ByVal errResult As com.epson.bank.driver.ErrorCode)
        Dim objASB As com.epson.bank.driver.ASB = Nothing

        ' Guard for a callback arriving when no driver object exists; GetDeviceStatus and
        ' CancelError below both go through it.
        If m_objDriverControl Is Nothing Then
            Exit Sub
        End If

        Select Case (errResult)
            Case com.epson.bank.driver.ErrorCode.ERR_COVER_OPEN

                ' The dialog is shown again after each OK for as long as the Cover_Open bit of the
                ' status read back is still set. CancelError is called only after that bit clears.
                Do
                    ' Error Message
                    System.Windows.Forms.MessageBox.Show("Cover is open." + ChrW(13) + ChrW(10) + "Close the cover and then click OK.", "Cover Open", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

                    'Retrieve the status of the device.
                    m_objDriverControl.GetDeviceStatus(objASB)

                Loop While ((objASB And com.epson.bank.driver.ASB.Cover_Open) = com.epson.bank.driver.ASB.Cover_Open)

                Call m_objDriverControl.CancelError()

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_JAM
                ' Check media (value 0) polls the three Unit4 jam bits after each dialog. Card
                ' media shows the dialog once and clears the error without reading the status.
                If m_objConfigData.nRadio_ScanningMedia = 0 Then
                    ' The prompt repeats while any of the three Unit4 jam bits is still set.
                    Do
                        'Error Message to inform the user to remove jammed paper.
                        System.Windows.Forms.MessageBox.Show("Paper jam occurred." + ChrW(13) + ChrW(10) + "Remove jammed paper and then click OK.", "Paper Jam Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        'Retrieve the status of the device.
                        Call m_objDriverControl.GetDeviceStatus(objASB)

                    Loop While ((objASB And com.epson.bank.driver.ASB.Unit4_Shutter_Jam) = com.epson.bank.driver.ASB.Unit4_Shutter_Jam Or _
                    (objASB And com.epson.bank.driver.ASB.Unit4_KEP_Jam) = com.epson.bank.driver.ASB.Unit4_KEP_Jam Or _
                    (objASB And com.epson.bank.driver.ASB.Unit4_Eject_Jam) = com.epson.bank.driver.ASB.Unit4_Eject_Jam)

                    Call m_objDriverControl.CancelError()
                Else
                    'Error Message to inform the user to remove jammed paper.
                    System.Windows.Forms.MessageBox.Show("Paper jam occurred." + ChrW(13) + ChrW(10) + "Remove jammed paper and then click OK.", "Paper Jam Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Call m_objDriverControl.CancelError()

                End If
            ' This case has no body. These two MICR codes show nothing here, and CancelError is
            ' not called for them.
            Case com.epson.bank.driver.ErrorCode.ERR_MICR_NODATA, com.epson.bank.driver.ErrorCode.ERR_MICR_BADDATA

            ' Any other code only shows a message. Unlike the cover and jam cases, the driver
            ' error is left as it is.
            Case Else
                Call ShowErrorMessage(errResult)

        End Select

    End Sub

    ''' <summary>
    ''' Image callback from CApp. nRadio_ImageChannel decides which images are fetched: 0 fetches
    ''' gray front and back, 1 fetches IR front and back, and 2 fetches all four. Each side is
    ''' fetched once as BMP for display through UpdateImageData and, when saving is on, fetched
    ''' again through SaveImageData as JPEG or TIFF. A channel value outside 0 to 2 fetches nothing.
    ''' </summary>
    Private Sub CallbackProcImage()
        If m_objDriverControl Is Nothing Then
            Exit Sub
        End If

        If m_objConfigData.nRadio_ImageChannel = 0 Then

            ' Retrieve Grayscale image.
            Call UpdateImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.GRAY, False)
            Call UpdateImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.GRAY, False)

            ' Save image to the file if necessary.
            If m_objConfigData.bCheck_Scan_SaveFile = True Then
                ' Saving runs after both sides have been displayed. Each SaveImageData call
                ' fetches the image again in its own file format instead of reusing the BMP.
                Call SaveImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.GRAY)
                Call SaveImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.GRAY)
            End If
        ElseIf m_objConfigData.nRadio_ImageChannel = 1 Then

            ' Retrieve IR image.
            Call UpdateImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.IR, False)
            Call UpdateImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.IR, False)

            ' Save image to the file if necessary.
            If m_objConfigData.bCheck_Scan_SaveFile = True Then
                Call SaveImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.IR)
                Call SaveImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.IR)
            End If
        ElseIf m_objConfigData.nRadio_ImageChannel = 2 Then

            ' Retrieve Grayscale and IR images.
            Call UpdateImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.GRAY, True)
            ' True routes these four images into the four-image fields, matching the four picture
            ' boxes that UpdateControls shows for channel 2.
            Call UpdateImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.GRAY, True)
            Call UpdateImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.IR, True)
            Call UpdateImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.IR, True)

            ' Save image to the file if necessary.
            If m_objConfigData.bCheck_Scan_SaveFile = True Then
                Call SaveImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.GRAY)
                Call SaveImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.GRAY)
                Call SaveImageData(com.epson.bank.driver.ScanSide.FRONT, com.epson.bank.driver.ImageType.IR)
                Call SaveImageData(com.epson.bank.driver.ScanSide.BACK, com.epson.bank.driver.ImageType.IR)
            End If
        End If

    End Sub

    ''' <summary>
    ''' MICR callback from CApp. GetMicr fills a fresh CMicrResult, and the same object and code go
    ''' to the display and, when bCheck_MICR_SaveFile is set, to the file writer. The display goes
    ''' through the delegate's Invoke, which runs CallbackDisplayMicrText on this same thread; that
    ''' method then re-posts itself when this is not the UI thread.
    ''' </summary>
    Private Sub CallbackProcMicr()
        Dim objMicrResult As New CMicrResult()

        ' Retrieve micr text.
        Dim errResult As com.epson.bank.driver.ErrorCode = m_objDriverControl.GetMicr(objMicrResult)

        ' Display micr data on the text box.
        CallbackFuncDisplayMicrText.Invoke(errResult, objMicrResult)

        ' Save micr data to the file, if necessary.
        If m_objConfigData.bCheck_MICR_SaveFile = True Then
            ' Called directly rather than through the delegate, because CallbackSaveMicrText does
            ' its own thread check. When both calls are re-posted, the display is posted first and
            ' the save second.
            Call CallbackSaveMicrText(errResult, objMicrResult)
        End If

    End Sub

    ''' <summary>
    ''' Shows the MICR outcome in edtMicrText. The text box may only be touched on the UI thread, so
    ''' calls from other threads are re-posted.
    ''' </summary>
    Private Sub CallbackDisplayMicrText(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal cMicrResult As CMicrResult)
        '' Display the processing result on the text box.

        '' Invokes if this function is called on the thread not to operate this function.
        ' Off the UI thread, the call is queued to the UI thread through the stored delegate and
        ' returns at once, before the text box is updated.
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(Me.CallbackFuncDisplayMicrText, errResult, cMicrResult)
            Exit Sub
        End If

        ' Only SUCCESS shows the MICR string. Any other code replaces the text with the code
        ' name.
        If (errResult = com.epson.bank.driver.ErrorCode.SUCCESS) Then

            'Display the MICR string.
            edtMicrText.Text = cMicrResult.GetMicrStr()

        Else
            ' Display the error code.
            edtMicrText.Text = GetErrorString(errResult)
        End If

    End Sub

    ''' <summary>
    ''' Physical-endorse callback that forwards the transaction number from CApp to
    ''' PhysicalEndorseFunction. A failure is only shown and no CancelError is issued. With no
    ''' driver object, nothing happens.
    ''' </summary>
    Private Sub CallbackProcPhysicalEndorse(ByVal unTransactionNumber As UInteger)
        Dim errResult As com.epson.bank.driver.ErrorCode = com.epson.bank.driver.ErrorCode.SUCCESS

        'call physical endorse to MFDB
        If Not (m_objDriverControl Is Nothing) Then
            'Physical print enabled
            errResult = m_objDriverControl.PhysicalEndorseFunction(unTransactionNumber)

            If errResult <> com.epson.bank.driver.ErrorCode.SUCCESS Then
                ShowErrorMessage(errResult)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Electronic-endorse callback. It has the same shape as the physical one, but no transaction
    ''' number is passed through.
    ''' </summary>
    Private Sub CallbackProcElectronicEndorse()
        Dim errResult As com.epson.bank.driver.ErrorCode = com.epson.bank.driver.ErrorCode.SUCCESS

        '    Call Electronic Endorse
        If Not (m_objDriverControl Is Nothing) Then
            errResult = m_objDriverControl.ElectronicEndorseFunction()

            If errResult <> com.epson.bank.driver.ErrorCode.SUCCESS Then
                ShowErrorMessage(errResult)
            End If
        End If

    End Sub

    ''' <summary>
    ''' All six image Paint handlers are wired to the form's own Paint event, so every form repaint,
    ''' including Me.Refresh after a new image, runs each of them. Each handler first disposes the
    ''' picture box's current scaled copy. Then, if its field holds a bitmap, DrawImage builds a new
    ''' scaled copy. The field bitmap is never handed to the control, so disposing the control image
    ''' leaves it intact.
    ''' </summary>
    Private Sub stImage2Front_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Devlop bitmap image on the image control.
        If (Not stImage2Front.Image Is Nothing) Then
            ' DrawImage always assigns a new bitmap, so without this dispose every repaint would
            ' leave the previous scaled copy allocated.
            stImage2Front.Image.Dispose()
        End If

        ' Set the bitmap image to the image control.
        If (Not m_biImage2Front Is Nothing) Then
            Call DrawImage(stImage2Front, m_biImage2Front)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as stImage2Front_Paint, for the back side in two-image mode.
    ''' </summary>
    Private Sub stImage2Back_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Devlop bitmap image on the image control.
        If (Not stImage2Back.Image Is Nothing) Then
            stImage2Back.Image.Dispose()
        End If

        ' Set the bitmap image to the image control.
        If (Not m_biImage2Back Is Nothing) Then
            Call DrawImage(stImage2Back, m_biImage2Back)
        End If
    End Sub


    ''' <summary>
    ''' Same pattern, for the gray front image in four-image mode.
    ''' </summary>
    Private Sub stImage4RGBFront_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Devlop bitmap image on the image control.
        If (Not stImage4RGBFront.Image Is Nothing) Then
            stImage4RGBFront.Image.Dispose()
        End If

        ' Set the bitmap image to the image control.
        If (Not m_biImage4RGBFront Is Nothing) Then
            Call DrawImage(stImage4RGBFront, m_biImage4RGBFront)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, for the gray back image in four-image mode.
    ''' </summary>
    Private Sub stImage4RGBBack_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Devlop bitmap image on the image control.
        If (Not stImage4RGBBack.Image Is Nothing) Then
            stImage4RGBBack.Image.Dispose()
        End If

        ' Set the bitmap image to the image control.
        If (Not m_biImage4RGBBack Is Nothing) Then
            Call DrawImage(stImage4RGBBack, m_biImage4RGBBack)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, for the IR front image in four-image mode.
    ''' </summary>
    Private Sub stImage4IRFront_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Devlop bitmap image on the image control.
        If (Not stImage4IRFront.Image Is Nothing) Then
            stImage4IRFront.Image.Dispose()
        End If

        ' Set the bitmap image to the image control.
        If (Not m_biImage4IrFront Is Nothing) Then
            Call DrawImage(stImage4IRFront, m_biImage4IrFront)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, for the IR back image in four-image mode.
    ''' </summary>
    Private Sub stImage4IRBack_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Devlop bitmap image on the image control.
        If (Not stImage4IRBack.Image Is Nothing) Then
            stImage4IRBack.Image.Dispose()
        End If

        ' Set the bitmap image to the image control.
        If (Not m_biImage4IrBack Is Nothing) Then
            Call DrawImage(stImage4IRBack, m_biImage4IrBack)
        End If
    End Sub

    ''' <summary>
    ''' Starts a scan of the configured media. Previous images and MICR text are cleared first.
    ''' Results are not read here; they arrive later through the callbacks registered in
    ''' InitializeDriver. If the start call itself fails, the message is shown and CancelError is
    ''' called before returning.
    ''' </summary>
    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        If m_objDriverControl Is Nothing Then
            Exit Sub
        End If

        'Clear image and MICR data
        Call ClearImage()
        ' The text box is emptied here as well as the images, so an old MICR string does not sit
        ' beside the new scan's results.
        edtMicrText.Text = ""

        ' Media : Document Card

        If m_objConfigData.nRadio_ScanningMedia = 0 Then
            ' Media 0 is the check path. A media value other than 0 or 1 starts nothing at all.
            Dim errResult As com.epson.bank.driver.ErrorCode
            ' Scan a check
            errResult = m_objDriverControl.ScanCheck

            ' If fail to call ScanCheck, display message
            If errResult <> com.epson.bank.driver.ErrorCode.SUCCESS Then
                ' Error Message
                Call ShowErrorMessage(errResult)
                ' MessageBox.Show blocks until it is dismissed, so the driver error is cleared
                ' only after the user has read the message.
                Call m_objDriverControl.CancelError()
                Exit Sub
            End If

            ' Media : identification Card

        ElseIf m_objConfigData.nRadio_ScanningMedia = 1 Then
            ' Media 1 is the card path, with the same failure handling as the check path.
            Dim errResult As com.epson.bank.driver.ErrorCode

            ' Scan a card
            errResult = m_objDriverControl.ScanCard

            ' If fail to call ScanCard, display message
            If errResult <> com.epson.bank.driver.ErrorCode.SUCCESS Then
                ' Error Message
                Call ShowErrorMessage(errResult)
                Call m_objDriverControl.CancelError()
                Exit Sub
            End If

        End If
    End Sub

    ''' <summary>
    ''' Closes the device before closing the form. An ExitDevice failure is reported, but it does
    ''' not stop the form from closing.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Dim errResult As com.epson.bank.driver.ErrorCode = com.epson.bank.driver.ErrorCode.SUCCESS

        'Terminate the driver
        errResult = m_objDriverControl.ExitDevice()
        If (errResult <> com.epson.bank.driver.ErrorCode.SUCCESS) Then
            'Display error dialog
            Call ShowErrorMessage(errResult)
        End If

        ' Close dialog
        Me.Close()
    End Sub

	Private Sub btnScanCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanCancel.Click
		If m_objDriverControl Is Nothing Then
			Exit Sub
		End If

		Dim errResult As com.epson.bank.driver.ErrorCode

		' Asks the driver to cancel the scan that btnScan_Click started.
		errResult = m_objDriverControl.CancelScan
		If (errResult <> com.epson.bank.driver.ErrorCode.SUCCESS) Then
			'
			' Error Message is displayed because this button is clicked
			' without calling scan function or a frame has already scanned.
			'
			m_bScanCancelError = True
			' The flag is raised before ShowErrorMessage runs, so an ERR_WITHOUT_CB result gets
			' the not-in-operation wording. Any other code leaves the flag set until a later
			' ERR_WITHOUT_CB message consumes it.
			Call ShowErrorMessage(errResult)

			' Clear error in the driver.
			Call m_objDriverControl.CancelError()
		End If
	End Sub

#End Region

    ''' <summary>
    ''' Runs the configuration dialog as a round trip. The current config goes in, and only on OK is
    ''' it read back, converted into four fresh parameter objects and pushed to the driver one by
    ''' one. Cancel skips both the read-back and the driver updates.
    ''' </summary>
    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        Dim cfgDlg As New ConfigureForm

        Call cfgDlg.SetConfigData(m_objConfigData)

        If (cfgDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Call cfgDlg.GetConfigData(m_objConfigData)
            'Set Scan Param
            Dim objScanParam = New CScanParam()
            ' Each parameter object starts new and receives only the fields the conversion sets. A
            ' config value outside a conversion's cases leaves that setting at the new object's
            ' default.
            ConvertConfigDataToScanParam(m_objConfigData, objScanParam)
            If (Not m_objDriverControl Is Nothing) Then
                m_objDriverControl.SetScanParam(objScanParam)
            End If
            'Set Micr Param
            Dim objMicrParam = New CMicrParam()
            ConvertConfigDataToMicrParam(m_objConfigData, objMicrParam)
            If (Not m_objDriverControl Is Nothing) Then
                m_objDriverControl.SetMicrParam(objMicrParam)
            End If
            'Set EndorseParam
            Dim objEndorseParam = New CEndorseParam()
            ConvertConfigDataToEndorseParam(m_objConfigData, objEndorseParam)
            If (Not m_objDriverControl Is Nothing) Then
                m_objDriverControl.SetEndorseParam(objEndorseParam)
            End If
            'Set OptionParam
            Dim objOptionParam = New COptionParam()
            ConvertConfigDataToOptionParam(m_objConfigData, objOptionParam)
            If (Not m_objDriverControl Is Nothing) Then
                m_objDriverControl.SetOptionParam(objOptionParam)
            End If
            'Update Display
            Call UpdateControls()
        End If
        ' ShowDialog does not dispose a modal form, so the dialog is disposed here whether or not
        ' OK was chosen.
        Call cfgDlg.Dispose()

    End Sub

    ''' <summary>
    ''' Runs MICR cleaning from the button. A failing code is shown and then cleared in the driver,
    ''' the same pattern the scan buttons use.
    ''' </summary>
    Private Sub btnMicrCleaning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMicrCleaning.Click
        If m_objDriverControl Is Nothing Then
            Exit Sub
        End If

        Dim errResult As com.epson.bank.driver.ErrorCode

        errResult = m_objDriverControl.CleaningMicr

        If (errResult <> com.epson.bank.driver.ErrorCode.SUCCESS) Then
            ' Show the error code.
            ShowErrorMessage(errResult)

            ' Clear error in the driver.
            Call m_objDriverControl.CancelError()
        End If

    End Sub

    ''' <summary>
    ''' Opens the device, loads the endorse file, and then creates and registers the callbacks. It
    ''' returns False on any failure the user cannot retry, and the Load handler then closes the
    ''' form. The callbacks are registered only after both earlier steps succeed.
    ''' </summary>
    Private Function InitializeDriver() As Boolean
        Dim errorCode As com.epson.bank.driver.ErrorCode = com.epson.bank.driver.ErrorCode.SUCCESS
        Dim dialogResult As System.Windows.Forms.DialogResult = Nothing
        Dim errorMessageDetail As String = Nothing

        ' The Load handler creates CApp before this runs; this check covers a call made without
        ' it.
        If m_objDriverControl Is Nothing Then
            Return False
        End If

        'Initialize devide
        errorCode = m_objDriverControl.InitDevice()

        ' Retries InitDevice for as long as the user presses OK. ERR_UNKNOWN gets its own
        ' module-load message. Any other code gets the communication message, with
        ' GetErrorString's label as the title; for example, ERR_NO_PRINTER shows the title
        ' "ERR_NO_PRINTER (-30)".
        While (errorCode <> com.epson.bank.driver.ErrorCode.SUCCESS)
            ' Error Message
            If errorCode = com.epson.bank.driver.ErrorCode.ERR_UNKNOWN Then
                dialogResult = System.Windows.Forms.MessageBox.Show("Fail to load a module.", "Fail to Load Module", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Error)
            Else
                errorMessageDetail = GetErrorString(errorCode)
                dialogResult = System.Windows.Forms.MessageBox.Show("Cannot communicate with the scanner." + ChrW(13) + ChrW(10) + "Make sure the scanner is connected and is powered on.", errorMessageDetail, System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Error)
            End If


            ' Check user clicks retry button or cancel button.
            If dialogResult = Windows.Forms.DialogResult.OK Then
                ' Retry initialize device
                errorCode = m_objDriverControl.InitDevice()
            Else
                ' User chooses cancel, end sample application.
                Return False
            End If

        End While

        'load endorse file to MFDB dll.
        errorCode = m_objDriverControl.LoadEndorseFile()

        ' A missing ini file and an unopenable or unreadable bitmap file each get a specific
        ' message telling the user to put the file beside the executable. Any other non-SUCCESS
        ' code falls to ShowErrorMessage. Every one of these ends initialization with False and
        ' offers no retry.
        Select Case (errorCode)

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_FOUND
                System.Windows.Forms.MessageBox.Show("Failed to open ini file. " + ChrW(13) + ChrW(10) + "Please put it in the same folder the executable file is located.", "ERR_NOT_FOUND (-220)", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return False

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_FILEOPEN
                System.Windows.Forms.MessageBox.Show("Failed to open bmp file. " + ChrW(13) + ChrW(10) + "Please put it in the same folder the executable file is located.", "ERR_IMAGE_FILEOPEN(-230)", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return False

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_FILEREAD
                System.Windows.Forms.MessageBox.Show("Failed to open bmp file. " + ChrW(13) + ChrW(10) + "Please put it in the same folder the executable file is located.", "ERR_IMAGE_FILEREAD(-290)", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return False

            Case Else
                If (errorCode <> com.epson.bank.driver.ErrorCode.SUCCESS) Then
                    Call ShowErrorMessage(errorCode)
                    Return False
                End If
        End Select

        '
        ' Register the callback functions
        '

        ' Make instances of callback functions for displaying microtext and image.
        CallbackFuncDisplayMicrText = New CallbackProcDisplayMicrText(AddressOf CallbackDisplayMicrText)
        ' These four display and save delegates serve only as BeginInvoke targets for the methods
        ' they wrap; they are not registered with CApp.
        CallbackFuncSaveMicrText = New CallbackProcSaveMicrText(AddressOf CallbackSaveMicrText)
        CallbackFuncDisplayImageData = New CallbackProcDisplayImage(AddressOf CallbackDisplayImageData)
        CallbackFuncSaveImageData = New CallbackProcSaveImageData(AddressOf CallbackSaveImageData)

        ' These five are the delegates that CApp receives in the registration calls below.
        CallbackFuncProcessError = New CApp.CallbackProcProcessError(AddressOf CallbackProcProcessError)

        CallbackFuncImage = New CApp.CallbackProcImage(AddressOf CallbackProcImage)

        CallbackFuncMicr = New CApp.CallbackProcMicr(AddressOf CallbackProcMicr)

        CallbackFuncPhysicalEndorse = New CApp.CallbackProcPhysicalEndorse(AddressOf CallbackProcPhysicalEndorse)

        CallbackFuncElectronicEndorse = New CApp.CallbackProcElectronicEndorse(AddressOf CallbackProcElectronicEndorse)

        ' Register  Callback procedures
        m_objDriverControl.SetProcessErrorCallback(CallbackFuncProcessError)
        m_objDriverControl.SetImageCallback(CallbackFuncImage)
        m_objDriverControl.SetMicrCallback(CallbackFuncMicr)
        m_objDriverControl.SetPhysicalEndorseCallback(CallbackFuncPhysicalEndorse)
        m_objDriverControl.SetElectronicEndorseCallback(CallbackFuncElectronicEndorse)

        ' Reached only when InitDevice has succeeded and LoadEndorseFile has returned SUCCESS.
        Return True

    End Function

    ''' <summary>
    ''' Closes the device and passes back ExitDevice's code. With no CApp object, it reports
    ''' ERR_NO_MEMORY without calling the driver.
    ''' </summary>
    Private Function TerminateDriver() As com.epson.bank.driver.ErrorCode
        Dim errResult As com.epson.bank.driver.ErrorCode = com.epson.bank.driver.ErrorCode.SUCCESS

        If m_objDriverControl Is Nothing Then
            Return com.epson.bank.driver.ErrorCode.ERR_NO_MEMORY
        End If

        'Terminate devide
        errResult = m_objDriverControl.ExitDevice()
        If (errResult <> com.epson.bank.driver.ErrorCode.SUCCESS) Then
            Return errResult
        End If


        Return errResult
    End Function


    ''' <summary>
    ''' Maps each driver error code to a fixed warning dialog whose title carries the code name and
    ''' number, using the same labels as GetErrorString. A code with no case falls to a generic
    ''' dialog titled "ERR" that shows the enum's ToString.
    ''' </summary>
    Private Sub ShowErrorMessage(ByVal errResult As com.epson.bank.driver.ErrorCode)
        Select Case errResult
            Case com.epson.bank.driver.ErrorCode.ERR_TYPE

                System.Windows.Forms.MessageBox.Show("Undefined parameter.", "ERR_TYPE (-10)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_OPENED

                System.Windows.Forms.MessageBox.Show("The port is already used by the other application." + vbCrLf + " Close the application.", "ERR_OPENED (-20)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_NO_PRINTER

                System.Windows.Forms.MessageBox.Show("Device is powered off or is not connected.." + vbCrLf + " Check the device status.", "ERR_NO_PRINTER (-30)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_NO_TARGET

                System.Windows.Forms.MessageBox.Show("The installed USB driver is not supported." + vbCrLf + "Install the correct driver.", "ERR_NO_TARGET(-40)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_NO_MEMORY

                System.Windows.Forms.MessageBox.Show("Insufficient memory." + vbCrLf + " Close other applications or add more memory.", "ERR_NO_MEMORY (-50)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_HANDLE

                System.Windows.Forms.MessageBox.Show("The handle parameter is incorrect." + vbCrLf + " Ensure the handle parameter is the return value of BiOpenMonPrinter.", "ERR_HANDLE (-60)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_TIMEOUT

                System.Windows.Forms.MessageBox.Show("API is not finished correctly." + vbCrLf + " Check the device status.", "ERR_TIMEOUT (-70)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_ACCESS

                System.Windows.Forms.MessageBox.Show("Accessing device is not possible." + vbCrLf + " The device is used by another application." + vbCrLf + "Close other applications and try again.", "ERR_ACCESS (-80)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PARAM

                System.Windows.Forms.MessageBox.Show("Incorrect parameter.", "ERR_PARAM (-90)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_SUPPORT

                System.Windows.Forms.MessageBox.Show("This API is not available." + vbCrLf + " Ensure BiESCNEnable is called.", "ERR_NOT_SUPPORT (-100)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_OFFLINE

                System.Windows.Forms.MessageBox.Show("The device is offline." + vbCrLf + " Check the device status and try again.", "ERR_OFFLINE (-110)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_EPSON

                System.Windows.Forms.MessageBox.Show("The device is not EPSON product.", "ERR_NOT_EPSON (-120)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_WITHOUT_CB
				' The flag from btnScanCancel_Click selects the wording and is reset here, so it
				' affects only the first ERR_WITHOUT_CB message shown after a failed cancel.
				If (m_bScanCancelError) Then
					System.Windows.Forms.MessageBox.Show("The scanner is not in operation." + vbCrLf + " Call it while the scanner is scanning.", "ERR_WITHOUT_CB (-130)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
					m_bScanCancelError = False
				Else
                System.Windows.Forms.MessageBox.Show("The callback is not registered.", "ERR_WITHOUT_CB (-130)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
				End If

            Case com.epson.bank.driver.ErrorCode.ERR_BUFFER_OVER_FLOW

                System.Windows.Forms.MessageBox.Show("Insufficient memory.", "ERR_BUFFER_OVER_FLOW (-140)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_REGISTRY

                System.Windows.Forms.MessageBox.Show("Incorrect registry information.. " + vbCrLf + "Reinstall the driver.", "ERR_REGISTRY (-150)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PAPERINSERT_TIMEOUT

                System.Windows.Forms.MessageBox.Show("Paper insertion timeout." + vbCrLf + "Insert the paper and try again.", "ERR_PAPERINSERT_TIMEOUT (-300)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_FUNCTION

                System.Windows.Forms.MessageBox.Show("Another API is running." + vbCrLf + " Retry after it completed.", "ERR_EXEC_FUNCTION (-310) ", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_MICR

                System.Windows.Forms.MessageBox.Show("Cannot execute because MICR reading is in progress." + vbCrLf + "Try again when it is completed.", "ERR_EXEC_MICR (-320)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN

                System.Windows.Forms.MessageBox.Show("Cannot execute because scanning is in progress." + vbCrLf + "Try again when it is completed.", "ERR_EXEC_SCAN (-330)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_RESET

                System.Windows.Forms.MessageBox.Show("The device is being reset." + vbCrLf + " Try again after the reset is completed.", "ERR_RESET(-400)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_ABORT

                System.Windows.Forms.MessageBox.Show("Reading operation is canceled.", "ERR_ABORT (-430)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_MICR

                System.Windows.Forms.MessageBox.Show("MICR reading failed.", "ERR_MICR (-440)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_SCAN

                System.Windows.Forms.MessageBox.Show("Image scanning failed.", "ERR_SCAN (-450)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_LINE_OVERFLOW

                System.Windows.Forms.MessageBox.Show("Too many lines to print. " + vbCrLf + " Reduce the lines.", "ERR_LINE_OVERFLOW (-460)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_PILED

                System.Windows.Forms.MessageBox.Show("Double feed is detected." + vbCrLf + " Operation is canceled.", "ERR_PAPER_PILED(-1010)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_JAM

                System.Windows.Forms.MessageBox.Show("Paper jam occurred." + vbCrLf + " Operation is canceled.", "ERR_PAPER_JAM(-1020)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_COVER_OPEN

                System.Windows.Forms.MessageBox.Show("Cover open." + vbCrLf + " Operation is canceled.", "ERR_COVER_OPEN(-1030)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_NODATA

                System.Windows.Forms.MessageBox.Show("No MICR data. " + vbCrLf + " Operation is canceled.", "ERR_MICR_NODATA(-1040)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_BADDATA

                System.Windows.Forms.MessageBox.Show("MICR data is incorrect." + vbCrLf + " Operation is canceled.", "ERR_MICR_BADDATA(-1050)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_NOISE

                System.Windows.Forms.MessageBox.Show("External noise error." + vbCrLf + " Operation is canceled.", "ERR_MICR_NOISE(-1070)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_SCN_COMPRESS

                System.Windows.Forms.MessageBox.Show("Image compressing error." + vbCrLf + "Processing is canceled.", "ERR_SCN_COMPRESS(-1080)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_EXIST

                System.Windows.Forms.MessageBox.Show("Paper exists on the feed path. " + vbCrLf + "Remove the paper.", "ERR_PAPER_EXIST(-1090)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_INSERT

                System.Windows.Forms.MessageBox.Show("Paper insertion error.", "ERR_PAPER_INSERT(-1100)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN_CHECK_CONTINUOUS

                System.Windows.Forms.MessageBox.Show("Cannot execute because continuous scanning is in progress." + vbCrLf + " Try again when it is completed.", "ERR_EXEC_SCAN_CHECK_CONTINUOUS (-2000)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN_CHECK_ONEBYONE

                System.Windows.Forms.MessageBox.Show("Cannot execute because one by one scanning is in progress." + vbCrLf + "Try again when it is completed.", "ERR_EXEC_SCAN_CHECK_ONEBYONE (-2010)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN_IDCARD

                System.Windows.Forms.MessageBox.Show("Cannot execute because card scanning is in progress." + vbCrLf + " Try again when it is completed.", "ERR_EXEC_SCAN_IDCARD (-2020)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_PRINT_ROLLPAPER

                System.Windows.Forms.MessageBox.Show("Cannot execute because another application is printing on roll paper." + vbCrLf + " Try again after printing is completed.", "ERR_EXEC_PRINT_ROLLPAPER (-2030)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_PRINT_VALIDATION

                System.Windows.Forms.MessageBox.Show("Cannot execute because another application is printing on cut sheet paper." + vbCrLf + " Try again after printing is completed.", "ERR_EXEC_PRINT_VALIDATION (-2040)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_THREAD

                System.Windows.Forms.MessageBox.Show("Failed to start a thread.", "ERR_THREAD (-420)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_FILEOPEN

                System.Windows.Forms.MessageBox.Show("Failed to open a file." + vbCrLf + "Check file path or authority.", "ERR_IMAGE_FILEOPEN(-230)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_UNKNOWNFORMAT

                System.Windows.Forms.MessageBox.Show("Specified file format is incorrect." + vbCrLf + "Set correct file format.", "ERR_IMAGE_UNKNOWNFORMAT(-240)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_SIZE

                System.Windows.Forms.MessageBox.Show("Cannot print in specified size." + vbCrLf + "Set printing area correctly.", "ERR_SIZE(-1000)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_FOUND

                System.Windows.Forms.MessageBox.Show("Data not found.", "ERR_NOT_FOUND (-220)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_EXEC

                System.Windows.Forms.MessageBox.Show("Scanning is not started." + vbCrLf + " Try again.", "ERR_NOT_EXEC (-470)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_BARCODE_NODATA

                System.Windows.Forms.MessageBox.Show("Failed to detect barcode.", "ERR_BARCODE_NODATA(-1130)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_PARSE

                System.Windows.Forms.MessageBox.Show("Failed to parse the MICR strings.", "ERR_MICR_PARSE(-1060)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_SCN_IQA

                System.Windows.Forms.MessageBox.Show("It did not pass in IQA test.", "ERR_SCN_IQA(-1120)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PRINT_DATA_LENGTH_EXCEED

                System.Windows.Forms.MessageBox.Show("Printing data length exceeds the paper size.", "ERR_PRINT_DATA_LENGTH_EXCEED(-1180)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_PRINT_DATA_UNRECEIVE

                System.Windows.Forms.MessageBox.Show("Printing data is not received.", "ERR_PRINT_DATA_UNRECEIVE(-1190)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_FILEREAD

                System.Windows.Forms.MessageBox.Show("Image file read error.", "ERR_IMAGE_FILEREAD(-290)", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            Case Else
                System.Windows.Forms.MessageBox.Show(errResult.ToString, "ERR", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

        End Select

    End Sub

    ''' <summary>
    ''' Returns a text label for an error code. It is used as the MICR text box content on failure,
    ''' as the dialog title when InitDevice fails, and for the MicrResult line of the MICR file.
    ''' Unlike ShowErrorMessage it has a SUCCESS case, a code that the MICR file writer can pass in.
    ''' </summary>
    Private Function GetErrorString(ByVal errResultCode As com.epson.bank.driver.ErrorCode) As String

        Select Case errResultCode
            Case com.epson.bank.driver.ErrorCode.SUCCESS
                Return "SUCCESS"

            Case com.epson.bank.driver.ErrorCode.ERR_TYPE
                Return "ERR_TYPE (-10)"

            Case com.epson.bank.driver.ErrorCode.ERR_OPENED
                Return "ERR_OPENED (-20)"

            Case com.epson.bank.driver.ErrorCode.ERR_NO_PRINTER
                Return "ERR_NO_PRINTER (-30)"

            Case com.epson.bank.driver.ErrorCode.ERR_NO_TARGET
                Return "ERR_NO_TARGET(-40)"

            Case com.epson.bank.driver.ErrorCode.ERR_NO_MEMORY
                Return "ERR_NO_MEMORY (-50)"

            Case com.epson.bank.driver.ErrorCode.ERR_HANDLE
                Return "ERR_HANDLE (-60)"

            Case com.epson.bank.driver.ErrorCode.ERR_TIMEOUT
                Return "ERR_TIMEOUT (-70)"

            Case com.epson.bank.driver.ErrorCode.ERR_ACCESS
                Return "ERR_ACCESS (-80)"

            Case com.epson.bank.driver.ErrorCode.ERR_PARAM
                Return "ERR_PARAM (-90)"

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_SUPPORT
                Return "ERR_NOT_SUPPORT (-100)"

            Case com.epson.bank.driver.ErrorCode.ERR_OFFLINE
                Return "ERR_OFFLINE (-110)"

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_EPSON
                Return "ERR_NOT_EPSON (-120)"

            Case com.epson.bank.driver.ErrorCode.ERR_WITHOUT_CB
                Return "ERR_WITHOUT_CB (-130)"

            Case com.epson.bank.driver.ErrorCode.ERR_BUFFER_OVER_FLOW
                Return "ERR_BUFFER_OVER_FLOW (-140)"

            Case com.epson.bank.driver.ErrorCode.ERR_REGISTRY
                Return "ERR_REGISTRY (-150)"

            Case com.epson.bank.driver.ErrorCode.ERR_PAPERINSERT_TIMEOUT
                Return "ERR_PAPERINSERT_TIMEOUT (-300)"

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_FUNCTION
                Return "ERR_EXEC_FUNCTION (-310) "

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_MICR
                Return "ERR_EXEC_MICR (-320)"

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN
                Return "ERR_EXEC_SCAN (-330)"

            Case com.epson.bank.driver.ErrorCode.ERR_RESET
                Return "ERR_RESET(-400)"

            Case com.epson.bank.driver.ErrorCode.ERR_ABORT
                Return "ERR_ABORT (-430)"

            Case com.epson.bank.driver.ErrorCode.ERR_MICR
                Return "ERR_MICR (-440)"

            Case com.epson.bank.driver.ErrorCode.ERR_SCAN
                Return "ERR_SCAN (-450)"

            Case com.epson.bank.driver.ErrorCode.ERR_LINE_OVERFLOW
                Return "ERR_LINE_OVERFLOW (-460)"

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_PILED
                Return "ERR_PAPER_PILED(-1010)"

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_JAM
                Return "ERR_PAPER_JAM(-1020)"

            Case com.epson.bank.driver.ErrorCode.ERR_COVER_OPEN
                Return "ERR_COVER_OPEN(-1030)"

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_NODATA
                Return "ERR_MICR_NODATA(-1040)"

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_BADDATA
                Return "ERR_MICR_BADDATA(-1050)"

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_NOISE
                Return "ERR_MICR_NOISE(-1070)"

            Case com.epson.bank.driver.ErrorCode.ERR_SCN_COMPRESS
                Return "ERR_SCN_COMPRESS(-1080)"

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_EXIST
                Return "ERR_PAPER_EXIST(-1090)"

            Case com.epson.bank.driver.ErrorCode.ERR_PAPER_INSERT
                Return "ERR_PAPER_INSERT(-1100)"

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN_CHECK_CONTINUOUS
                Return "ERR_EXEC_SCAN_CHECK_CONTINUOUS (-2000)"

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN_CHECK_ONEBYONE
                Return "ERR_EXEC_SCAN_CHECK_ONEBYONE (-2010)"

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_SCAN_IDCARD
                Return "ERR_EXEC_SCAN_IDCARD (-2020)"

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_PRINT_ROLLPAPER
                Return "ERR_EXEC_PRINT_ROLLPAPER (-2030)"

            Case com.epson.bank.driver.ErrorCode.ERR_EXEC_PRINT_VALIDATION
                Return "ERR_EXEC_PRINT_VALIDATION (-2040)"

            Case com.epson.bank.driver.ErrorCode.ERR_THREAD
                Return "ERR_THREAD (-420)"

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_FILEOPEN
                Return "ERR_IMAGE_FILEOPEN(-230)"

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_UNKNOWNFORMAT
                Return "ERR_IMAGE_UNKNOWNFORMAT(-240)"

            Case com.epson.bank.driver.ErrorCode.ERR_SIZE
                Return "ERR_SIZE(-1000)"

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_FOUND
                Return "ERR_NOT_FOUND (-220)"

            Case com.epson.bank.driver.ErrorCode.ERR_NOT_EXEC
                Return "ERR_NOT_EXEC (-470)"

            Case com.epson.bank.driver.ErrorCode.ERR_BARCODE_NODATA
                Return "ERR_BARCODE_NODATA(-1130)"

            Case com.epson.bank.driver.ErrorCode.ERR_MICR_PARSE
                Return "ERR_MICR_PARSE(-1060)"

            Case com.epson.bank.driver.ErrorCode.ERR_SCN_IQA
                Return "ERR_SCN_IQA(-1120)"

            Case com.epson.bank.driver.ErrorCode.ERR_PRINT_DATA_LENGTH_EXCEED
                Return "ERR_PRINT_DATA_LENGTH_EXCEED(-1180)"

            Case com.epson.bank.driver.ErrorCode.ERR_PRINT_DATA_UNRECEIVE
                Return "ERR_PRINT_DATA_UNRECEIVE(-1190)"

            Case com.epson.bank.driver.ErrorCode.ERR_IMAGE_FILEREAD
                Return "ERR_IMAGE_FILEREAD(-290)"

            ' An unlisted code falls back to the enum's ToString, which gives the member name, or
            ' the number when the value has no named member.
            Case Else
                Return errResultCode.ToString()

        End Select
    End Function

#Region "Initialize Driver"

    ''' <summary>
    ''' Fills m_objConfigData from the driver's current parameters, one parameter object at a time:
    ''' each Get fills a new object, and the matching Convert copies it into the config. It calls
    ''' CApp without a null check, and Load runs it only after InitializeDriver has returned True.
    ''' </summary>
    Private Sub InitializeConfigData()
        If m_objConfigData Is Nothing Then
            Exit Sub
        End If


        'Get Scan Param
        Dim objScanParam = New CScanParam()
        ' The MICR, endorse and option blocks that follow each work the same way: create an empty
        ' object, let the driver fill it, then convert it.
        m_objDriverControl.GetScanParam(objScanParam)
        ConvertScanParamToConfigData(objScanParam, m_objConfigData)

        'Get Micr Param
        Dim objMicrParam = New CMicrParam()
        m_objDriverControl.GetMicrParam(objMicrParam)
        ConvertMicrParamToConfigData(objMicrParam, m_objConfigData)

        'Get Endorse Param
        Dim objEndorseParam = New CEndorseParam()
        m_objDriverControl.GetEndorseParam(objEndorseParam)
        ConvertEndorseParamToConfigData(objEndorseParam, m_objConfigData)

        'Get Option Param
        Dim objOptionParam = New COptionParam()
        m_objDriverControl.GetOptionParam(objOptionParam)
        ConvertOptionParamToConfigData(objOptionParam, m_objConfigData)

    End Sub

    ''' <summary>
    ''' Sets the form title and the fixed captions in code. Nothing here depends on the config or
    ''' the driver.
    ''' </summary>
    Private Sub LoadResourceString()
         'Set Button Text
		Me.Text = "TM-S9000 Sample Program"
        btnScan.Text = "Scan"
        btnScanCancel.Text = "Cancel"
        btnExit.Text = "Exit"
        btnConfig.Text = "Configuration"

        stMicrText.Text = "MICR Data"
        btnMicrCleaning.Text = "MICR Cleaning"
    End Sub

    ''' <summary>
    ''' Chooses the picture-box layout from nRadio_ImageChannel. A value of 2 shows the four gray
    ''' and IR boxes and hides the two-image pair; every other value shows the pair and hides the
    ''' four. It runs on load and after the config dialog returns OK.
    ''' </summary>
    Private Sub UpdateControls()
        If m_objConfigData.nRadio_ImageChannel = 2 Then
            'Hide TwoImage
            stImage2Front.Visible = False
            stImage2Back.Visible = False
            'Show FourImage
            stImage4RGBFront.Visible = True
            stImage4RGBBack.Visible = True
            stImage4IRBack.Visible = True
            stImage4IRFront.Visible = True
        Else
            'Show TwoImage
            stImage2Front.Visible = True
            stImage2Back.Visible = True
            'Hide FourImage
            stImage4RGBFront.Visible = False
            stImage4RGBBack.Visible = False
            stImage4IRBack.Visible = False
            stImage4IRFront.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Copies the config's radio and combo indices into a CScanParam. The image channel depends on
    ''' two settings. With channel 0, RGB depth index 0 selects the single gray image and any other
    ''' depth selects the double image. With channel 2, depth 0 selects the double gray-plus-IR
    ''' image and any other depth selects the four-image type; for example, channel 2 with depth 1
    ''' yields SCN_IMF_HSIRHSSHFHSBHRR. An index outside a Select's cases leaves that parameter
    ''' unset.
    ''' </summary>
    Private Sub ConvertConfigDataToScanParam(ByRef objConfigData As StructByStep, ByRef objScanParam As CScanParam)
        If objScanParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If
        'Scanning Media
        Select Case objConfigData.nRadio_ScanningMedia
            Case 0
                ' Media : Document Card
                objScanParam.SetScanMedia(com.epson.bank.driver.ScanUnit.SCN_UNIT_ADF_CHECK)
            Case 1
                ' Media : identification Card
                objScanParam.SetScanMedia(com.epson.bank.driver.ScanUnit.SCN_UNIT_ADF_CARD)
        End Select

        'Image Channel
        Select Case objConfigData.nRadio_ImageChannel
            Case 0
                'Gray Image
                If (objConfigData.nRadio_RGBColorDepth = 0) Then
                    objScanParam.SetImageChannel(com.epson.bank.driver.ImageTypeOption.SCN_IMF_GRAY)   'Single image
                Else
                    objScanParam.SetImageChannel(com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSSHFHSBHRR)     'Double Image
                End If

            Case 1
                'IR Image
                objScanParam.SetImageChannel(com.epson.bank.driver.ImageTypeOption.SCN_IMF_IR)   'Single image
            Case 2
                'Gray and IR Image
                If (objConfigData.nRadio_RGBColorDepth = 0) Then
                    objScanParam.SetImageChannel(com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSBHFGRAY)  'Double Image
                Else
                    objScanParam.SetImageChannel(com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSIRHSSHFHSBHRR)   'Four Image
                End If

        End Select

        'RGC Color Depth
        Select Case objConfigData.nRadio_RGBColorDepth
            ' Indices 0, 1 and 2 map to 24-bit, 8-bit and 1-bit depth. The same index also steered
            ' the image channel choice above.
            Case 0
                'RGC Color Depth : 24 bits
                objScanParam.SetRGBColorDepth(com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_24)
            Case 1
                'RGC Color Depth : 8 bits
                objScanParam.SetRGBColorDepth(com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_8)
            Case 2
                'RGC Color Depth : Binary
                objScanParam.SetRGBColorDepth(com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_1)
        End Select

        'IR Color Depth
        Select Case objConfigData.nRadio_IRColorDepth
            Case 0
                'IR Color Depth : 8 bits
                objScanParam.SetIRColorDepth(com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_8)
            Case 1
                'IR Color Depth : Binary
                objScanParam.SetIRColorDepth(com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_1)
        End Select

        ' Combo indices 0 to 5 run from the highest resolution down: 600, 300, 240, 200, 120 and
        ' 100 dpi. ConvertScanParamToConfigData uses the same table in reverse.
        Select Case objConfigData.nCombo_Resolution
            Case 0
                'Resolution:600
                objScanParam.SetResolution(com.epson.bank.driver.MfScanDpi.SCN_RESO_600)
            Case 1
                'Resolution:300
                objScanParam.SetResolution(com.epson.bank.driver.MfScanDpi.SCN_RESO_300)
            Case 2
                'Resolution:240
                objScanParam.SetResolution(com.epson.bank.driver.MfScanDpi.SCN_RESO_240)
            Case 3
                'Resolution:200
                objScanParam.SetResolution(com.epson.bank.driver.MfScanDpi.SCN_RESO_200)
            Case 4
                'Resolution:120
                objScanParam.SetResolution(com.epson.bank.driver.MfScanDpi.SCN_RESO_120)
            Case 5
                'Resolution:100
                objScanParam.SetResolution(com.epson.bank.driver.MfScanDpi.SCN_RESO_100)
        End Select

    End Sub

    ''' <summary>
    ''' Sets the MICR font, space handling and parsing. bCheck_MICR_SaveFile drives SetParsing, so
    ''' the same checkbox switches parsing here and, in CallbackProcMicr, switches writing the MICR
    ''' file.
    ''' </summary>
    Private Sub ConvertConfigDataToMicrParam(ByRef objConfigData As StructByStep, ByRef objMicrParam As CMicrParam)
        If objMicrParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If

        'MICR Font
        Select Case objConfigData.nRadio_MICRFont
            Case 0
                'Font E13B
                objMicrParam.SetFont(com.epson.bank.driver.MfMicrFont.SCN_FONT_E13B)
            Case 1
                'Font C
                objMicrParam.SetFont(com.epson.bank.driver.MfMicrFont.SCN_FONT_C)
        End Select

        'MICR ClearSpace
        Select Case objConfigData.bCheck_MICR_ClearSpace
            Case True
                'Excludes spaces
                objMicrParam.SetClearSpace(True)
            Case False
                'Includes spaces
                objMicrParam.SetClearSpace(False)
        End Select

        'Save MICR to file
        Select Case objConfigData.bCheck_MICR_SaveFile
            Case True
                ' Save data
                objMicrParam.SetParsing(True)
            Case False
                ' Not save data
                objMicrParam.SetParsing(False)
        End Select

    End Sub

    ''' <summary>
    ''' Sets the print station and the text and image endorsement flags. Index 0 maps to
    ''' PRINT_MAGNET and 1 to PRINT_STAPLE; any other value leaves the endorse type unset.
    ''' </summary>
    Private Sub ConvertConfigDataToEndorseParam(ByRef objConfigData As StructByStep, ByRef objEndorseParam As CEndorseParam)
        If objEndorseParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If


        'PrintType
        Select Case objConfigData.nRadio_PrintType
            Case 0
                'FrontSide
                objEndorseParam.SetEndorseType(com.epson.bank.driver.PrintingStation.PRINT_MAGNET)
            Case 1
                'BACK
                objEndorseParam.SetEndorseType(com.epson.bank.driver.PrintingStation.PRINT_STAPLE)
        End Select

        'PrintText
        Select Case objConfigData.bCheck_Endorsement_PrintText
            Case True
                'TRUE
                objEndorseParam.SetPrintText(True)
            Case False
                'FALSE
                objEndorseParam.SetPrintText(False)
        End Select

        'PrintImage
        Select Case objConfigData.bCheck_Endorsement_PrintImage
            Case True
                'TRUE
                objEndorseParam.SetPrintImage(True)
            Case False
                'FALSE
                objEndorseParam.SetPrintImage(False)
        End Select


    End Sub


    'Converts the configuration data into the option parameters.
    Private Sub ConvertConfigDataToOptionParam(ByRef objConfigData As StructByStep, ByRef objOptionParam As COptionParam)
        ' Maps print mode index 0 or 1 and the cancel-on-unreceived-data checkbox onto the
        ' driver's option enums.
        If objOptionParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If


        'PrintMode
        Select Case objConfigData.nRadio_PrintMode
            Case 0
                'PRINT_MODE_NORMAL
                objOptionParam.SetEndorsePrintMode(com.epson.bank.driver.MfEndorsePrintMode.PRINT_MODE_NORMAL)
            Case 1
                'PRINT_MODE_SPEED_PRIO
                objOptionParam.SetEndorsePrintMode(com.epson.bank.driver.MfEndorsePrintMode.PRINT_MODE_SPEED_PRIO)
        End Select

        'PrnDataUnreceiveCancel
        Select Case objConfigData.bCheck_Endorsement_PrnDataUnreceiveCancel  'PrnDataUnreceiveCancel
            Case True
                'CANCEL_ON
                objOptionParam.SetPrnDataUnreceiveCancel(com.epson.bank.driver.MfCancel.CANCEL_ON)
            Case False
                'CANCEL_OFF
                objOptionParam.SetPrnDataUnreceiveCancel(com.epson.bank.driver.MfCancel.CANCEL_OFF)
        End Select

    End Sub

    'Converts the scan parameters into the configuration data.
    Private Sub ConvertScanParamToConfigData(ByRef objScanParam As CScanParam, ByRef objConfigData As StructByStep)
        ' Reverse of ConvertConfigDataToScanParam. Several driver image types collapse to one
        ' channel index: five gray-only types map to 0, SCN_IMF_IR maps to 1, and five mixed types
        ' map to 2. So a driver setting such as SCN_IMF_HSSHF reads back as channel 0, but it is
        ' written out again as SCN_IMF_GRAY or SCN_IMF_HSSHFHSBHRR, depending on the RGB depth. A
        ' value matching no case leaves the config field unchanged.
        If objScanParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If
        'Scanning Media
        Select Case objScanParam.GetScanMedia()
            Case com.epson.bank.driver.ScanUnit.SCN_UNIT_ADF_CHECK
                ' Media : Document Card
                objConfigData.nRadio_ScanningMedia = 0
            Case com.epson.bank.driver.ScanUnit.SCN_UNIT_ADF_CARD
                ' Media : identification Card
                objConfigData.nRadio_ScanningMedia = 1
        End Select

        'Image Channel
        Select Case objScanParam.GetImageChannel()
            Case com.epson.bank.driver.ImageTypeOption.SCN_IMF_GRAY, _
                 com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSSHF, _
                 com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSBHR, _
                 com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSSHR, _
                com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSSHFHSBHRR
                'Gray Image
                objConfigData.nRadio_ImageChannel = 0
            Case com.epson.bank.driver.ImageTypeOption.SCN_IMF_IR
                'IR Image
                objConfigData.nRadio_ImageChannel = 1
            Case com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSBHF, _
                 com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSIRHSSHF, _
                 com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSIRHSSHR, _
                 com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSBHFGRAY, _
                 com.epson.bank.driver.ImageTypeOption.SCN_IMF_HSIRHSSHFHSBHRR
                'Gray and IR Image
                objConfigData.nRadio_ImageChannel = 2
        End Select

        'RGC Color Depth
        Select Case objScanParam.GetRGBColorDepth
            Case com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_24
                'RGC Color Depth : 24 bits
                objConfigData.nRadio_RGBColorDepth = 0
            Case com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_8
                'RGC Color Depth : 8 bits
                objConfigData.nRadio_RGBColorDepth = 1
            Case com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_1
                'RGC Color Depth : Binary
                objConfigData.nRadio_RGBColorDepth = 2
        End Select

        'IR Color Depth
        Select Case objScanParam.GetIRColorDepth
            Case com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_8
                'IR Color Depth : 8 bits
                objConfigData.nRadio_IRColorDepth = 0
            Case com.epson.bank.driver.ColorDepth.SCN_COLOR_DEPTH_1
                'IR Color Depth : Binary
                objConfigData.nRadio_IRColorDepth = 1
        End Select

        ' An unlisted resolution leaves nCombo_Resolution at its previous value.
        Select Case objScanParam.GetResolution
            Case com.epson.bank.driver.MfScanDpi.SCN_RESO_600
                'Resolution:600
                objConfigData.nCombo_Resolution = 0
            Case com.epson.bank.driver.MfScanDpi.SCN_RESO_300
                'Resolution:300
                objConfigData.nCombo_Resolution = 1
            Case com.epson.bank.driver.MfScanDpi.SCN_RESO_240
                'Resolution:240
                objConfigData.nCombo_Resolution = 2
            Case com.epson.bank.driver.MfScanDpi.SCN_RESO_200

                'Resolution:200
                objConfigData.nCombo_Resolution = 3
            Case com.epson.bank.driver.MfScanDpi.SCN_RESO_120
                'Resolution:120
                objConfigData.nCombo_Resolution = 4
            Case com.epson.bank.driver.MfScanDpi.SCN_RESO_100
                'Resolution:100
                objConfigData.nCombo_Resolution = 5
        End Select

    End Sub

    ''' <summary>
    ''' Reads back only the font and the clear-space setting. bCheck_MICR_SaveFile is not derived
    ''' from the parsing setting, so it keeps whatever value m_objConfigData already held.
    ''' </summary>
    Private Sub ConvertMicrParamToConfigData(ByRef objMicrParam As CMicrParam, ByRef objConfigData As StructByStep)
        If objMicrParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If

        'MICR Font
        Select Case objMicrParam.GetFont()
            Case com.epson.bank.driver.MfMicrFont.SCN_FONT_E13B
                'Font E13B
                objConfigData.nRadio_MICRFont = 0
            Case com.epson.bank.driver.MfMicrFont.SCN_FONT_C
                'Font C
                objConfigData.nRadio_MICRFont = 1
        End Select

        'MICR ClearSpace
        If objMicrParam.GetClearSpace() Then
            'Excludes spaces
            objConfigData.bCheck_MICR_ClearSpace = True
        Else
            'Includes spaces
            objConfigData.bCheck_MICR_ClearSpace = False
        End If

    End Sub

    ''' <summary>
    ''' Reverse of ConvertConfigDataToEndorseParam. The two booleans are copied every time, but the
    ''' print type is set only for the two known stations.
    ''' </summary>
    Private Sub ConvertEndorseParamToConfigData(ByRef objEndorseParam As CEndorseParam, ByRef objConfigData As StructByStep)
        If objEndorseParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If

        'PrintType
        Select Case objEndorseParam.GetEndorseType()
            Case com.epson.bank.driver.PrintingStation.PRINT_MAGNET
                'FrontSide
                objConfigData.nRadio_PrintType = 0
            Case com.epson.bank.driver.PrintingStation.PRINT_STAPLE
                'BACK
                objConfigData.nRadio_PrintType = 1
        End Select

        'PrintText
        If objEndorseParam.GetPrintText Then
            'TRUE
            objConfigData.bCheck_Endorsement_PrintText = True
        Else
            'FALSE
            objConfigData.bCheck_Endorsement_PrintText = False
        End If

        'PrintImage
        If objEndorseParam.GetPrintImage Then
            'TRUE
            objConfigData.bCheck_Endorsement_PrintImage = True
        Else
            'FALSE
            objConfigData.bCheck_Endorsement_PrintImage = False
        End If


    End Sub

    'Converts the option parameters into the configuration data.
    Private Sub ConvertOptionParamToConfigData(ByRef objOptionParam As COptionParam, ByRef objConfigData As StructByStep)
        ' Reverse of ConvertConfigDataToOptionParam. An unknown print mode or cancel value leaves
        ' the config field unchanged.
        If objOptionParam Is Nothing Then
            Exit Sub
        End If

        If objConfigData Is Nothing Then
            Exit Sub
        End If

        'PrintMode
        Select Case objOptionParam.GetEndorsePrintMode()
            Case com.epson.bank.driver.MfEndorsePrintMode.PRINT_MODE_NORMAL
                'PRINT_MODE_NORMAL
                objConfigData.nRadio_PrintMode = 0
            Case com.epson.bank.driver.MfEndorsePrintMode.PRINT_MODE_SPEED_PRIO
                'PRINT_MODE_SPEED_PRIO
                objConfigData.nRadio_PrintMode = 1
        End Select

        'PrnDataUnreceiveCancel
        Select Case objOptionParam.GetPrnDataUnreceiveCancel   'PrnDataUnreceiveCancel
            Case com.epson.bank.driver.MfCancel.CANCEL_OFF
                'CANCEL_OFF
                objConfigData.bCheck_Endorsement_PrnDataUnreceiveCancel = False
            Case com.epson.bank.driver.MfCancel.CANCEL_ON
                'CANCEL_ON
                objConfigData.bCheck_Endorsement_PrnDataUnreceiveCancel = True
        End Select

    End Sub
#End Region

#Region "CallBack for scanned Image Management"

    ''' <summary>
    ''' Fetches one side and gradation as BMP from CApp and hands the result straight to
    ''' CallbackDisplayImageData. The face and gradation set on the request are read back there to
    ''' choose the bitmap field.
    ''' </summary>
    Private Sub UpdateImageData(ByVal eFace As com.epson.bank.driver.ScanSide, ByVal eImage As com.epson.bank.driver.ImageType, ByVal bFourSheetScan As Boolean)
        If (m_objDriverControl Is Nothing) Then
            Exit Sub
        End If

        Dim objImageResult = New CImageResult()
        objImageResult.SetFace(eFace)
        objImageResult.SetGradation(eImage)
        ' BMP is used for display; SaveImageData asks for JPEG or TIFF instead.
        objImageResult.SetFormat(com.epson.bank.driver.Format.FILE_FORMAT_BMP)

        Dim errResult As com.epson.bank.driver.ErrorCode = com.epson.bank.driver.ErrorCode.SUCCESS

        ' Call API to get image data.
        errResult = m_objDriverControl.GetScanImage(objImageResult)

        ' Display the image or the error message.
        CallbackDisplayImageData(errResult, objImageResult, bFourSheetScan)
    End Sub

    ''' <summary>
    ''' Turns one fetched image into a stored bitmap for the Paint handlers. On success it copies
    ''' the driver's bitmap, frees the driver-side image, and stores a second copy in the field
    ''' chosen by bFourSheetScan, gradation and face. The intermediate copy is then disposed, and
    ''' Me.Refresh repaints so the Paint handlers scale the field bitmaps into their picture boxes.
    ''' </summary>
    Private Sub CallbackDisplayImageData(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal cImageResult As CImageResult, ByVal bFourSheetScan As Boolean)
        ' A call from a thread other than the UI thread is re-posted with BeginInvoke, so the
        ' caller does not wait for the display or for any error dialog.
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(Me.CallbackFuncDisplayImageData, errResult, cImageResult, bFourSheetScan)
            Exit Sub
        End If

        Dim biBitmapImage As Bitmap = Nothing

        ' Showing error message
        If errResult <> com.epson.bank.driver.ErrorCode.SUCCESS Then
            ' Show the error code.
            ShowErrorMessage(errResult)
            ' On error, nothing is stored and no refresh happens; any bitmap already in a field
            ' stays there.
            Exit Sub

            ' Set the bitmap image to the image control
        Else
            ' Retrieve image as bitmap
            biBitmapImage = New Bitmap(cImageResult.GetBitmapImage())

            ' New Bitmap copies the pixels, so the driver's image can be freed right after the
            ' copy is made.
            If (Not (biBitmapImage Is Nothing)) Then
                cImageResult.FreeImage()
            End If

            ' Two-image mode splits only by face, for gray and IR alike. Four-image mode also
            ' splits by gradation: GRAY goes into the RGB fields and any other gradation into the
            ' Ir fields.
            If (bFourSheetScan = False) Then
                If (cImageResult.GetFace() = com.epson.bank.driver.ScanSide.FRONT) Then
                    ' Set the bitmap image to the image control(FrontSide)
                    m_biImage2Front = New Bitmap(biBitmapImage)
                Else
                    ' Set the bitmap image to the image control(BackSide)
                    m_biImage2Back = New Bitmap(biBitmapImage)
                End If
            Else
				If (cImageResult.GetGradation() = com.epson.bank.driver.ImageType.GRAY) Then
					If (cImageResult.GetFace() = com.epson.bank.driver.ScanSide.FRONT) Then
						' Set the Gray bitmap image to the image control(FrontSide)
						m_biImage4RGBFront = New Bitmap(biBitmapImage)
					Else
						' Set the Gray bitmap image to the image control(BackSide)
						m_biImage4RGBBack = New Bitmap(biBitmapImage)
					End If
				Else
					If (cImageResult.GetFace() = com.epson.bank.driver.ScanSide.FRONT) Then
						' Set the IR bitmap image to the image control(FrontSide)
						m_biImage4IrFront = New Bitmap(biBitmapImage)
					Else
						' Set the IR bitmap image to the image control(BackSide)
						m_biImage4IrBack = New Bitmap(biBitmapImage)
					End If
				End If
            End If
        End If

        ' The fields hold their own copies, so this intermediate bitmap can be released.
        biBitmapImage.Dispose()

        ' Refresh the display
        Me.Refresh()
    End Sub


    ' Description
    '  This function is called when the Scan button is pressed or the callback procedure is
    '  called in the SDK by the driver.
    '
    ' Return value
    '   None
    '
    Private Sub SaveImageData(ByVal eFace As com.epson.bank.driver.ScanSide, ByVal eImage As com.epson.bank.driver.ImageType)
        ' Fetches one side again for saving, picks the file format from the depth settings, and
        ' hands the result to CallbackSaveImageData. JPEG is the default. A binary image switches
        ' to TIFF: gray when nRadio_RGBColorDepth is 2, and IR when nRadio_IRColorDepth is 1. For
        ' example, an IR back side at IR depth index 1 is saved as TIFF.
        If (m_objDriverControl Is Nothing) Then
            Exit Sub
        End If

        Dim objImageResult = New CImageResult()
        Dim ImageFormat As com.epson.bank.driver.Format = com.epson.bank.driver.Format.FILE_FORMAT_JPEG

        If (eImage = com.epson.bank.driver.ImageType.GRAY) Then
            If (m_objConfigData.nRadio_RGBColorDepth = 2) Then
                ImageFormat = com.epson.bank.driver.Format.FILE_FORMAT_TIFF
            End If
        End If

        If (eImage = com.epson.bank.driver.ImageType.IR) Then
            If (m_objConfigData.nRadio_IRColorDepth = 1) Then
                ImageFormat = com.epson.bank.driver.Format.FILE_FORMAT_TIFF
            End If
        End If

        objImageResult.SetFace(eFace)
        objImageResult.SetGradation(eImage)
        objImageResult.SetFormat(ImageFormat)

        Dim errResult As com.epson.bank.driver.ErrorCode = com.epson.bank.driver.ErrorCode.SUCCESS

        ' Call API to get image data.
        errResult = m_objDriverControl.GetScanImage(objImageResult)

        ' Save the image or display the error message.
        CallbackSaveImageData(errResult, objImageResult)
    End Sub

    ''' <summary>
    ''' Writes one fetched image into ScanResult under the current directory. Off the UI thread, the
    ''' call is re-posted with BeginInvoke and returns at once, so the caller does not wait for the
    ''' write. A failed fetch, folder creation or file write each shows a message and stops this
    ''' save only; the other sides' saves still run.
    ''' </summary>
    Private Sub CallbackSaveImageData(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal objImageResult As CImageResult)
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(Me.CallbackFuncSaveImageData, errResult, objImageResult)
            Exit Sub
        End If

        Dim nTransactionNumber As Integer = Nothing

        ' Showing error message
        If errResult <> com.epson.bank.driver.ErrorCode.SUCCESS Then
            ' Display the error code.
            ShowErrorMessage(errResult)
            Exit Sub

        Else
            ' Create the file name and save image data.

            nTransactionNumber = objImageResult.GetTransactionNumber()

            Dim szFileExt As String
            ' The extension follows the requested format: TIFF gives tif, and every other format
            ' gives jpg.
            If (objImageResult.GetFormat() = com.epson.bank.driver.Format.FILE_FORMAT_TIFF) Then
                szFileExt = "tif"
            Else
                szFileExt = "jpg"
            End If

            Dim sbFileName As System.Text.StringBuilder = New System.Text.StringBuilder()
            Dim szFilePath As String = Nothing

            ' Create the file name,the path(ScanResult) to save a file is under the current directory.
            sbFileName.Append(System.IO.Directory.GetCurrentDirectory())
            sbFileName.Append("\ScanResult")
            szFilePath = sbFileName.ToString()

            ' CreateDirectory succeeds without change when the folder already exists, so every
            ' save can call it.
            Try
                System.IO.Directory.CreateDirectory(szFilePath)
            Catch
                ' Display the error code.
                System.Windows.Forms.MessageBox.Show("Cannot create a folder.", "Fail to Create Folder", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' The file name
            sbFileName.Append("\" + nTransactionNumber.ToString("000") + "_Image_" + _
                              CStr(IIf(objImageResult.GetGradation() = com.epson.bank.driver.ImageType.IR, "IR_", "")) + _
                              CStr(IIf(objImageResult.GetFace() = com.epson.bank.driver.ScanSide.BACK, "Back", "Front")) + _
                              "." + szFileExt)
            ' The name is the three-digit transaction number, then "_Image_", then "IR_" for IR
            ' images only, then the side. Transaction 7 as an IR back TIFF gives
            ' 007_Image_IR_Back.tif, and a gray front JPEG gives 007_Image_Front.jpg.
            szFilePath = sbFileName.ToString()

            ' Create a file
            If (Not objImageResult.GetImageData() Is Nothing) Then
                ' Nothing is written when the result has no image stream.
                Dim srFileStream As System.IO.FileStream = Nothing
                Try
                    ' FileMode.Create replaces an existing file, so a later scan with the same
                    ' transaction number overwrites the earlier image.
                    srFileStream = New System.IO.FileStream(szFilePath, IO.FileMode.Create)
                Catch
                    ' Display the error code.
                    System.Windows.Forms.MessageBox.Show("Cannot create a file.", "Fail to Create Folder", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End Try

                ' The buffer is sized from GetImageSize, filled by one Read call of that length,
                ' and written out whole.
                Dim abImage(objImageResult.GetImageSize() - 1) As Byte
                Try
                    objImageResult.GetImageData().Read(abImage, 0, abImage.Length)
                    srFileStream.Write(abImage, 0, abImage.Length)
                    objImageResult.GetImageData().Close()
                Catch
                    ' Display the error code.
                    System.Windows.Forms.MessageBox.Show("Cannot create a file.", "Fail to Create File", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                Finally
                    ' Finally runs even after the Catch block's Exit Sub, so the output file is
                    ' closed on both the success and the failure path.
                    srFileStream.Close()
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases all six images before a new scan. Each block runs only when its picture box is
    ''' showing an image. It then disposes both the box's scaled copy and the matching field bitmap
    ''' and sets both to Nothing, so the next repaint draws nothing there.
    ''' </summary>
    Private Sub ClearImage()
        If (Not stImage2Front.Image Is Nothing) Then
            stImage2Front.Image.Dispose()
            stImage2Front.Image = Nothing
            m_biImage2Front.Dispose()
            m_biImage2Front = Nothing
        End If

        If (Not stImage2Back.Image Is Nothing) Then
            stImage2Back.Image.Dispose()
            stImage2Back.Image = Nothing
            m_biImage2Back.Dispose()
            m_biImage2Back = Nothing
        End If

        If (Not stImage4RGBFront.Image Is Nothing) Then
            stImage4RGBFront.Image.Dispose()
            stImage4RGBFront.Image = Nothing
            m_biImage4RGBFront.Dispose()
            m_biImage4RGBFront = Nothing
        End If

        If (Not stImage4RGBBack.Image Is Nothing) Then
            stImage4RGBBack.Image.Dispose()
            stImage4RGBBack.Image = Nothing
            m_biImage4RGBBack.Dispose()
            m_biImage4RGBBack = Nothing
        End If

        If (Not stImage4IRBack.Image Is Nothing) Then
            stImage4IRBack.Image.Dispose()
            stImage4IRBack.Image = Nothing
            m_biImage4IrBack.Dispose()
            m_biImage4IrBack = Nothing
        End If

        If (Not stImage4IRFront.Image Is Nothing) Then
            stImage4IRFront.Image.Dispose()
            stImage4IRFront.Image = Nothing
            m_biImage4IrFront.Dispose()
            m_biImage4IrFront = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Fits biImage into the picture box while keeping its aspect ratio, filling one dimension of
    ''' the box. The two aspect ratios are compared by cross-multiplying, which avoids floating
    ''' point. The other side is found with integer division, which truncates.
    ''' </summary>
    Private Sub DrawImage(ByVal stImage As PictureBox, _
               ByVal biImage As Bitmap)
        Dim nHeight As Integer = 0
        Dim nWidth As Integer = 0
        Dim nControlHeight = stImage.Height
        Dim nControlWidth = stImage.Width

        ' Set width or height to 0.
        nHeight = 0
        nWidth = 0

        ' If (image is more landscape than the control) or (image is more portrait than the control), 
        ' Calculate the ratio of the height to the width to adjust.
        If (biImage.Width * nControlHeight < nControlWidth * biImage.Height) Then
            ' The control height is adjusted based on the control width.
            nWidth = (nControlHeight * biImage.Width) \ biImage.Height
            ' Here the image is narrower than the box, so the copy uses the full height and a
            ' scaled width. For a 400x200 box and a 600x600 image, 600*200 = 120000 is less than
            ' 400*600 = 240000, so the width is 200*600 \ 600 = 200 and the copy is 200x200.
            stImage.Image = New Bitmap(biImage, nWidth, nControlHeight)
        Else
            ' The control width is adjusted based on the control height.
            nHeight = (nControlWidth * biImage.Height) \ biImage.Width
            ' Here the image is as wide as the box or wider, so the copy uses the full width and a
            ' scaled height. For a 400x200 box and a 1200x500 image, 240000 is not less than
            ' 200000, so the height is 400*500 \ 1200 = 166 and the copy is 400x166.
            stImage.Image = New Bitmap(biImage, nControlWidth, nHeight)
        End If

    End Sub

#End Region

#Region "CallBack for MICR Mangement"

    ''' <summary>
    ''' Writes the MICR result to ScanResult\NNN.Micr.txt; for example, transaction 42 gives
    ''' 042.Micr.txt. Every field line is written even when a value is Nothing, which becomes an
    ''' empty string, so the file layout is the same for every result.
    ''' </summary>
    Private Sub CallbackSaveMicrText(ByVal errResult As com.epson.bank.driver.ErrorCode, ByVal cMicrResult As CMicrResult)
        '' Display the processing result to the file.

        '' Invokes if this function is called on the thread not to operate this function.
        ' The MICR file is written later on the UI thread when called from another thread. The
        ' CMicrResult object is passed along, not copied.
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(Me.CallbackFuncSaveMicrText, errResult, cMicrResult)
            Exit Sub
        End If

        ' The transaction number is read before the error check but is used only once errResult is
        ' SUCCESS.
        Dim nTranNo As Integer = cMicrResult.GetTransactionNumber()

        If (errResult <> com.epson.bank.driver.ErrorCode.SUCCESS) Then
            ShowErrorMessage(errResult)
            Exit Sub
        End If

        ' Create the ScanResult folder to the currecnt directory.
        Dim sbFileName As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim szFilePath As String = Nothing
        sbFileName.Append(System.IO.Directory.GetCurrentDirectory())
        sbFileName.Append("\ScanResult")
        szFilePath = sbFileName.ToString()

        Try
            System.IO.Directory.CreateDirectory(szFilePath)
        Catch
            ' Display the error code.
            System.Windows.Forms.MessageBox.Show("Cannot create a folder.", "Fail to Create Folder", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Create the file name.
        sbFileName.Append("\" + nTranNo.ToString("000") + ".Micr.txt")
        szFilePath = sbFileName.ToString()

        ' Create a file.
        Dim swMicrFile As System.IO.StreamWriter = Nothing
        Try
            ' A StreamWriter opened with only a path overwrites an existing file, so a repeated
            ' transaction number replaces the earlier MICR file.
            swMicrFile = New System.IO.StreamWriter(szFilePath)
        Catch
            ' Display the error code.
            System.Windows.Forms.MessageBox.Show("Cannot create a file.", "Fail to Create File", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Write MICR data on the file.
        Try
            swMicrFile.WriteLine("# General Transaction Information:")
            swMicrFile.WriteLine("TransactionNumber = " + nTranNo.ToString())
            swMicrFile.WriteLine("")
            swMicrFile.WriteLine("# Magnetic Character Results:")
            swMicrFile.WriteLine("Status = " + cMicrResult.GetStatus().ToString())
            swMicrFile.WriteLine("Detail = " + cMicrResult.GetDetail().ToString())
            ' MicrResult is the code stored inside the result object, labelled by GetErrorString.
            ' It is separate from errResult, which has already been checked as SUCCESS.
            swMicrFile.WriteLine("MicrResult = " + GetErrorString(cMicrResult.GetResult()))
            ' IIf evaluates both of its branches, so each getter on these lines runs twice: once
            ' for the Nothing test and once for the value.
            swMicrFile.WriteLine("MicrString = " + CStr(IIf(cMicrResult.GetMicrStr() Is Nothing, "", cMicrResult.GetMicrStr())))
            swMicrFile.WriteLine("MicrAccountNumber = " + CStr(IIf(cMicrResult.GetAccountNumber() Is Nothing, "", cMicrResult.GetAccountNumber())))
            swMicrFile.WriteLine("MicrAmount        = " + CStr(IIf(cMicrResult.GetAmount() Is Nothing, "", cMicrResult.GetAmount())))
            swMicrFile.WriteLine("MicrBankNumber    = " + CStr(IIf(cMicrResult.GetBankNumber() Is Nothing, "", cMicrResult.GetBankNumber())))
            swMicrFile.WriteLine("MicrSerialNumber  = " + CStr(IIf(cMicrResult.GetSerialNumber() Is Nothing, "", cMicrResult.GetSerialNumber())))
            swMicrFile.WriteLine("MicrEPC           = " + CStr(IIf(cMicrResult.GetEPC() Is Nothing, "", cMicrResult.GetEPC())))
            swMicrFile.WriteLine("MicrTransitNumber = " + CStr(IIf(cMicrResult.GetTransitNumber() Is Nothing, "", cMicrResult.GetTransitNumber())))
            ' CheckType and CountryCode are written with ToString and have no Nothing guard,
            ' unlike the string fields around them.
            swMicrFile.WriteLine("MicrCheckType     = " + cMicrResult.GetCheckType().ToString)
            swMicrFile.WriteLine("MicrCountryCode     = " + cMicrResult.GetCountryCode().ToString)
            swMicrFile.WriteLine("MicrOnUSField = " + CStr(IIf(cMicrResult.GetOnUSField() Is Nothing, "", cMicrResult.GetOnUSField())))
            swMicrFile.WriteLine("MicrAuxiliatyOnUSField = " + CStr(IIf(cMicrResult.GetAuxiliatyOnUSField() Is Nothing, "", cMicrResult.GetAuxiliatyOnUSField())))
        Catch
            ' Display the error code.
            System.Windows.Forms.MessageBox.Show("Cannot create a file.", "Fail to Create File", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        Finally
            ' Close the file.
            swMicrFile.Close()
        End Try

    End Sub

#End Region

End Class
