' Drives a check and card scanner-printer from a Windows Forms window: it opens the device, copies
' the driver's scan, MICR and print parameters into a configuration structure, and lets the user
' scan, print, cancel, run MICR cleaning and change settings. The driver reports results through
' five callbacks registered in InitializeDriver. The image, MICR text and save paths move onto the
' UI thread with BeginInvoke, while the check and receipt print callbacks use Invoke. Fetched
' images are copied into six bitmap fields, and the Paint handlers draw them scaled after Refresh.
' m_byExecType, set by the Scan and Print buttons, decides whether later image requests read
' scanned or printed-check images; the configured channel decides which picture boxes and file
' names are used.
Imports com.epson.bank.driver

' This Class shows the way to implement TM-S9000
Public Partial Class TMS9000SampleForm
    Inherits System.Windows.Forms.Form
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Driver wrapper created in Load. Every button and callback goes through it, and most handlers
    ''' return early when it is Nothing.
    ''' </summary>
    Private m_objDriverControl As CApp = Nothing '  Structure for Control
    ''' <summary>
    ''' Form-side copy of the settings. It is filled from the driver in InitializeConfigData, edited
    ''' through the configuration dialog, and read by the scan, image and save paths to pick media,
    ''' channel and color depths.
    ''' </summary>
    Private m_objConfigData As StructByStep = Nothing ' Configuration Parameter

#Region "EventHandler"
    ''' <summary>
    ''' Both objects are built before InitializeDriver, because that method returns False when the
    ''' wrapper is Nothing and InitializeConfigData writes into the configuration. If the user
    ''' cancels the device retry loop, the form closes at once and nothing else runs. Otherwise the
    ''' settings are read from the driver before UpdateControls, which needs nRadio_ImageChannel to
    ''' choose the picture-box layout.
    ''' </summary>
    Private Sub TMS9000SampleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_objDriverControl = New CApp
        m_objConfigData = New StructByStep

        If (False = InitializeDriver()) Then
            Me.Close()
            Return
        End If
        ' Runs only once initialization has succeeded, so the configuration is read from a device
        ' that opened.
        Call InitializeConfigData()

        'Update Text
        Call LoadResourceString()
        Call UpdateControls()
    End Sub
    ''' <summary>
    ''' Error callback registered with the driver. For cover-open and paper-jam errors it prompts
    ''' until the device status shows the condition gone, then calls CancelError. The MICR no-data
    ''' and bad-data codes raise no dialog here. Every other code goes to ShowErrorMessage.
    ''' </summary>
    Private Sub CallbackProcProcessError(ByVal errResult As ErrorCode)
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If
        ' Starts at zero, meaning no status bit is set, until GetDeviceStatus fills it.
        Dim asbStatus As ASB = CType(0, ASB)

        Select Case (errResult)
            Case ErrorCode.ERR_COVER_OPEN '-1030
                ' Each pass shows the prompt and then re-reads the status. The loop repeats while
                ' the Cover_Open bit is still set, so the prompt keeps returning until the status
                ' reports the cover closed.
                Do
                    ' Display Error Message
                    MessageBox.Show("Cover is open." & vbCrLf _
                                          + "Close the cover and then click OK.", _
                                          "Cover Open", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)

                    m_objDriverControl.GetDeviceStatus(asbStatus)

                Loop While ((asbStatus And ASB.Cover_Open) = ASB.Cover_Open)

                ' Cancel error when returns to normal state.
                Call m_objDriverControl.CancelError()

            Case ErrorCode.ERR_PAPER_JAM '-1020
                ' For check media (radio index 0) the status is polled for three jam bits. Card
                ' media gets a single prompt and no status check before CancelError.
                If (m_objConfigData.nRadio_ScanningMedia = 0) Then
                    Do
                        ' Display Error Message
                        MessageBox.Show("Paper jam occurred." & vbCrLf _
                                              + "Remove jammed paper and then click OK.", _
                                              "Paper Jam Error", _
                                              MessageBoxButtons.OK, _
                                              MessageBoxIcon.Error)

                        ' The loop ends only when none of Unit4_Shutter_Jam, Unit4_Eject_Jam or
                        ' Unit4_KEP_Jam remains set.
                        m_objDriverControl.GetDeviceStatus(asbStatus)
                    Loop While (((asbStatus And ASB.Unit4_Shutter_Jam) = ASB.Unit4_Shutter_Jam) _
                             OrElse ((asbStatus And ASB.Unit4_Eject_Jam) = ASB.Unit4_Eject_Jam) _
                             OrElse ((asbStatus And ASB.Unit4_KEP_Jam) = ASB.Unit4_KEP_Jam))

                    ' Cancel error when returns to normal state.
                    Call m_objDriverControl.CancelError()
                Else
                    ' Display Error Message
                    MessageBox.Show("Paper jam occurred." & vbCrLf _
                                      + "Remove jammed paper and then click OK.", _
                                      "Paper Jam Error", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Error)

                    ' Cancel error when returns to normal state.
                    Call m_objDriverControl.CancelError()
                End If

            ' These two MICR codes raise no dialog on this path. The MICR callback shows its own
            ' outcome in the MICR text box through GetErrorString.
            Case ErrorCode.ERR_MICR_BADDATA, ErrorCode.ERR_MICR_NODATA
                'Do nothing

            Case Else
                ' Display Error Message
                Call ShowErrorMessage(errResult)
        End Select
    End Sub
    ''' <summary>
    ''' Image callback that fetches and displays images, and saves them when that is enabled. After
    ''' a print (m_byExecType 2) it makes four gray requests, two into the two-image slots and two
    ''' into the four-image slots, and saves nothing. After a scan, channel 0 shows gray and channel
    ''' 1 shows IR in the two-image slots, and channel 2 shows gray and IR in the four-image slots.
    ''' Saving then follows bCheck_Scan_SaveFile. Any other channel value does nothing.
    ''' </summary>
    Private Sub CallbackProcImage()
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        ' Convert Display Data
        If (m_byExecType = 2) Then
            ' Print mode is tested before the channel, so the channel setting is ignored for
            ' display after a print. Filling both slot sets means whichever layout UpdateControls
            ' made visible shows the printed check image.
            Call UpdateImageData(ScanSide.Front, ImageType.GRAY, False)
            Call UpdateImageData(ScanSide.Back, ImageType.GRAY, False)
            Call UpdateImageData(ScanSide.Front, ImageType.GRAY, True)
            Call UpdateImageData(ScanSide.Back, ImageType.GRAY, True)

        ElseIf (m_objConfigData.nRadio_ImageChannel = 0) Then
            ' Channel 0 uses the two-image slots, which matches the layout UpdateControls shows
            ' for any channel other than 2.
            Call UpdateImageData(ScanSide.Front, ImageType.GRAY, False)
            Call UpdateImageData(ScanSide.Back, ImageType.GRAY, False)

            ' Save Image Data
            If (True = m_objConfigData.bCheck_Scan_SaveFile) Then
                ' Each save is a separate GetScanImage request with its own format, so every saved
                ' side is fetched from the driver a second time.
                Call SaveImageData(ScanSide.Front, ImageType.GRAY)
                Call SaveImageData(ScanSide.Back, ImageType.GRAY)
            End If
        ElseIf (m_objConfigData.nRadio_ImageChannel = 1) Then
            ' IR images also go to the two-image slots because bFourSheetScan is False.
            ' CallbackDisplayImageData looks at gradation only in the four-image case.
            Call UpdateImageData(ScanSide.Front, ImageType.IR, False)
            Call UpdateImageData(ScanSide.Back, ImageType.IR, False)

            ' Save Image Data
            If (True = m_objConfigData.bCheck_Scan_SaveFile) Then
                Call SaveImageData(ScanSide.Front, ImageType.IR)
                Call SaveImageData(ScanSide.Back, ImageType.IR)
            End If
        ElseIf (m_objConfigData.nRadio_ImageChannel = 2) Then
            ' With bFourSheetScan True, CallbackDisplayImageData routes GRAY to the RGB fields and
            ' IR to the IR fields, then picks the field by face.
            Call UpdateImageData(ScanSide.Front, ImageType.GRAY, True)
            Call UpdateImageData(ScanSide.Back, ImageType.GRAY, True)
            Call UpdateImageData(ScanSide.Front, ImageType.IR, True)
            Call UpdateImageData(ScanSide.Back, ImageType.IR, True)

            ' Save Image Data
            If (True = m_objConfigData.bCheck_Scan_SaveFile) Then
                ' Four files result, named by CallbackSaveImageData with IR_ added for the IR
                ' pair. For transaction 7 with JPEG chosen for both depths, that gives
                ' 007_Image_Front.jpg and 007_Image_IR_Front.jpg, plus the two Back files.
                Call SaveImageData(ScanSide.Front, ImageType.GRAY)
                Call SaveImageData(ScanSide.Back, ImageType.GRAY)
                Call SaveImageData(ScanSide.Front, ImageType.IR)
                Call SaveImageData(ScanSide.Back, ImageType.IR)
            End If
        End If
    End Sub
    ''' <summary>
    ''' MICR callback. GetMicr fills a new CMicrResult, and the result goes to the display delegate,
    ''' which re-posts to the UI thread when needed. The text file is written only when
    ''' bCheck_MICR_SaveFile is set. The error code from GetMicr travels with the result, so a
    ''' failure shows its label in the text box and, when saving is on, a dialog from
    ''' CallbackSaveMicrText.
    ''' </summary>
    Private Sub CallbackProcMicr()
        Dim micrResult As CMicrResult = New CMicrResult

        ' For Callback Funciton
        Dim Result As ErrorCode = m_objDriverControl.GetMicr(micrResult)

        ' This call goes through the delegate field, which InitializeDriver assigns before it
        ' registers the MICR callback with the driver.
        CallbackFuncDisplayMicrText.Invoke(Result, micrResult)

        If (True = m_objConfigData.bCheck_MICR_SaveFile) Then
            Call CallbackSaveMicrText(Result, micrResult)
        End If
    End Sub
    ''' <summary>
    ''' On a worker thread it queues itself on the UI thread with the same arguments and returns. On
    ''' the UI thread it writes either the MICR string or the error label from GetErrorString into
    ''' the MICR text box.
    ''' </summary>
    Private Sub CallbackDisplayMicrText(ByVal errResult As ErrorCode, ByVal cMicrResult As CMicrResult)
        '***** Note : Current Threading is not the Main Thread
        If (Me.InvokeRequired) Then
            ' BeginInvoke returns without waiting, so the driver thread is not held while the text
            ' box updates.
            Me.BeginInvoke(CallbackFuncDisplayMicrText, New Object() {errResult, cMicrResult})
            Return
        End If
        '*****

        If (errResult = ErrorCode.SUCCESS) Then
            edtMicrText.Text = cMicrResult.GetMicrStr
        Else
            edtMicrText.Text = GetErrorString(errResult)
        End If
    End Sub
    ''' <summary>
    ''' Print callback for the cashier's check. It re-enters itself on the UI thread, calls
    ''' PrintCashierscheckFunction with no arguments, and reports any code other than success.
    ''' </summary>
    Private Sub CallbackProcCashierscheck()
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        '***** Note : Current Threading is not the Main Thread
        If (Me.InvokeRequired) Then
            ' Unlike the BeginInvoke used by the display callbacks, Invoke blocks the driver
            ' thread until the UI-thread call has finished printing.
            Me.Invoke(CallbackFuncCashierscheck, New Object() {})
            Return
        End If
        '*****

        Dim err As ErrorCode = ErrorCode.SUCCESS

        ' Print Cashierscheck
        err = m_objDriverControl.PrintCashierscheckFunction()
        If (ErrorCode.SUCCESS <> err) Then
            ShowErrorMessage(err)
        End If
    End Sub

    ''' <summary>
    ''' Receipt counterpart of CallbackProcCashierscheck. The transaction number from the driver is
    ''' boxed into the argument array, so the re-entered call on the UI thread passes it on to
    ''' PrintReceiptFunction.
    ''' </summary>
    Private Sub CallbackProcReceipt(ByVal nTransactionNumber As Integer)
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        '***** Note : Current Threading is not the Main Thread
        If (Me.InvokeRequired) Then
            ' Invoke waits for the UI-thread call to complete before the driver thread continues.
            Me.Invoke(CallbackFuncReceipt, New Object() {nTransactionNumber})
            Return
        End If
        '*****

        Dim err As ErrorCode = ErrorCode.SUCCESS

        ' Print Receipt
        err = m_objDriverControl.PrintReceiptFunction(nTransactionNumber)
        If (ErrorCode.SUCCESS <> err) Then
            ShowErrorMessage(err)
        End If
    End Sub
    ''' <summary>
    ''' Starts a scan. Images and MICR data arrive later through the registered callbacks, not from
    ''' this handler. It first clears old images and MICR text, then resets m_byExecType to 0 so
    ''' UpdateImageData calls GetScanImage rather than GetCashierscheckImage.
    ''' </summary>
    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        'Clear Pre-Image Data
        Call ClearImage()

        'Clear Pre-Micr Data
        edtMicrText.Text = ""

        m_byExecType = 0
        ' Media index 0 scans a check and 1 scans a card. Any other value starts nothing and
        ' reports nothing.
        If (0 = m_objConfigData.nRadio_ScanningMedia) Then
            Dim tmpError As ErrorCode = ErrorCode.SUCCESS
            tmpError = m_objDriverControl.ScanCheck
            ' On failure the message is shown first and CancelError follows, the same order the
            ' print and cleaning handlers use.
            If (ErrorCode.SUCCESS <> tmpError) Then
                ShowErrorMessage(tmpError)
                m_objDriverControl.CancelError()
                Return
            End If
        ElseIf (1 = m_objConfigData.nRadio_ScanningMedia) Then
            Dim tmpError As ErrorCode = ErrorCode.SUCCESS
            tmpError = m_objDriverControl.ScanCard
            If (ErrorCode.SUCCESS <> tmpError) Then
                ShowErrorMessage(tmpError)
                m_objDriverControl.CancelError()
                Return
            End If
        End If
    End Sub
    ''' <summary>
    ''' ExitDevice runs first. The window closes even when it fails, after the error has been shown.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Dim tmpError As ErrorCode = ErrorCode.SUCCESS
        tmpError = m_objDriverControl.ExitDevice()
        If (ErrorCode.SUCCESS <> tmpError) Then
            ShowErrorMessage(tmpError)
        End If
        'Close Window
        Call Me.Close()
    End Sub
    ''' <summary>
    ''' Asks the driver to stop a running scan. m_bScanCancelError is set before ShowErrorMessage so
    ''' that an ERR_WITHOUT_CB result is worded as the scanner not operating rather than as a
    ''' missing callback. The flag is cleared only in that branch.
    ''' </summary>
    Private Sub btnScanCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanCancel.Click
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        Dim tmpError As ErrorCode = m_objDriverControl.CancelScan()
        If (ErrorCode.SUCCESS <> tmpError) Then
            m_bScanCancelError = True
            Call ShowErrorMessage(tmpError)
        End If
    End Sub
    ''' <summary>
    ''' The dialog receives the current configuration. Only on OK are the edited values read back,
    ''' converted into new scan, MICR and print parameter objects, and pushed to the driver, after
    ''' which UpdateControls switches the picture-box layout. Cancel leaves both the configuration
    ''' and the driver unchanged. The dialog is disposed on either path.
    ''' </summary>
    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        Dim dlgConfigure As ConfigureForm = New ConfigureForm
        dlgConfigure.SetConfigData(m_objConfigData)

        If (DialogResult.OK = dlgConfigure.ShowDialog()) Then
            ' Writes the edited values back into m_objConfigData, the structure every other method
            ' reads.
            dlgConfigure.GetConfigData(m_objConfigData)

            ' Set Paramter to Control
            Dim objScanParam As CScanParam = New CScanParam

            ' Each parameter object starts fresh, and a converter calls a setter only for an index
            ' it recognizes, so an out-of-range index leaves that setter uncalled.
            Call ConvertConfigDataToScanParam(m_objConfigData, objScanParam)
            If (m_objDriverControl IsNot Nothing) Then

                Call m_objDriverControl.SetScanParam(objScanParam)
            End If

            ' Set Parameter to Driver
            Dim objMicrParam As CMicrParam = New CMicrParam

            Call ConvertConfigDataToMicrParam(m_objConfigData, objMicrParam)
            If (m_objDriverControl IsNot Nothing) Then

                Call m_objDriverControl.SetMicrParam(objMicrParam)
            End If

            Dim objPrintParam As CPrintParam = New CPrintParam

            Call ConvertConfigDataToPrintParam(m_objConfigData, objPrintParam)
            If (m_objDriverControl IsNot Nothing) Then

                Call m_objDriverControl.SetPrintParam(objPrintParam)
            End If
            ' Runs after the driver has the new channel setting, so the visible picture boxes
            ' match what the next image callback fills.
            Call UpdateControls()
        End If
        Call dlgConfigure.Dispose()
    End Sub
    ''' <summary>
    ''' Runs MICR cleaning. A failure is shown and then followed by CancelError.
    ''' </summary>
    Private Sub btnMicrCleaning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMicrCleaning.Click
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        Dim tmpError As ErrorCode = m_objDriverControl.CleaningMicr()

        If (ErrorCode.SUCCESS <> tmpError) Then
            Call ShowErrorMessage(tmpError)
            Call m_objDriverControl.CancelError()
            Return
        End If
    End Sub
    ''' <summary>
    ''' Prints on the configured station after two status checks. A cover-open bit in the device
    ''' status, or a near-end or replace flag in the ink status, stops with a warning before
    ''' anything prints. Station 2 prints on roll paper after checking that the roll is not empty, 1
    ''' prints a cashier's check and 0 a receipt; other values print nothing. Old images are
    ''' cleared, and m_byExecType becomes 2 so later image callbacks read GetCashierscheckImage
    ''' results.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        ' Both start at zero, meaning no bit set, and are overwritten by the status reads below.
        Dim tmpAsb As ASB = CType(0, ASB)
        Dim tmpInkAsb As InkASB = CType(0, InkASB)

        ' Get Device Status
        tmpAsb = m_objDriverControl.GetDeviceStatus()
        ' Get Ink Status
        tmpInkAsb = m_objDriverControl.GetInkStatus()

        'Clear Pre-Image Data
        Call ClearImage()

        ' Check Cover Condition
        If ((tmpAsb And ASB.Cover_Open) = ASB.Cover_Open) Then
            MessageBox.Show("Cover is open." & vbCrLf _
                                  + "Close the cover and then click OK.", _
                                  "Cover Open", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Warning)
            Return
        End If

        ' Check Ink Condition
        If (((tmpInkAsb And InkASB.Nearly_4_kilopage) = InkASB.Nearly_4_kilopage) _
                OrElse ((tmpInkAsb And InkASB.Replace_ink_cartridge) = InkASB.Replace_ink_cartridge)) Then
            ' Either ink bit alone blocks printing. For example, an ink status with only
            ' Nearly_4_kilopage set still returns here.
            MessageBox.Show("Ink is low." & vbCrLf _
                                  + "Replace the ink cartridge.", _
                                  "Replace ink cartridge", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Warning)

            Return
        End If

        ' Print Priview Image
        m_byExecType = 2

        ' m_byExecType stays 2 after this handler, whatever the station or outcome, until btnScan
        ' resets it.
        If (m_objConfigData.nCombo_PrintStation = 2) Then
            ' Roll paper is checked only for this station, using the same status read that fed the
            ' cover test.
            If (((tmpAsb And ASB.Roll_Paper_Empty) = ASB.Roll_Paper_Empty)) Then
                MessageBox.Show("No roll paper." & vbCrLf _
                                    + "install roll paper, close the cover and then click OK.", _
                                    "Roll Paper Empty", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)

                Return
            End If


            Dim tmpError As ErrorCode = m_objDriverControl.PrintRollpaper()

            If (ErrorCode.SUCCESS <> tmpError) Then
                Call ShowErrorMessage(tmpError)
                Call m_objDriverControl.CancelError()
                Return
            End If
        ElseIf (m_objConfigData.nCombo_PrintStation = 1) Then
            ' Print Cashierscheck
            Dim tmpError As ErrorCode = m_objDriverControl.PrintCashierscheck()

            If (ErrorCode.SUCCESS <> tmpError) Then
                Call ShowErrorMessage(tmpError)
                Call m_objDriverControl.CancelError()
                Return
            End If
        ElseIf (m_objConfigData.nCombo_PrintStation = 0) Then
            ' Print Receipt
            Dim tmpError As ErrorCode = m_objDriverControl.PrintReceipt()

            If (ErrorCode.SUCCESS <> tmpError) Then
                Call ShowErrorMessage(tmpError)
                Call m_objDriverControl.CancelError()
                Return
            End If
        End If
    End Sub
    ''' <summary>
    ''' All six paint handlers follow one pattern and, as written, are attached to the form's Paint
    ''' event, so every form repaint runs each of them. The picture box's previous scaled image is
    ''' disposed because DrawImage assigns a new scaled Bitmap every time. The stored full-size
    ''' bitmap is kept so it can be rescaled on the next paint.
    ''' </summary>
    Private Sub stImage2Front_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Clear Last Picture 
        If (Not (stImage2Front.Image Is Nothing)) Then
            stImage2Front.Image.Dispose()
        End If

        If (Not (m_biImage2Front Is Nothing)) Then
            ' Draw Front Image
            Call DrawImage(stImage2Front, m_biImage2Front)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the back image of the two-image layout.
    ''' </summary>
    Private Sub stImage2Back_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Clear Last Picture 
        If (Not (stImage2Back.Image Is Nothing)) Then
            stImage2Back.Image.Dispose()
        End If

        If (Not (m_biImage2Back Is Nothing)) Then
            ' Draw Back Image
            Call DrawImage(stImage2Back, m_biImage2Back)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the gray front image of the four-image layout.
    ''' </summary>
    Private Sub stImage4RGBFront_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Clear Last Picture 
        If (Not (stImage4RGBFront.Image Is Nothing)) Then
            stImage4RGBFront.Image.Dispose()
        End If

        If (Not (m_biImage4RGBFront Is Nothing)) Then
            ' Draw Front Image
            Call DrawImage(stImage4RGBFront, m_biImage4RGBFront)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the gray back image of the four-image layout.
    ''' </summary>
    Private Sub stImage4RGBBack_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Clear Last Picture 
        If (Not (stImage4RGBBack.Image Is Nothing)) Then
            stImage4RGBBack.Image.Dispose()
        End If

        If (Not (m_biImage4RGBBack Is Nothing)) Then
            ' Draw Back Image
            Call DrawImage(stImage4RGBBack, m_biImage4RGBBack)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the IR front image of the four-image layout.
    ''' </summary>
    Private Sub stImage4IRFront_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Clear Last Picture 
        If (Not (stImage4IRFront.Image Is Nothing)) Then
            stImage4IRFront.Image.Dispose()
        End If

        If (Not (m_biImage4IrFront Is Nothing)) Then
            ' Draw Front Image
            Call DrawImage(stImage4IRFront, m_biImage4IrFront)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the IR back image of the four-image layout.
    ''' </summary>
    Private Sub stImage4IRBack_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Clear Last Picture 
        If (Not (stImage4IRBack.Image Is Nothing)) Then
            stImage4IRBack.Image.Dispose()
        End If

        If (Not (m_biImage4IrBack Is Nothing)) Then
            ' Draw Back Image
            Call DrawImage(stImage4IRBack, m_biImage4IrBack)
        End If
    End Sub

#End Region
#Region "method"
    ' initial function
    Private Function InitializeDriver() As Boolean
        ' Opens the device with a retry loop, then creates and registers the callback delegates.
        ' It returns False if the wrapper is Nothing or the user presses Cancel in a retry prompt.
        ' It returns True only after all five driver callbacks are registered.
        Dim errResult As ErrorCode = ErrorCode.SUCCESS
        Dim DError As DialogResult = DialogResult.None
        Dim errMessage As String = Nothing

        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return False
        End If
        errResult = m_objDriverControl.InitDevice()

        ' InitDevice is called again each time the user presses OK, so the loop ends only on
        ' success or Cancel. A module-load failure has its own message; any other code becomes the
        ' dialog caption through GetErrorString.
        While (errResult <> ErrorCode.SUCCESS)
            If (errResult = ErrorCode.ERR_FAIL_LOAD_MODULE) Then
                DError = MessageBox.Show("Fail to load a module.", _
                                             "Fail to Load Module", _
                                             MessageBoxButtons.OKCancel, _
                                             MessageBoxIcon.Error)

            Else
                errMessage = Me.GetErrorString(errResult)


                ' Request to retry
                DError = MessageBox.Show("Cannot communicate with the scanner." & vbCrLf _
                           + "Make sure the scanner is connected and is powered on.", _
                           errMessage, _
                           MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Error)

            End If
            If (DError = DialogResult.OK) Then
                errResult = m_objDriverControl.InitDevice()
            Else
                Return False
            End If

        End While

        ' Create a Delegate for callback
        Me.CallbackFuncDisplayMicrText = AddressOf Me.CallbackDisplayMicrText
        ' The four form-side delegates are kept in fields, so the same instances are passed to
        ' BeginInvoke whenever a callback has to move to the UI thread.
        Me.CallbackFuncSaveMicrText = AddressOf Me.CallbackSaveMicrText
        Me.CallbackFuncDisplayImageData = AddressOf Me.CallbackDisplayImageData
        Me.CallbackFuncSaveImageData = AddressOf Me.CallbackSaveImageData

        Me.CallbackFuncProcessError = AddressOf Me.CallbackProcProcessError
        Me.CallbackFuncImage = AddressOf Me.CallbackProcImage
        Me.CallbackFuncMicr = AddressOf Me.CallbackProcMicr
        Me.CallbackFuncCashierscheck = AddressOf Me.CallbackProcCashierscheck
        Me.CallbackFuncReceipt = AddressOf Me.CallbackProcReceipt

        ' Registry a Delegate for callback
        Call m_objDriverControl.SetProcessErrorCallback(Me.CallbackFuncProcessError)
        ' Registration comes after every delegate field is assigned, so a callback registered here
        ' finds its delegate fields already set.
        Call m_objDriverControl.SetImageCallback(Me.CallbackFuncImage)
        Call m_objDriverControl.SetMicrCallback(Me.CallbackFuncMicr)
        Call m_objDriverControl.SetPrintCashierscheckCallback(Me.CallbackFuncCashierscheck)
        Call m_objDriverControl.SetPrintReceiptCallback(Me.CallbackFuncReceipt)

        Return True
    End Function
    ' terminate function
    Private Function TerminateDriver() As ErrorCode
        ' Returns ERR_NO_MEMORY when there is no wrapper. Otherwise it returns the ExitDevice
        ' result, whether that is success or failure.
        Dim errResult As ErrorCode = ErrorCode.SUCCESS

        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return ErrorCode.ERR_NO_MEMORY
        End If

        errResult = m_objDriverControl.ExitDevice()

        If (ErrorCode.SUCCESS <> errResult) Then
            Return errResult
        End If

        Return errResult
    End Function
    ' Show the error message
    Private Sub ShowErrorMessage(ByVal errResult As ErrorCode)

        ' Maps each known driver code to a warning dialog whose caption carries the code name and
        ' number. ERR_PRINT_DATA_UNRECEIVE returns without any dialog, and the wording for
        ' ERR_WITHOUT_CB depends on m_bScanCancelError. A code that is not listed is shown as its
        ' ErrorCode ToString text under the caption ERR.
        Select Case errResult
            Case ErrorCode.ERR_TYPE             '-10
                MessageBox.Show("Undefined parameter.", _
                                        "ERR_TYPE (-10)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_OPENED           '-20
                MessageBox.Show("The port is already used by the other application." & vbCrLf + " Close the application.", _
                                        "ERR_OPENED (-20)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_NO_PRINTER       '-30
                MessageBox.Show("Device is powered off or is not connected.." & vbCrLf + " Check the device status.", _
                                        "ERR_NO_PRINTER (-30)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_NO_TARGET        '-40
                MessageBox.Show("The installed USB driver is not supported." & vbCrLf + "Install the correct driver.", _
                                        "ERR_NO_TARGET(-40)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_NO_MEMORY        '-50
                MessageBox.Show("Insufficient memory." & vbCrLf + " Close other applications or add more memory.", _
                                        "ERR_NO_MEMORY (-50)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_HANDLE           '-60
                MessageBox.Show("The handle parameter is incorrect." & vbCrLf + " Ensure the handle parameter is the return value of BiOpenMonPrinter.", _
                                        "ERR_HANDLE (-60)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_TIMEOUT          '-70
                MessageBox.Show("API is not finished correctly." & vbCrLf + " Check the device status.", _
                                        "ERR_TIMEOUT (-70)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_ACCESS           '-80
                MessageBox.Show("Accessing device is not possible." & vbCrLf _
                                + " The device is used by another application." & vbCrLf + "Close other applications and try again.", _
                                        "ERR_ACCESS (-80)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_PARAM            '-90
                MessageBox.Show("Incorrect parameter.", _
                                        "ERR_PARAM (-90)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_NOT_SUPPORT      '-100
                MessageBox.Show("This API is not available." & vbCrLf + " Ensure BiESCNEnable is called.", _
                                        "ERR_NOT_SUPPORT (-100)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_OFFLINE          '-110
                MessageBox.Show("The device is offline." & vbCrLf + " Check the device status and try again.", _
                                        "ERR_OFFLINE (-110)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_NOT_EPSON        '-120
                MessageBox.Show("The device is not EPSON product.", _
                                        "ERR_NOT_EPSON (-120)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_WITHOUT_CB       '-130
                ' The flag set by btnScanCancel_Click picks the wording and is cleared here. The
                ' next ERR_WITHOUT_CB from any other path therefore gets the missing-callback
                ' wording.
                If (m_bScanCancelError) Then

                    MessageBox.Show("The scanner is not in operation." & vbCrLf + " Call it while the scanner is scanning.", _
                                            "ERR_WITHOUT_CB (-130)", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)

                    m_bScanCancelError = False

                Else
                    MessageBox.Show("The callback is not registered.", _
                                         "ERR_WITHOUT_CB (-130)", _
                                         MessageBoxButtons.OK, _
                                         MessageBoxIcon.Warning)
                End If

            Case ErrorCode.ERR_BUFFER_OVER_FLOW '-140
                MessageBox.Show("Insufficient memory.", _
                                        "ERR_BUFFER_OVER_FLOW (-140)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_REGISTRY         '-150
                MessageBox.Show("Incorrect registry information.. " & vbCrLf + "Reinstall the driver.", _
                                        "ERR_REGISTRY (-150)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_PAPERINSERT_TIMEOUT  '-300
                MessageBox.Show("Paper insertion timeout." & vbCrLf + "Insert the paper and try again.", _
                                        "ERR_PAPERINSERT_TIMEOUT (-300)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
    
            Case ErrorCode.ERR_EXEC_FUNCTION        '-310
                MessageBox.Show("Another API is running." & vbCrLf + " Retry after it completed.", _
                                        "ERR_EXEC_FUNCTION (-310) ", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_EXEC_MICR        '-320
                MessageBox.Show("Cannot execute because MICR reading is in progress." & vbCrLf + "Try again when it is completed.", _
                                        "ERR_EXEC_MICR (-320)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_EXEC_SCAN        '-330
                MessageBox.Show("Cannot execute because scanning is in progress." & vbCrLf + "Try again when it is completed.", _
                                        "ERR_EXEC_SCAN (-330)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
          
            Case ErrorCode.ERR_RESET            '-400
                MessageBox.Show("The device is being reset." & vbCrLf + " Try again after the reset is completed.", _
                                        "ERR_RESET(-400)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
 

            Case ErrorCode.ERR_ABORT            '-430
                MessageBox.Show("Reading operation is canceled.", _
                                        "ERR_ABORT (-430)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_MICR             '-440
                MessageBox.Show("MICR reading failed.", _
                                        "ERR_MICR (-440)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)


            Case ErrorCode.ERR_SCAN             '-450
                MessageBox.Show("Image scanning failed.", _
                                        "ERR_SCAN (-450)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_LINE_OVERFLOW    '-460
                MessageBox.Show("Too many lines to print. " & vbCrLf + " Reduce the lines.", _
                                        "ERR_LINE_OVERFLOW (-460)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)


            Case ErrorCode.ERR_PAPER_PILED      '-1010
                MessageBox.Show("Double feed is detected." & vbCrLf + " Operation is canceled.", _
                                        "ERR_PAPER_PILED(-1010)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_PAPER_JAM        '-1020
                MessageBox.Show("Paper jam occurred." & vbCrLf + " Operation is canceled.", _
                                        "ERR_PAPER_JAM(-1020)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_COVER_OPEN       '-1030
                MessageBox.Show("Cover open." & vbCrLf + " Operation is canceled.", _
                                        "ERR_COVER_OPEN(-1030)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_MICR_NODATA      '-1040
                MessageBox.Show("No MICR data. " & vbCrLf + " Operation is canceled.", _
                                        "ERR_MICR_NODATA(-1040)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_MICR_BADDATA     '-1050
                MessageBox.Show("MICR data is incorrect." & vbCrLf + " Operation is canceled.", _
                                        "ERR_MICR_BADDATA(-1050)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_MICR_NOISE       '-1070
                MessageBox.Show("External noise error." & vbCrLf + " Operation is canceled.", _
                                        "ERR_MICR_NOISE(-1070)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_SCN_COMPRESS     '-1080
                MessageBox.Show("Image compressing error." & vbCrLf + "Processing is canceled.", _
                                        "ERR_SCN_COMPRESS(-1080)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_PAPER_EXIST      '-1090
                MessageBox.Show("Paper exists on the feed path. " & vbCrLf + "Remove the paper.", _
                                        "ERR_PAPER_EXIST(-1090)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_PAPER_INSERT     '-1100
                MessageBox.Show("Paper insertion error.", _
                                        "ERR_PAPER_INSERT(-1100)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)


            Case ErrorCode.ERR_EXEC_SCAN_CHECK_CONTINUOUS   '-2000
                MessageBox.Show("Cannot execute because continuous scanning is in progress." & vbCrLf + " Try again when it is completed.", _
                                        "ERR_EXEC_SCAN_CHECK_CONTINUOUS (-2000)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_EXEC_SCAN_CHECK_ONEBYONE '-2010
                MessageBox.Show("Cannot execute because one by one scanning is in progress." & vbCrLf + "Try again when it is completed.", _
                                        "ERR_EXEC_SCAN_CHECK_ONEBYONE (-2010)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_EXEC_SCAN_IDCARD                 '-2020
                MessageBox.Show("Cannot execute because card scanning is in progress." & vbCrLf + " Try again when it is completed.", _
                                        "ERR_EXEC_SCAN_IDCARD (-2020)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_EXEC_PRINT_ROLLPAPER             '-2030
                MessageBox.Show("Cannot execute because another application is printing on roll paper." & vbCrLf + " Try again after printing is completed.", _
                                        "ERR_EXEC_PRINT_ROLLPAPER (-2030)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_EXEC_PRINT_VALIDATION            '-2040
                MessageBox.Show("Cannot execute because another application is printing on cut sheet paper." & vbCrLf + " Try again after printing is completed.", _
                                        "ERR_EXEC_PRINT_VALIDATION (-2040)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_THREAD '-420
                MessageBox.Show("Failed to start a thread.", _
                                        "ERR_THREAD (-420)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_IMAGE_FILEOPEN '-230
                MessageBox.Show("Failed to open a file." & vbCrLf + "Check file path or authority.", _
                                        "ERR_IMAGE_FILEOPEN(-230)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_IMAGE_UNKNOWNFORMAT '-240
                MessageBox.Show("Specified file format is incorrect." & vbCrLf + "Set correct file format.", _
                                        "ERR_IMAGE_UNKNOWNFORMAT(-240)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_SIZE '-1000
                MessageBox.Show("Cannot print in specified size." & vbCrLf + "Set printing area correctly.", _
                                        "ERR_SIZE(-1000)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_NOT_FOUND '-220
                MessageBox.Show("Data not found.", _
                                        "ERR_NOT_FOUND (-220)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_NOT_EXEC '-470
                MessageBox.Show("Scanning is not started." & vbCrLf + " Try again.", _
                                        "ERR_NOT_EXEC (-470)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_BARCODE_NODATA '-1130
                MessageBox.Show("Failed to detect barcode.", _
                                        "ERR_BARCODE_NODATA(-1130)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case ErrorCode.ERR_MICR_PARSE '-1060
                MessageBox.Show("Failed to parse the MICR strings.", _
                                        "ERR_MICR_PARSE(-1060)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_SCN_IQA '-1120
                MessageBox.Show("It did not pass in IQA test.", _
                                        "ERR_SCN_IQA(-1120)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            Case ErrorCode.ERR_PRINT_DATA_LENGTH_EXCEED
                MessageBox.Show("Printing data length exceeds the paper size.", _
                                        "ERR_PRINT_DATA_LENGTH_EXCEED(-1180)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
            ' Returns with no dialog, unlike every other code listed here.
            Case ErrorCode.ERR_PRINT_DATA_UNRECEIVE
                '-1190
                Return
            Case ErrorCode.ERR_IMAGE_FILEREAD '-290
                MessageBox.Show("Image file read error.", _
                                        "ERR_IMAGE_FILEREAD(-290)", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

            Case Else
                ' Enum ToString gives the member name when the value is defined in ErrorCode, and
                ' the bare number otherwise.
                MessageBox.Show(errResult.ToString(), _
                                        "ERR", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)

        End Select

    End Sub

    ''' <summary>
    ''' Returns a caption-style label for a code, and SUCCESS for zero. It feeds the caption of the
    ''' retry prompt, the MICR text box and the MicrResult line of the MICR file. Spacing varies
    ''' between labels, as in ERR_NO_TARGET(-40) versus ERR_NO_MEMORY (-50), and the file line
    ''' copies the label as is.
    ''' </summary>
    Private Function GetErrorString(ByVal errResultCode As ErrorCode) As String
        Select Case errResultCode
            Case ErrorCode.SUCCESS                      '0
                Return "SUCCESS"
            Case ErrorCode.ERR_TYPE                     '-10
                Return "ERR_TYPE (-10)"
            Case ErrorCode.ERR_OPENED                   '-20
                Return "ERR_OPENED (-20)"
            Case ErrorCode.ERR_NO_PRINTER               '-30
                Return "ERR_NO_PRINTER (-30)"
            Case ErrorCode.ERR_NO_TARGET                '-40
                Return "ERR_NO_TARGET(-40)"
            Case ErrorCode.ERR_NO_MEMORY                '-50
                Return "ERR_NO_MEMORY (-50)"
            Case ErrorCode.ERR_HANDLE                   '-60
                Return "ERR_HANDLE (-60)"
            Case ErrorCode.ERR_TIMEOUT                  '-70
                Return "ERR_TIMEOUT (-70)"
            Case ErrorCode.ERR_ACCESS                   '-80
                Return "ERR_ACCESS (-80)"
            Case ErrorCode.ERR_PARAM                    '-90
                Return "ERR_PARAM (-90)"
            Case ErrorCode.ERR_NOT_SUPPORT              '-100
                Return "ERR_NOT_SUPPORT (-100)"
            Case ErrorCode.ERR_OFFLINE                  '-110
                Return "ERR_OFFLINE (-110)"
            Case ErrorCode.ERR_NOT_EPSON                '-120
                Return "ERR_NOT_EPSON (-120)"
            Case ErrorCode.ERR_WITHOUT_CB               '-130
                Return "ERR_WITHOUT_CB (-130)"
            Case ErrorCode.ERR_BUFFER_OVER_FLOW         '-140
                Return "ERR_BUFFER_OVER_FLOW (-140)"
            Case ErrorCode.ERR_REGISTRY                 '-150
                Return "ERR_REGISTRY (-150)"

            Case ErrorCode.ERR_PAPERINSERT_TIMEOUT  '-300
                Return "ERR_PAPERINSERT_TIMEOUT (-300)"
            Case ErrorCode.ERR_EXEC_FUNCTION '-310
                Return "ERR_EXEC_FUNCTION (-310) "

            Case ErrorCode.ERR_EXEC_MICR '-320
                Return "ERR_EXEC_MICR (-320)"

            Case ErrorCode.ERR_EXEC_SCAN '-330
                Return "ERR_EXEC_SCAN (-330)"
            Case ErrorCode.ERR_RESET                    '-400
                Return "ERR_RESET(-400)"
            Case ErrorCode.ERR_ABORT                    '-430
                Return "ERR_ABORT (-430)"
            Case ErrorCode.ERR_MICR                     '-440
                Return "ERR_MICR (-440)"

            Case ErrorCode.ERR_SCAN                     '-450
                Return "ERR_SCAN (-450)"
            Case ErrorCode.ERR_LINE_OVERFLOW            '-460
                Return "ERR_LINE_OVERFLOW (-460)"

            Case ErrorCode.ERR_PAPER_PILED              '-1010
                Return "ERR_PAPER_PILED(-1010)"

            Case ErrorCode.ERR_PAPER_JAM                '-1020
                Return "ERR_PAPER_JAM(-1020)"

            Case ErrorCode.ERR_COVER_OPEN               '-1030
                Return "ERR_COVER_OPEN(-1030)"

            Case ErrorCode.ERR_MICR_NODATA              '-1040
                Return "ERR_MICR_NODATA(-1040)"

            Case ErrorCode.ERR_MICR_BADDATA             '-1050
                Return "ERR_MICR_BADDATA(-1050)"

            Case ErrorCode.ERR_MICR_NOISE               '-1070
                Return "ERR_MICR_NOISE(-1070)"

            Case ErrorCode.ERR_SCN_COMPRESS             '-1080
                Return "ERR_SCN_COMPRESS(-1080)"

            Case ErrorCode.ERR_PAPER_EXIST              '-1090
                Return "ERR_PAPER_EXIST(-1090)"

            Case ErrorCode.ERR_PAPER_INSERT             '-1100
                Return "ERR_PAPER_INSERT(-1100)"

            Case ErrorCode.ERR_EXEC_SCAN_CHECK_CONTINUOUS   '-2000
                Return "ERR_EXEC_SCAN_CHECK_CONTINUOUS (-2000)"

            Case ErrorCode.ERR_EXEC_SCAN_CHECK_ONEBYONE '-2010
                Return "ERR_EXEC_SCAN_CHECK_ONEBYONE (-2010)"

            Case ErrorCode.ERR_EXEC_SCAN_IDCARD                 '-2020
                Return "ERR_EXEC_SCAN_IDCARD (-2020)"

            Case ErrorCode.ERR_EXEC_PRINT_ROLLPAPER             '-2030
                Return "ERR_EXEC_PRINT_ROLLPAPER (-2030)"

            Case ErrorCode.ERR_EXEC_PRINT_VALIDATION            '-2040
                Return "ERR_EXEC_PRINT_VALIDATION (-2040)"

            Case ErrorCode.ERR_THREAD                           ' -420
                Return "ERR_THREAD (-420)"

            Case ErrorCode.ERR_IMAGE_FILEOPEN                   '-230
                Return "ERR_IMAGE_FILEOPEN(-230)"

            Case ErrorCode.ERR_IMAGE_UNKNOWNFORMAT              '-240
                Return "ERR_IMAGE_UNKNOWNFORMAT(-240)"

            Case ErrorCode.ERR_SIZE                             '-1000
                Return "ERR_SIZE(-1000)"

            Case ErrorCode.ERR_NOT_FOUND                        '-220
                Return "ERR_NOT_FOUND (-220)"

            Case ErrorCode.ERR_NOT_EXEC                         '-470
                Return "ERR_NOT_EXEC (-470)"

            Case ErrorCode.ERR_BARCODE_NODATA                   '-1130
                Return "ERR_BARCODE_NODATA(-1130)"

            Case ErrorCode.ERR_MICR_PARSE                       '-1060
                Return "ERR_MICR_PARSE(-1060)"

            Case ErrorCode.ERR_SCN_IQA                          '-1120
                Return "ERR_SCN_IQA(-1120)"

            Case ErrorCode.ERR_PRINT_DATA_LENGTH_EXCEED         '-1180
                Return "ERR_PRINT_DATA_LENGTH_EXCEED(-1180)"

            Case ErrorCode.ERR_PRINT_DATA_UNRECEIVE             '-1190
                Return "ERR_PRINT_DATA_UNRECEIVE(-1190)"

            Case ErrorCode.ERR_IMAGE_FILEREAD                   '-290
                Return "ERR_IMAGE_FILEREAD(-290)"

        End Select
        ' Codes that are not listed fall through to ErrorCode ToString, which gives the member
        ' name or the bare number.
        Return errResultCode.ToString()
    End Function

    ''' <summary>
    ''' Reads the driver's scan, MICR and print parameters into fresh objects and converts each into
    ''' m_objConfigData. A field whose driver value has no mapping keeps its previous value. It then
    ''' records roll-paper support, and when that is unsupported it moves a roll-paper station
    ''' choice (2) back to receipt (0).
    ''' </summary>
    Private Sub InitializeConfigData()
        ' Check the Instance is out of memory 
        If (m_objConfigData Is Nothing) Then
            Return
        End If

        ' Set Paramete to Configuration Data
        Dim objScanParam As CScanParam = New CScanParam
        ' The wrapper is used without a Nothing test. Load creates it before InitializeDriver and
        ' calls this method only after initialization succeeded.
        Call m_objDriverControl.GetScanParam(objScanParam)

        Call ConvertScanParamToConfigData(objScanParam, m_objConfigData)

        Dim objMicrParam As CMicrParam = New CMicrParam
        Call m_objDriverControl.GetMicrParam(objMicrParam)

        Call ConvertMicrParamToConfigData(objMicrParam, m_objConfigData)

        Dim objPrintParam As CPrintParam = New CPrintParam
        Call m_objDriverControl.GetPrintParam(objPrintParam)

        Call ConvertPrintParamToConfigData(objPrintParam, m_objConfigData)

        m_objConfigData.bIsRollPaperSupported = m_objDriverControl.IsRollPaperSupported()

        If (False = m_objConfigData.bIsRollPaperSupported) Then
            If (2 = m_objConfigData.nCombo_PrintStation) Then
                m_objConfigData.nCombo_PrintStation = 0
            End If
        End If
    End Sub
    ' Refresh Resource
    Private Sub LoadResourceString()
        ' Update Text Message or Char
        Me.Text = "TM-S9000 Sample Program"
        ' Captions are fixed English strings set once at load time.
        btnScan.Text = "Scan"
        btnScanCancel.Text = "Cancel"
        btnExit.Text = "Exit"

        btnConfig.Text = "Configuration"
        stMicrText.Text = "MICR Data"
        btnMicrCleaning.Text = "MICR Cleaning"
    End Sub
    ' Update Control
    Private Sub UpdateControls()
        ' Channel 2 shows the four-image layout, with RGB and IR boxes for front and back, and
        ' hides the two-image boxes. Every other value shows only the two-image boxes, matching
        ' where CallbackProcImage stores scan images for each channel.
        If (2 = m_objConfigData.nRadio_ImageChannel) Then
            stImage2Front.Visible = False
            stImage2Back.Visible = False
            stImage4RGBFront.Visible = True
            stImage4RGBBack.Visible = True
            stImage4IRBack.Visible = True
            stImage4IRFront.Visible = True
        Else
            stImage2Front.Visible = True
            stImage2Back.Visible = True
            stImage4RGBFront.Visible = False
            stImage4RGBBack.Visible = False
            stImage4IRBack.Visible = False
            stImage4IRFront.Visible = False
        End If
    End Sub
#Region "Enum Convert"
    ''' <summary>
    ''' Translates the dialog's indices into driver enum values on objScanParam. Each Select sets a
    ''' value only for a known index, so an unknown index leaves that parameter as the new object
    ''' had it. The image channel also depends on the RGB depth: channel 0 gives GRAY with depth 0
    ''' and GRAY_CALIBRATION with any other depth, and channel 2 gives GRAY_IR or
    ''' GRAY_CALIBRATION_IR in the same way.
    ''' </summary>
    Private Sub ConvertConfigDataToScanParam(ByRef objConfigData As StructByStep, ByRef objScanParam As CScanParam)
        ' Check the parameter
        If (objScanParam Is Nothing) Then
            Return
        End If
        If (objConfigData Is Nothing) Then
            Return
        End If

        ' Set Scanning Media
        Select Case (objConfigData.nRadio_ScanningMedia)
            Case 0
                Call objScanParam.SetScanMedia(ScanUnit.MPAB)
            Case 1
                Call objScanParam.SetScanMedia(ScanUnit.ADF)
            Case Else
                Exit Select
        End Select

        ' Set getting Image Type
        Select Case (objConfigData.nRadio_ImageChannel)
            Case 0
                ' Example: channel 0 with RGB depth 1 (256 gray) selects GRAY_CALIBRATION. Channel
                ' 1 ignores the depth and always selects IR.
                If (objConfigData.nRadio_RGBColorDepth = 0) Then
                    Call objScanParam.SetImageChannel(ImageTypeOption.GRAY)
                Else
                    Call objScanParam.SetImageChannel(ImageTypeOption.GRAY_CALIBRATION)
                End If
            Case 1
                Call objScanParam.SetImageChannel(ImageTypeOption.IR)
            Case 2
                If (objConfigData.nRadio_RGBColorDepth = 0) Then
                    Call objScanParam.SetImageChannel(ImageTypeOption.GRAY_IR)
                Else
                    Call objScanParam.SetImageChannel(ImageTypeOption.GRAY_CALIBRATION_IR)
                End If
            Case Else
                Exit Select
        End Select

        ' Set RGB Color Depth
        Select Case (objConfigData.nRadio_RGBColorDepth)
            Case 0
                Call objScanParam.SetRGBColorDepth(ColorDepth.SCN_COLOR_DEPTH_24)   'Color(24bit)
            Case 1
                Call objScanParam.SetRGBColorDepth(ColorDepth.COLOR_256GRAY)
            Case 2
                Call objScanParam.SetRGBColorDepth(ColorDepth.COLOR_2GRAY)
            Case Else
                Exit Select
        End Select

        ' Set IR Color Depth
        Select Case (objConfigData.nRadio_IRColorDepth)
            Case 0
                Call objScanParam.SetIRColorDepth(ColorDepth.COLOR_256GRAY)
            Case 1
                Call objScanParam.SetIRColorDepth(ColorDepth.COLOR_2GRAY)
            Case Else
                Exit Select
        End Select

        ' Set Scanning Resolution
        Select Case (objConfigData.nCombo_Resolution)
            ' Resolution indices run from highest to lowest, with 0 for 600 dpi down to 5 for 100
            ' dpi. ConvertScanParamToConfigData uses the same table in reverse.
            Case 0
                Call objScanParam.SetResolution(MfScanDpi.DPI600)
            Case 1
                Call objScanParam.SetResolution(MfScanDpi.DPI300)
            Case 2
                Call objScanParam.SetResolution(MfScanDpi.DPI240)
            Case 3
                Call objScanParam.SetResolution(MfScanDpi.DPI200)
            Case 4
                Call objScanParam.SetResolution(MfScanDpi.DPI120)
            Case 5
                Call objScanParam.SetResolution(MfScanDpi.DPI100)
            Case Else
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Sets the MICR font (0 is E13B, 1 is CMC7), space clearing and parsing. nChecked is True, so
    ''' each Boolean Select matches Not nChecked for False and nChecked for True. Parsing is taken
    ''' from bCheck_MICR_SaveFile, the same flag that decides whether CallbackProcMicr writes the
    ''' MICR file.
    ''' </summary>
    Private Sub ConvertConfigDataToMicrParam(ByRef objConfigData As StructByStep, ByRef objMicrParam As CMicrParam)
        Dim nChecked As Boolean = True

        ' Check the parameter
        If (objMicrParam Is Nothing) Then
            Return
        End If
        If (objConfigData Is Nothing) Then
            Return
        End If

        ' Set MICR Charactor
        Select Case (objConfigData.nRadio_MICRFont)
            Case 0
                Call objMicrParam.SetFont(MfMicrFont.E13B)
            Case 1
                Call objMicrParam.SetFont(MfMicrFont.CMC7)
            Case Else
                Exit Select
        End Select

        ' Set Space Clearing 
        Select Case (objConfigData.bCheck_MICR_ClearSpace)
            Case Not nChecked
                Call objMicrParam.SetClearSpace(False)
            Case nChecked
                Call objMicrParam.SetClearSpace(True)
            Case Else
                Exit Select
        End Select

        ' Set Parsing
        Select Case (objConfigData.bCheck_MICR_SaveFile)
            Case Not nChecked
                Call objMicrParam.SetParsing(False)
            Case nChecked
                Call objMicrParam.SetParsing(True)
            Case Else
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Maps the print-after-scanning checkbox to ScanEnable and passes the printing number straight
    ''' through, with no range check here.
    ''' </summary>
    Private Sub ConvertConfigDataToPrintParam(ByRef objConfigData As StructByStep, ByRef objPrintParam As CPrintParam)
        Dim nChecked As Boolean = True

        ' Check the parameter
        If (objPrintParam Is Nothing) Then
            Return
        End If
        If (objConfigData Is Nothing) Then
            Return
        End If

        ' Set priting when scanning
        Select Case (objConfigData.bCheck_Print_Scanning)
            Case Not nChecked
                Call objPrintParam.SetAfterScanning(ScanEnable.DISABLE)
            Case nChecked
                Call objPrintParam.SetAfterScanning(ScanEnable.ENABLE)
            Case Else
                Exit Select
        End Select

        ' Set Printing Number
        Call objPrintParam.SetPrintingNumber(objConfigData.byNumeric_Printing_Number)
    End Sub
    ''' <summary>
    ''' Reverse of ConvertConfigDataToScanParam. Several driver image options collapse onto one
    ''' index: five map to channel 0 and five to channel 2. A round trip through the dialog
    ''' therefore writes back GRAY or GRAY_CALIBRATION, or their IR forms, rather than the original
    ''' option. Unmapped values leave the configuration field unchanged.
    ''' </summary>
    Private Sub ConvertScanParamToConfigData(ByRef objScanParam As CScanParam, ByRef objConfigData As StructByStep)
        ' Check the parameter
        If (objScanParam Is Nothing) Then
            Return
        End If
        If (objConfigData Is Nothing) Then
            Return
        End If

        ' Set Scanning Media
        Select Case (objScanParam.GetScanMedia())
            Case ScanUnit.MPAB
                objConfigData.nRadio_ScanningMedia = 0
            Case ScanUnit.ADF
                objConfigData.nRadio_ScanningMedia = 1
            Case Else
                Exit Select
        End Select

        ' Set getting Image Type
        Select Case (objScanParam.GetImageChannel())
            ' Example: a driver value of SCN_IMF_HSSHF reads as channel 0 and, with RGB depth 0,
            ' is written back as GRAY.
            Case ImageTypeOption.GRAY, ImageTypeOption.SCN_IMF_HSSHF, ImageTypeOption.SCN_IMF_HSBHR, ImageTypeOption.SCN_IMF_HSSHR, ImageTypeOption.GRAY_CALIBRATION
                objConfigData.nRadio_ImageChannel = 0
            Case ImageTypeOption.IR
                objConfigData.nRadio_ImageChannel = 1
            Case ImageTypeOption.GRAY_IR, ImageTypeOption.GRAY_CALIBRATION_IR, ImageTypeOption.SCN_IMF_HSBHF, ImageTypeOption.SCN_IMF_HSIRHSSHF, ImageTypeOption.SCN_IMF_HSIRHSSHR
                objConfigData.nRadio_ImageChannel = 2
            Case Else
                Exit Select
        End Select

        ' Get RGB Color Depth
        Select Case (objScanParam.GetRGBColorDepth())
            Case ColorDepth.SCN_COLOR_DEPTH_24      'Color(24bit)
                objConfigData.nRadio_RGBColorDepth = 0
            Case ColorDepth.COLOR_256GRAY   '256gray(8bit)
                objConfigData.nRadio_RGBColorDepth = 1
            Case ColorDepth.COLOR_2GRAY     '2monopic(1bit)
                objConfigData.nRadio_RGBColorDepth = 2
            Case Else
                Exit Select
        End Select

        ' Get Ir Color Depth
        Select Case (objScanParam.GetIRColorDepth())
            Case ColorDepth.COLOR_256GRAY   '256gray(8bit)
                objConfigData.nRadio_IRColorDepth = 0
            Case ColorDepth.COLOR_2GRAY     '2monopic(1bit)
                objConfigData.nRadio_IRColorDepth = 1
            Case Else
                Exit Select
        End Select

        ' Get Scanning Resolution
        Select Case (objScanParam.GetResolution())
            Case MfScanDpi.DPI600
                objConfigData.nCombo_Resolution = 0
            Case MfScanDpi.DPI300
                objConfigData.nCombo_Resolution = 1
            Case MfScanDpi.DPI240
                objConfigData.nCombo_Resolution = 2
            Case MfScanDpi.DPI200
                objConfigData.nCombo_Resolution = 3
            Case MfScanDpi.DPI120
                objConfigData.nCombo_Resolution = 4
            Case MfScanDpi.DPI100
                objConfigData.nCombo_Resolution = 5
            Case Else
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Reads the font and space clearing back. The parsing flag is not read, so
    ''' bCheck_MICR_SaveFile keeps its own value.
    ''' </summary>
    Private Sub ConvertMicrParamToConfigData(ByRef objMicrParam As CMicrParam, ByRef objConfigData As StructByStep)
        ' Check the parameter
        If (objMicrParam Is Nothing) Then

            Return
        End If
        If (objConfigData Is Nothing) Then
            Return
        End If

        ' Set MICR Charactor
        Select Case (objMicrParam.GetFont())
            Case MfMicrFont.E13B
                objConfigData.nRadio_MICRFont = 0
            Case MfMicrFont.CMC7
                objConfigData.nRadio_MICRFont = 1
            Case Else
                Exit Select
        End Select

        ' Get Space Clearing 
        If (objMicrParam.GetClearSpace() = True) Then
            objConfigData.bCheck_MICR_ClearSpace = True
        Else
            objConfigData.bCheck_MICR_ClearSpace = False
        End If
    End Sub
    ''' <summary>
    ''' Reads the after-scanning flag back, treating any value other than ENABLE as False, and
    ''' copies the printing number.
    ''' </summary>
    Private Sub ConvertPrintParamToConfigData(ByRef objPrintParam As CPrintParam, ByRef objConfigData As StructByStep)
        'Check the parameter
        If (objPrintParam Is Nothing) Then
            Return
        End If
        If (objConfigData Is Nothing) Then
            Return
        End If

        ' Get priting when scanning
        If (objPrintParam.GetAfterScanning() = ScanEnable.ENABLE) Then
            objConfigData.bCheck_Print_Scanning = True
        Else
            objConfigData.bCheck_Print_Scanning = False

        End If

        ' Get Printing Number
        objConfigData.byNumeric_Printing_Number = objPrintParam.GetPrintingNumber
    End Sub
#End Region

    ' Update Image Data
    Private Sub UpdateImageData(ByVal eFace As ScanSide, ByVal eImage As ImageType, ByVal bFourSheetScan As Boolean)
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        ' Requests one side and gradation for display. The source depends on m_byExecType: 2 reads
        ' the printed check image and any other value reads the scan image. The result, success or
        ' not, goes straight to CallbackDisplayImageData on the current thread, and that method
        ' moves to the UI thread itself.
        Dim imgResult As New CImageResult

        ' Set Paramters for Getting Image Data
        imgResult.SetFace(eFace)
        imgResult.SetGradation(eImage)
        ' The display format BMP differs from the save formats chosen in SaveImageData. Each call
        ' builds its own CImageResult.
        imgResult.SetFormat(Format.FILE_FORMAT_BMP)

        Dim tmpError As ErrorCode = ErrorCode.SUCCESS
        ' Get Image Data
        If (m_byExecType = 2) Then
            tmpError = m_objDriverControl.GetCashierscheckImage(imgResult)
        Else
            tmpError = m_objDriverControl.GetScanImage(imgResult)
        End If

        ' For Callback Funciton
        CallbackDisplayImageData(tmpError, imgResult, bFourSheetScan)
    End Sub
    ''' <summary>
    ''' On a worker thread it re-posts itself with the same three arguments. On failure it shows the
    ''' error and leaves every stored bitmap as it was. On success it copies the driver's bitmap,
    ''' frees the driver image, and stores a second copy in the slot chosen by bFourSheetScan, face
    ''' and gradation. Refresh then repaints, and the Paint handlers scale the stored bitmaps.
    ''' </summary>
    Private Sub CallbackDisplayImageData(ByVal errResult As ErrorCode, ByVal cImageResult As CImageResult, ByVal bFourSheetScan As Boolean)
        '***** Note : Current Threading is not the Main Thread
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(CallbackFuncDisplayImageData, New Object() {errResult, cImageResult, bFourSheetScan})
            Return
        End If
        '*****

        Dim tmpBitmap As Bitmap = Nothing

        If (errResult <> ErrorCode.SUCCESS) Then
            Call ShowErrorMessage(errResult)
            Return
        End If

        ' The copy is taken before FreeImage, so the stored image is built from the form's own
        ' Bitmap rather than from the image just freed.
        tmpBitmap = New Bitmap(cImageResult.GetBitmapImage())

        If (Not (tmpBitmap Is Nothing)) Then
            ' Release memory if required
            Call cImageResult.FreeImage()
        End If

        ' The two-image slots are chosen by face alone. The four-image slots send GRAY to the RGB
        ' fields and anything else to the IR fields. Example: a channel 2 IR back image arrives
        ' with bFourSheetScan True and lands in m_biImage4IrBack.
        If (False = bFourSheetScan) Then
            ' 2 Scanning Case 
            If (cImageResult.GetFace = ScanSide.Front) Then
                ' convert Image Format
                m_biImage2Front = New Bitmap(tmpBitmap)
            Else
                m_biImage2Back = New Bitmap(tmpBitmap)
            End If
        Else
            ' 4 Scanning Case 
            If (ImageType.GRAY = cImageResult.GetGradation()) Then
                If (cImageResult.GetFace = ScanSide.Front) Then
                    ' convert Image Format
                    m_biImage4RGBFront = New Bitmap(tmpBitmap)
                Else
                    m_biImage4RGBBack = New Bitmap(tmpBitmap)
                End If
            Else
                If (cImageResult.GetFace = ScanSide.Front) Then
                    ' convert Image Format
                    m_biImage4IrFront = New Bitmap(tmpBitmap)
                Else
                    m_biImage4IrBack = New Bitmap(tmpBitmap)
                End If
            End If
        End If

        ' Release memory if required
        tmpBitmap.Dispose()

        ' Draw Image at MainThread
        Call Me.Refresh()

    End Sub
    ''' <summary>
    ''' Fetches one side and gradation again, in JPEG or TIFF, and hands the result to
    ''' CallbackSaveImageData to be written. It always calls GetScanImage, and CallbackProcImage
    ''' calls this method only in scan mode.
    ''' </summary>
    Private Sub SaveImageData(ByVal eFace As ScanSide, ByVal eImage As ImageType)
        ' Check the Instance is out of memory 
        If (m_objDriverControl Is Nothing) Then
            Return
        End If

        Dim imgResult As New CImageResult
        ' The default save format is JPEG. TIFF is chosen only for the binary depths: RGB depth
        ' index 2 or IR depth index 1. CallbackSaveImageData names TIFF files .tif and all
        ' others .jpg, so the two places must change together.
        Dim eFormat As Format = Format.FILE_FORMAT_JPEG

        ' Example: IR with IR depth index 0 stays JPEG, and GRAY with RGB depth index 1 also stays
        ' JPEG.
        If (eImage = ImageType.GRAY) Then
            If (m_objConfigData.nRadio_RGBColorDepth = 2) Then
                eFormat = Format.FILE_FORMAT_TIFF
            End If
        ElseIf (eImage = ImageType.IR) Then
            If (m_objConfigData.nRadio_IRColorDepth = 1) Then
                eFormat = Format.FILE_FORMAT_TIFF
            End If
        End If

        ' Set Paramters for Getting Image Data
        imgResult.SetFace(eFace)
        imgResult.SetGradation(eImage)
        imgResult.SetFormat(eFormat)

        Dim tmpError As ErrorCode = ErrorCode.SUCCESS
        ' Get Image Data
        tmpError = m_objDriverControl.GetScanImage(imgResult)
        ' For Callback Funciton
        CallbackSaveImageData(tmpError, imgResult)
    End Sub
    ''' <summary>
    ''' Writes the image stream into ScanResult under the current working directory, creating the
    ''' folder if it is missing; any failure shows a dialog and returns. The file name is the
    ''' transaction number padded to three digits, then _Image_, then IR_ for IR images, then Back
    ''' or Front and the extension. Transaction 7, IR, back, TIFF gives 007_Image_IR_Back.tif, and
    ''' 1234 keeps all four digits.
    ''' </summary>
    Private Sub CallbackSaveImageData(ByVal errResult As ErrorCode, ByVal objImageResult As CImageResult)
        '***** Note : Current Threading is not the Main Thread
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(CallbackFuncSaveImageData, New Object() {errResult, objImageResult})
            Return
        End If
        '*****

        If (errResult <> ErrorCode.SUCCESS) Then
            Call ShowErrorMessage(errResult)
            Return
        End If

        Dim transNum As Integer = objImageResult.GetTransactionNumber()

        ' Set File Extend
        Dim strExtend As String
        ' The extension follows the format chosen in SaveImageData: TIFF becomes tif, anything
        ' else becomes jpg.
        If (objImageResult.GetFormat() = Format.FILE_FORMAT_TIFF) Then
            strExtend = "tif"
        Else
            strExtend = "jpg"
        End If


        Dim tmpPath As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim strFileName As String = Nothing
        ' The folder follows the process's current directory, not the executable's location, so it
        ' moves whenever the working directory changes.
        tmpPath.Append(System.IO.Directory.GetCurrentDirectory())
        tmpPath.Append("\ScanResult")

        strFileName = tmpPath.ToString()

        Try
            ' CreateDirectory does nothing when the folder already exists, so this is safe to run
            ' on every save.
            System.IO.Directory.CreateDirectory(strFileName)
        Catch
            ' Error Message Processing
            MessageBox.Show("Cannot create a folder.", _
                                      "Fail to Create Folder", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Error)
            Return
        End Try

        ' Save a File
        tmpPath.Append("\" + transNum.ToString("000") + "_Image_" + If(objImageResult.GetGradation() = ImageType.IR, "IR_", "") + If(objImageResult.GetFace() = ScanSide.Back, "Back", "Front") + "." + strExtend)

        strFileName = tmpPath.ToString()

        ' A Nothing stream writes no file and shows no message.
        If (objImageResult.GetImageData() IsNot Nothing) Then
            ' Create a File
            Dim fStream As IO.FileStream
            Try
                ' FileMode.Create replaces any file of the same name, so a repeated transaction
                ' number overwrites the earlier image.
                fStream = New IO.FileStream(strFileName, IO.FileMode.Create)
            Catch
                ' Error Message Processing
                MessageBox.Show("Cannot create a file.", _
                                          "Fail to Create Folder", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
                Return
            End Try
            ' Write a File
            Dim bData(objImageResult.GetImageSize() - 1) As Byte

            ' The buffer is sized from GetImageSize, filled by a single Read call and written in
            ' full. The driver's stream is closed after the write, and the file is closed in
            ' Finally even when reading or writing throws.
            Try
                objImageResult.GetImageData().Read(bData, 0, bData.Length)
                fStream.Write(bData, 0, bData.Length)

                objImageResult.GetImageData().Close()
            Catch
                ' Error Message Processing
                MessageBox.Show("Cannot create a file.", _
                                          "Fail to Create File", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Finally
                ' Close a File
                fStream.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' For each slot, disposes the picture box's scaled image and its stored full-size bitmap, then
    ''' sets both to Nothing so the next Paint draws nothing there. A slot is cleared only when its
    ''' picture box currently holds an image; the stored bitmap is disposed under that same test,
    ''' since the Paint handlers keep the two paired.
    ''' </summary>
    Private Sub ClearImage()
        ' Clear Pre-Scan Image For Front Print Image
        If (stImage2Front.Image IsNot Nothing) Then
            stImage2Front.Image.Dispose()
            stImage2Front.Image = Nothing
            m_biImage2Front.Dispose()
            m_biImage2Front = Nothing
        End If

        ' Clear Pre-Scan Image For Back Print Image
        If (stImage2Back.Image IsNot Nothing) Then
            stImage2Back.Image.Dispose()
            stImage2Back.Image = Nothing
            m_biImage2Back.Dispose()
            m_biImage2Back = Nothing
        End If

        ' Clear Pre-Scan Image For Front Print Image
        If (stImage4RGBFront.Image IsNot Nothing) Then
            stImage4RGBFront.Image.Dispose()
            stImage4RGBFront.Image = Nothing
            m_biImage4RGBFront.Dispose()
            m_biImage4RGBFront = Nothing
        End If

        ' Clear Pre-Scan Image For Back Print Image
        If (stImage4RGBBack.Image IsNot Nothing) Then
            stImage4RGBBack.Image.Dispose()
            stImage4RGBBack.Image = Nothing
            m_biImage4RGBBack.Dispose()
            m_biImage4RGBBack = Nothing
        End If

        ' Clear Pre-Scan Image For Back Print Image
        If (stImage4IRBack.Image IsNot Nothing) Then
            stImage4IRBack.Image.Dispose()
            stImage4IRBack.Image = Nothing
            m_biImage4IrBack.Dispose()
            m_biImage4IrBack = Nothing
        End If

        ' Clear Pre-Scan Image For Front Print Image
        If (stImage4IRFront.Image IsNot Nothing) Then
            stImage4IRFront.Image.Dispose()
            stImage4IRFront.Image = Nothing
            m_biImage4IrFront.Dispose()
            m_biImage4IrFront = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Scales biImage to fit the picture box while keeping its aspect ratio, comparing the two
    ''' ratios by cross-multiplication instead of with fractions. A relatively taller bitmap fills
    ''' the box's height and has its width scaled; otherwise it fills the width and has its height
    ''' scaled, using integer division. Both bitmap dimensions must be non-zero.
    ''' </summary>
    Private Sub DrawImage(ByVal stImage As PictureBox, ByVal biImage As Bitmap)
        ' Draw Image
        Dim newHeight As Integer = 0
        Dim newWidth As Integer = 0

        ' Example: box 400x200 and bitmap 1200x500. 1200*200=240000 is not less than
        ' 400*500=200000, so width fills and height is 400*500\1200=166, giving 400x166. A 600x600
        ' bitmap gives 120000<240000, so height fills and width is 200*600\600=200.
        If ((biImage.Width * stImage.Height) < (stImage.Width * biImage.Height)) Then
            newWidth = (stImage.Height * biImage.Width) \ biImage.Height
            stImage.Image = New Bitmap(biImage, newWidth, stImage.Height)
        Else
            newHeight = (stImage.Width * biImage.Height) \ biImage.Width
            stImage.Image = New Bitmap(biImage, stImage.Width, newHeight)
        End If

    End Sub
    ''' <summary>
    ''' Writes the MICR result as key = value lines to ScanResult, in a file named by the
    ''' transaction number padded to three digits, for example 012.Micr.txt. On a worker thread it
    ''' re-posts itself first. A code other than success shows a dialog and writes nothing. The
    ''' StreamWriter replaces any existing file of that name.
    ''' </summary>
    Private Sub CallbackSaveMicrText(ByVal errResult As ErrorCode, ByVal cMicrResult As CMicrResult)
        '***** Note : Current Threading is not the Main Thread
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(CallbackFuncSaveMicrText, New Object() {errResult, cMicrResult})
            Return
        End If
        '*****

        Dim transNumber As Integer = cMicrResult.GetTransactionNumber()

        ' error handling
        If (errResult <> ErrorCode.SUCCESS) Then
            Call ShowErrorMessage(errResult)
            Return
        End If

        Dim tmpPath As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim strFileName As String = Nothing
        tmpPath.Append(System.IO.Directory.GetCurrentDirectory())
        tmpPath.Append("\ScanResult")

        strFileName = tmpPath.ToString()

        Try
            System.IO.Directory.CreateDirectory(strFileName)
        Catch
            ' Error Message Processing
            MessageBox.Show("Cannot create a folder.", _
                                      "Fail to Create Folder", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Error)
            Return
        End Try

        ' Save a File
        tmpPath.Append("\" + transNumber.ToString("000") + ".Micr.txt")
        strFileName = tmpPath.ToString()

        ' Write Transaction Information to File
        Dim sWriter As System.IO.StreamWriter
        Try
            ' The writer is opened in its own Try, so a failure to open returns before reaching
            ' the Finally that closes it.
            sWriter = New System.IO.StreamWriter(strFileName)
        Catch
            ' Error Message Processing
            MessageBox.Show("Cannot create a file.", _
                                      "Fail to Create File", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Error)
            Return
        End Try

        Try
            sWriter.WriteLine("# General Transaction Information:")

            ' General Information
            sWriter.WriteLine("TransactionNumber = " + transNumber.ToString())
            sWriter.WriteLine("")

            sWriter.WriteLine("# Magnetic Character Results:")

            ' Micr Reader Result Infomation
            sWriter.WriteLine("Status = " + cMicrResult.GetStatus().ToString())
            sWriter.WriteLine("Detail = " + cMicrResult.GetDetail().ToString())
            ' MicrResult uses GetErrorString, so the line reads like SUCCESS or ERR_MICR (-440)
            ' rather than a raw number.
            sWriter.WriteLine("MicrResult = " + Me.GetErrorString(cMicrResult.GetResult()))

            ' A field that comes back as Nothing is written as an empty value, so every key line is
            ' still present.
            sWriter.WriteLine("MicrString = " + If(cMicrResult.GetMicrStr() IsNot Nothing, cMicrResult.GetMicrStr(), ""))
            sWriter.WriteLine("MicrAccountNumber = " + If(cMicrResult.GetAccountNumber() IsNot Nothing, cMicrResult.GetAccountNumber(), ""))

            sWriter.WriteLine("MicrAmount        = " + If(cMicrResult.GetAmount() IsNot Nothing, cMicrResult.GetAmount(), ""))

            sWriter.WriteLine("MicrBankNumber    = " + If(cMicrResult.GetBankNumber() IsNot Nothing, cMicrResult.GetBankNumber(), ""))

            sWriter.WriteLine("MicrSerialNumber  = " + If(cMicrResult.GetSerialNumber() IsNot Nothing, cMicrResult.GetSerialNumber(), ""))
            sWriter.WriteLine("MicrEPC           = " + If(cMicrResult.GetEPC() IsNot Nothing, cMicrResult.GetEPC(), ""))

            sWriter.WriteLine("MicrTransitNumber = " + If(cMicrResult.GetTransitNumber() IsNot Nothing, cMicrResult.GetTransitNumber(), ""))

            ' Check type and country code are written through ToString without a Nothing test,
            ' unlike the string fields above.
            sWriter.WriteLine("MicrCheckType     = " + cMicrResult.GetCheckType().ToString())
            sWriter.WriteLine("MicrCountryCode     = " + cMicrResult.GetCountryCode().ToString())

            sWriter.WriteLine("MicrOnUSField = " + If(cMicrResult.GetOnUSField() IsNot Nothing, cMicrResult.GetOnUSField(), ""))

            sWriter.WriteLine("MicrAuxiliatyOnUSField = " + If(cMicrResult.GetAuxiliatyOnUSField() IsNot Nothing, cMicrResult.GetAuxiliatyOnUSField(), ""))
        Catch
            ' Error Message Processing
            MessageBox.Show("Cannot create a file.", _
                                      "Fail to Create File", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Error)
            ' Return inside Catch still runs Finally, so the writer is closed on the error path
            ' too.
            Return
        Finally
            sWriter.Close()
        End Try
    End Sub
#End Region

#Region "member variable"
    ''' <summary>
    ''' Signatures for the four form-side callbacks, so they can be passed to BeginInvoke with an
    ''' argument array. The image display delegate also carries bFourSheetScan.
    ''' </summary>
    Private Delegate Sub CallbackProcDisplayImage(ByVal errResult As ErrorCode, ByVal objImageResult As CImageResult, ByVal bFourSheetScan As Boolean)
    Private Delegate Sub CallbackProcDisplayMicrText(ByVal errResult As ErrorCode, ByVal objMicrResult As CMicrResult)
    Private Delegate Sub CallbackProcSaveImageData(ByVal errResult As ErrorCode, ByVal objImageResult As CImageResult)
    Private Delegate Sub CallbackProcSaveMicrText(ByVal errResult As ErrorCode, ByVal objMicrResult As CMicrResult)

    ''' <summary>
    ''' Assigned in InitializeDriver and Nothing until then, so the display and save paths depend on
    ''' initialization having finished.
    ''' </summary>
    Private CallbackFuncDisplayMicrText As CallbackProcDisplayMicrText = Nothing
    Private CallbackFuncSaveMicrText As CallbackProcSaveMicrText = Nothing
    Private CallbackFuncDisplayImageData As CallbackProcDisplayImage = Nothing
    Private CallbackFuncSaveImageData As CallbackProcSaveImageData = Nothing

    ''' <summary>
    ''' Driver callback delegates kept for the form's lifetime and passed to the driver's callback
    ''' registration methods.
    ''' </summary>
    Private CallbackFuncProcessError As CApp.CallbackProcProcessError = Nothing
    Private CallbackFuncImage As CApp.CallbackProcImage = Nothing
    Private CallbackFuncMicr As CApp.CallbackProcMicr = Nothing
    Private CallbackFuncCashierscheck As CApp.CallbackProcCashierscheck = Nothing
    Private CallbackFuncReceipt As CApp.CallbackProcReceipt = Nothing

    ''' <summary>
    ''' Set by btnScanCancel_Click on failure; read and cleared by ShowErrorMessage for
    ''' ERR_WITHOUT_CB.
    ''' </summary>
    Private m_bScanCancelError As Boolean = False   'Boolean variable for Canceling Scan
    ''' <summary>
    ''' btnScan sets 0 and btnPrint sets 2. UpdateImageData and CallbackProcImage read it.
    ''' </summary>
    Private m_byExecType As Byte = 0 ' 0x00:Scan , 0x02:Cashierscheck

    ''' <summary>
    ''' Full-size copies made by CallbackDisplayImageData. The Paint handlers scale from them and
    ''' ClearImage disposes them.
    ''' </summary>
    Private m_biImage2Front As Bitmap = Nothing  'Bitmap Data Front at 2-sheet Scan
    Private m_biImage2Back As Bitmap = Nothing   'Bitmap Data Back at 2-sheet Scan
    ''' <summary>
    ''' The RGB pair holds the gray-gradation images of the four-image layout, and the IR pair below
    ''' holds the IR ones.
    ''' </summary>
    Private m_biImage4RGBFront As Bitmap = Nothing   'Bitmap Data Front at 4-sheet Scan
    Private m_biImage4RGBBack As Bitmap = Nothing    'Bitmap Data Back at 4-sheet Scan
    Private m_biImage4IrFront As Bitmap = Nothing    'Bitmap Data Front at 4-sheet Scan
    Private m_biImage4IrBack As Bitmap = Nothing     'Bitmap Data Back at 4-sheet Scan


#End Region
End Class
