Imports Part002 = TM_S9000SampleStep5.TM_S9000Sample

''' <summary>
''' Part 002's jobs, each run from its window as Program opens it, against a device folder.
''' </summary>
Public Class Part002Tests

    ''' <summary>
    ''' Every test in this class opens Part 002's form through here. A Nothing result is what the
    ''' tests treat as a start that did not get through.
    ''' </summary>
    Private Shared Function OpenWindow() As Form
        Return Harness.Open(New Part002.TMS9000SampleForm())
    End Function

    <Fact>
    Public Sub StartWithoutDeviceRetriesOnOkAndClosesOnCancel()
        Using objHarness As New Harness
            ' The device folder is pointed at the path the harness gives for "missing", so the
            ' first start is expected to fail with the no-printer dialog.
            Environment.SetEnvironmentVariable("MFDEVICE_DIR", objHarness.DeviceFile("missing"))
            Harness.RunUi(Sub()
                              ' Cancelling the no-printer dialog must end the start with Nothing
                              ' after exactly one such dialog.
                              objHarness.Answer = Function(strCaption) "Cancel"
                              Assert.Null(OpenWindow())
                              Assert.Equal(1, objHarness.DialogCount("ERR_NO_PRINTER (-30)"))

                              ' OK retries: the device is there by then.
                              objHarness.Answer = Function(strCaption)
                                                      Environment.SetEnvironmentVariable("MFDEVICE_DIR", objHarness.DeviceDir)
                                                      Return "OK"
                                                  End Function
                              Dim objForm As Form = OpenWindow()
                              Assert.NotNull(objForm)
                              ' The count carries over both starts: one dialog from the cancelled
                              ' start, then one from this start before the OK retry succeeded.
                              Assert.Equal(2, objHarness.DialogCount("ERR_NO_PRINTER (-30)"))
                              objForm.Close()
                          End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ScanCheckShowsMicrAndImagesAndSavesThem()
        Using objHarness As New Harness
            ' This MICR line includes an amount field, and the text box must show the whole line
            ' unchanged.
            objHarness.AddDocument("check", "t123456780t 9876543210o 0123 a0000012500a")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnScan")
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.ResultFile("001_Image_Back.jpg"))))
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage2Back").Image IsNot Nothing))
                              Assert.Equal("t123456780t 9876543210o 0123 a0000012500a", Harness.Find(Of TextBox)(objForm, "edtMicrText").Text)
                              ' Here the front picture and front file are checked while the window
                              ' is still open, after the back file has appeared.
                              Assert.NotNull(Harness.Find(Of PictureBox)(objForm, "stImage2Front").Image)
                              Assert.True(File.Exists(objHarness.ResultFile("001_Image_Front.jpg")))
                              ' A fed document lands in the pocket folder with a numbered prefix,
                              ' so the first document is saved as 001_.
                              Assert.True(File.Exists(objHarness.DeviceFile("pocket/001_check.front.png")))
                              objForm.Close()
                          End Sub)
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub ScanCheckWithoutMicrLineShowsMicrNoData()
        Using objHarness As New Harness
            ' A check document with no MICR line at all.
            objHarness.AddDocument("check")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnScan")
                              ' When there is no MICR data, the error name goes into the MICR box
                              ' instead of a dialog, which is why Dialogs must still be empty at
                              ' the end.
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of TextBox)(objForm, "edtMicrText").Text = "ERR_MICR_NODATA(-1040)"))
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage2Back").Image IsNot Nothing))
                              objForm.Close()
                          End Sub)
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub ConfigurationReachesTheDriverAndCancelChangesNothing()
        Using objHarness As New Harness
            ' The asserts at the end trace this line: 000777 between the o marks is the serial and
            ' 4 is the EPC. 091000019 between the t marks is the transit, 1234567890 before the
            ' next o is the account, and 0000012500 between the a marks is the amount.
            objHarness.AddDocument("check", "o000777o 4t091000019t 1234567890o a0000012500a")
            Dim bReopenedRGBIR As Boolean = False
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              objHarness.Configure = Sub(objDialog)
                                                         ' PerformClick runs the button's handler, and after
                                                         ' OK the RGB+IR boxes replace the plain front box.
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioICRGBIR").PerformClick()
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioCDRBW").Checked = True
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioCDIBW").Checked = True
                                                         Harness.Find(Of CheckBox)(objDialog, "btnCheckMISaveFile").Checked = True
                                                         Harness.Click(objDialog, "btnOK")
                                                     End Sub
                              Harness.Click(objForm, "btnConfig")
                              Assert.True(Harness.Find(Of PictureBox)(objForm, "stImage4IRFront").Visible)
                              Assert.False(Harness.Find(Of PictureBox)(objForm, "stImage2Front").Visible)

                              Harness.Click(objForm, "btnScan")
                              ' With these settings the saved images are .tif files, where the
                              ' plain scan in this file writes .jpg. The IR back image appears
                              ' both as a file and in its picture box.
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.ResultFile("001_Image_IR_Back.tif"))))
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage4IRBack").Image IsNot Nothing))
                              Assert.NotNull(Harness.Find(Of PictureBox)(objForm, "stImage4RGBFront").Image)
                              Assert.True(File.Exists(objHarness.ResultFile("001_Image_Front.tif")))

                              ' Cancel: the dialog shows what OK sent, and leaves it as it was.
                              objHarness.Configure = Sub(objDialog)
                                                         ' Records whether the reopened dialog still shows
                                                         ' the RGB+IR choice that OK sent. The value is
                                                         ' asserted after RunUi returns.
                                                         bReopenedRGBIR = Harness.Find(Of RadioButton)(objDialog, "btnRadioICRGBIR").Checked
                                                         ' IR-only is clicked, which runs its handler, and
                                                         ' then the dialog is cancelled. The IR front box
                                                         ' must still be visible afterwards, so Cancel has to
                                                         ' leave the layout as OK set it.
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioICIR").PerformClick()
                                                         Harness.Click(objDialog, "btnCancel")
                                                     End Sub
                              Harness.Click(objForm, "btnConfig")
                              Assert.True(Harness.Find(Of PictureBox)(objForm, "stImage4IRFront").Visible)
                              objForm.Close()
                          End Sub)
            Assert.True(bReopenedRGBIR)
            Dim strMicr As String = File.ReadAllText(objHarness.ResultFile("001.Micr.txt"))
            Assert.Contains("MicrTransitNumber = 091000019", strMicr)
            Assert.Contains("MicrAccountNumber = 1234567890", strMicr)
            Assert.Contains("MicrSerialNumber  = 000777", strMicr)
            Assert.Contains("MicrAmount        = 0000012500", strMicr)
            Assert.Contains("MicrEPC           = 4", strMicr)
            ' The check type of this line must come out as business, where the line in Part 001's
            ' test came out as personal.
            Assert.Contains("MicrCheckType     = CHECK_TYPE_BUSINESS", strMicr)
        End Using
    End Sub

    <Fact>
    Public Sub ScanCardGivesImagesOnly()
        CommonJobs.ScanCardGivesImagesOnly(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub CancelStopsAWaitingScanAndIsRefusedWhenIdle()
        CommonJobs.CancelStopsAWaitingScanAndIsRefusedWhenIdle(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub MicrCleaningFeedsASheetOrReportsTheTimeout()
        CommonJobs.MicrCleaningFeedsASheetOrReportsTheTimeout(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub PrintOnCutSheetCarriesTheReceipt()
        Using objHarness As New Harness
            ' A single cut sheet is queued for the print job.
            objHarness.AddDocument("sheet")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnPrint")
                              ' The test polls for the sheet's back image in the pocket, and only
                              ' then closes the window.
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.DeviceFile("pocket/001_sheet.back.png"))))
                              objForm.Close()
                          End Sub)
            ' The receipt is printed on the front of the sheet only. The back must stay clean.
            Assert.True(Harness.HasPrint(objHarness.DeviceFile("pocket/001_sheet.front.png")))
            Assert.False(Harness.HasPrint(objHarness.DeviceFile("pocket/001_sheet.back.png")))
        End Using
    End Sub

    <Fact>
    Public Sub PrintCashiersChecksByQuantityAndPreviewsTheScan()
        Using objHarness As New Harness
            ' Two checks are queued. With the quantity set to 2, each is printed once, in order,
            ' and lands as 001_check1 and 002_check2.
            objHarness.AddDocument("check1")
            objHarness.AddDocument("check2")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              objHarness.Configure = Sub(objDialog)
                                                         ' The test relies on index 1 being the station for
                                                         ' these checks. It also sets the quantity to 2 and
                                                         ' turns on scanning after printing.
                                                         Harness.Find(Of ComboBox)(objDialog, "cmbPrintStation").SelectedIndex = 1
                                                         Harness.Find(Of NumericUpDown)(objDialog, "udPrintingNumber").Value = 2
                                                         Harness.Find(Of CheckBox)(objDialog, "btnCheckScanning").Checked = True
                                                         Harness.Click(objDialog, "btnOK")
                                                     End Sub
                              Harness.Click(objForm, "btnConfig")
                              Harness.Click(objForm, "btnPrint")
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.DeviceFile("pocket/002_check2.back.png"))))
                              ' With scanning on, the front picture must be filled after the
                              ' checks have been printed.
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage2Front").Image IsNot Nothing))
                              objForm.Close()
                          End Sub)
            Assert.True(Harness.HasPrint(objHarness.DeviceFile("pocket/001_check1.front.png")))
            Assert.True(Harness.HasPrint(objHarness.DeviceFile("pocket/002_check2.front.png")))
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub PrintOnRollPaperOnlyWhenTheDeviceHasIt()
        Using objHarness As New Harness
            ' This is set inside the dialog callback and read after RunUi has returned.
            Dim nStations As Integer = 0
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              objHarness.Configure = Sub(objDialog)
                                                         ' Index 2 is the roll-paper station. The test
                                                         ' expects it to exist only while the device reports
                                                         ' roll paper.
                                                         Harness.Find(Of ComboBox)(objDialog, "cmbPrintStation").SelectedIndex = 2
                                                         Harness.Click(objDialog, "btnOK")
                                                     End Sub
                              Harness.Click(objForm, "btnConfig")
                              Harness.Click(objForm, "btnPrint")
                              ' The roll print is checked at once with File.Exists, without
                              ' WaitFor.
                              Assert.True(File.Exists(objHarness.DeviceFile("roll/001_roll.png")))

                              ' After this device setting, the next print must raise exactly one
                              ' "Roll Paper Empty" dialog and must write no 002 roll file.
                              objHarness.SetDevice("Status=4096")
                              Harness.Click(objForm, "btnPrint")
                              Assert.Equal(1, objHarness.DialogCount("Roll Paper Empty"))
                              Assert.False(File.Exists(objHarness.DeviceFile("roll/002_roll.png")))
                              objForm.Close()

                              ' With RollPaper=0 the device reports no roll paper. A new window
                              ' must then offer only two stations, so index 2 is gone.
                              objHarness.SetDevice("RollPaper=0")
                              objForm = OpenWindow()
                              objHarness.Configure = Sub(objDialog)
                                                         ' Only counts the combo's items, then cancels so no
                                                         ' setting changes.
                                                         nStations = Harness.Find(Of ComboBox)(objDialog, "cmbPrintStation").Items.Count
                                                         Harness.Click(objDialog, "btnCancel")
                                                     End Sub
                              Harness.Click(objForm, "btnConfig")
                              objForm.Close()
                          End Sub)
            Assert.True(Harness.HasPrint(objHarness.DeviceFile("roll/001_roll.png")))
            Assert.Equal(2, nStations)
        End Using
    End Sub

    <Fact>
    Public Sub PrintIsRefusedWithCoverOpenOrLowInk()
        Using objHarness As New Harness
            objHarness.AddDocument("sheet")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              ' Each device setting is changed just before its print click. The
                              ' two refusals must raise their dialogs in this order, one per
                              ' click.
                              objHarness.SetDevice("Status=32")
                              Harness.Click(objForm, "btnPrint")
                              objHarness.SetDevice("InkStatus=1")
                              Harness.Click(objForm, "btnPrint")
                              objForm.Close()
                          End Sub)
            Assert.Equal({"Cover Open", "Replace ink cartridge"}, objHarness.Dialogs.ConvertAll(Function(strDialog) strDialog.Split("|"c)(0)).ToArray())
            ' The sheet is still in the feeder folder, so neither refused print fed it.
            Assert.True(File.Exists(objHarness.DeviceFile("feeder/sheet.png")))
        End Using
    End Sub

    <Fact>
    Public Sub DeviceErrorDialogsRepeatUntilClearedThenScanningWorks()
        ' A shared job, run against Part 002's form.
        CommonJobs.DeviceErrorDialogsRepeatUntilClearedThenScanningWorks(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        CommonJobs.ExitClosesTheWindow(AddressOf OpenWindow)
    End Sub

End Class
