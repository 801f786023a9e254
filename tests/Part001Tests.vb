Imports Part001 = TM_S9000SampleStep4.TM_S9000Sample

''' <summary>
''' Part 001's jobs, each run from its window as its Program opens it, against a device folder.
''' </summary>
Public Class Part001Tests

    Private Shared Function OpenWindow() As Form
        Return Harness.Open(New Part001.TMS9000SampleForm())
    End Function

    Private Shared Function BesideExe(ByVal strName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strName)
    End Function

    ''' <summary>
    ''' Opens the window with one endorsement file changed; the file is put back afterwards.
    ''' </summary>
    Private Shared Function OpenWithout(ByVal strName As String, ByVal abyContent() As Byte) As Form
        File.Move(BesideExe(strName), BesideExe(strName & ".kept"))
        Try
            If abyContent IsNot Nothing Then
                File.WriteAllBytes(BesideExe(strName), abyContent)
            End If
            ' The window opens while the file is altered. Its result is handed back only after the
            ' Finally has put the original back, so each later start in the same test sees the
            ' real file.
            Return OpenWindow()
        Finally
            ' Removes whatever now stands under the name, which is either the written bytes or
            ' nothing. File.Delete does not throw for a missing file, so the Nothing case reaches
            ' the Move that restores the original.
            File.Delete(BesideExe(strName))
            File.Move(BesideExe(strName & ".kept"), BesideExe(strName))
        End Try
    End Function

    ''' <summary>
    ''' This only installs the callback that runs on the configuration dialog, and nothing happens
    ''' until a test clicks btnConfig. strType names the print-type radio button to check. The two
    ''' flags set text and image printing before OK is clicked.
    ''' </summary>
    Private Shared Sub ConfigureEndorsement(ByVal objHarness As Harness, ByVal strType As String, ByVal bText As Boolean, ByVal bImage As Boolean)
        objHarness.Configure = Sub(objDialog)
                                   Harness.Find(Of RadioButton)(objDialog, strType).Checked = True
                                   Harness.Find(Of CheckBox)(objDialog, "btnCheckENPrintText").Checked = bText
                                   Harness.Find(Of CheckBox)(objDialog, "btnCheckENPrintImage").Checked = bImage
                                   Harness.Click(objDialog, "btnOK")
                               End Sub
    End Sub

    <Fact>
    Public Sub StartNeedsTheEndorsementFilesAndTheDevice()
        Using objHarness As New Harness
            Harness.RunUi(Sub()
                              ' Two starts fail because a file is missing. Each is expected to
                              ' give Nothing, and the dialog each one raises is checked in order
                              ' at the end of the test.
                              Assert.Null(OpenWithout("Endorse.ini", Nothing))
                              Assert.Null(OpenWithout("Endorse.bmp", Nothing))
                              ' The Endorse.bmp here holds only five bytes, so the file exists and
                              ' opens. The test expects the read to fail with
                              ' ERR_IMAGE_FILEREAD(-290), not the open error.
                              Assert.Null(OpenWithout("Endorse.bmp", New Byte() {66, 77, 1, 2, 3}))
                              ' The device folder variable is cleared and the answer is set to
                              ' Cancel. The start is expected to show the no-printer dialog once
                              ' and give up rather than retry.
                              Environment.SetEnvironmentVariable("MFDEVICE_DIR", Nothing)
                              objHarness.Answer = Function(strCaption) "Cancel"
                              Assert.Null(OpenWindow())
                          End Sub)
            ' Each entry holds a caption, then a bar, then the text. Splitting on the bar keeps
            ' the caption. The captions must match exactly, including the space that some have
            ' before the bracket and others lack, and they must come in the same order as the four
            ' starts above.
            Assert.Equal({"ERR_NOT_FOUND (-220)", "ERR_IMAGE_FILEOPEN(-230)", "ERR_IMAGE_FILEREAD(-290)", "ERR_NO_PRINTER (-30)"},
                         objHarness.Dialogs.ConvertAll(Function(strDialog) strDialog.Split("|"c)(0)).ToArray())
            ' Index 3 is the fourth dialog, the no-printer one raised by the cancelled start, and
            ' its message text is checked as well.
            Assert.StartsWith("ERR_NO_PRINTER (-30)|Cannot communicate with the scanner.", objHarness.Dialogs(3))
        End Using
    End Sub

    <Fact>
    Public Sub ScanCheckShowsMicrAndImages()
        Using objHarness As New Harness
            ' A single check carrying this MICR line. The same string must come back unchanged in
            ' edtMicrText.
            objHarness.AddDocument("check", "t123456780t 9876543210o 0123")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnScan")
                              ' The scan finishes after the click returns, so the test polls for
                              ' the back image file and the back picture before it reads the MICR
                              ' text. The front file is only checked after the window has closed.
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.ResultFile("001_Image_Back.jpg"))))
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage2Back").Image IsNot Nothing))
                              Assert.Equal("t123456780t 9876543210o 0123", Harness.Find(Of TextBox)(objForm, "edtMicrText").Text)
                              objForm.Close()
                          End Sub)
            Assert.True(File.Exists(objHarness.ResultFile("001_Image_Front.jpg")))
            ' No endorsement is configured in this test, so the physical back of the check in the
            ' pocket folder must show no print.
            Assert.False(Harness.HasPrint(objHarness.DeviceFile("pocket/001_check.back.png")))
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub ScanCardGivesImagesOnly()
        ' These jobs have the same steps in both parts, so they live in CommonJobs. Each is given
        ' this part's OpenWindow so that it drives Part 001's form.
        CommonJobs.ScanCardGivesImagesOnly(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub CancelStopsAWaitingScanAndIsRefusedWhenIdle()
        CommonJobs.CancelStopsAWaitingScanAndIsRefusedWhenIdle(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub ConfigurationReachesTheDriverAndCancelChangesNothing()
        Using objHarness As New Harness
            objHarness.AddDocument("check", "t091000019t 1234567890o 0456 a0000001000a")
            ' Receives the Checked state of five controls each time the dialog is reopened. The
            ' two reopenings below give the 10 values asserted at the end.
            Dim abReopened As New List(Of Boolean)
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              objHarness.Configure = Sub(objDialog)
                                                         ' PerformClick is used rather than setting Checked,
                                                         ' so the radio button's click handler runs. The IR
                                                         ' front box is expected to be visible as soon as OK
                                                         ' returns.
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioICRGBIR").PerformClick()
                                                         Harness.Find(Of CheckBox)(objDialog, "btnCheckMISaveFile").Checked = True
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioPMDataWaiting").Checked = True
                                                         Harness.Find(Of CheckBox)(objDialog, "btnCheckENPrnDataReceiveCancel").Checked = True
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioPTElectronic").Checked = True
                                                         Harness.Find(Of CheckBox)(objDialog, "btnCheckENPrintText").Checked = True
                                                         Harness.Click(objDialog, "btnOK")
                                                     End Sub
                              Harness.Click(objForm, "btnConfig")
                              ' The RGB+IR choice must change the layout at the OK click, before
                              ' any scan has run.
                              Assert.True(Harness.Find(Of PictureBox)(objForm, "stImage4IRFront").Visible)
                              Harness.Click(objForm, "btnScan")
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage4IRBack").Image IsNot Nothing))
                              ' Because btnCheckMISaveFile was checked, the test waits for
                              ' 001.Micr.txt. Its check type is read once the window has closed.
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.ResultFile("001.Micr.txt"))))

                              ' The dialog is reopened and cancelled twice. The first time the
                              ' physical print type is picked before Cancel, and the second time
                              ' nothing is changed. Both reopenings must still show every setting
                              ' that OK sent.
                              For Each strCancelWith As String In {"btnRadioPTPhysical", ""}
                                  ' A local copy is what the callback captures. The callback runs
                                  ' during this pass's btnConfig click.
                                  Dim strChange As String = strCancelWith
                                  objHarness.Configure = Sub(objDialog)
                                                             For Each strName As String In {"btnRadioICRGBIR", "btnRadioPMDataWaiting", "btnCheckENPrnDataReceiveCancel", "btnRadioPTElectronic", "btnCheckENPrintText"}
                                                                 ' searchAllChildren True reaches controls inside
                                                                 ' containers, and index (0) throws if the name is
                                                                 ' not found. Radio buttons and check boxes are read
                                                                 ' alike, through reflection on their Checked
                                                                 ' property.
                                                                 Dim objControl As Control = objDialog.Controls.Find(strName, True)(0)
                                                                 abReopened.Add(CBool(objControl.GetType().GetProperty("Checked").GetValue(objControl, Nothing)))
                                                             Next
                                                             ' An empty name marks the second pass, which cancels
                                                             ' without touching anything.
                                                             If strChange <> "" Then
                                                                 Harness.Find(Of RadioButton)(objDialog, strChange).Checked = True
                                                             End If
                                                             Harness.Click(objDialog, "btnCancel")
                                                         End Sub
                                  Harness.Click(objForm, "btnConfig")
                              Next
                              objForm.Close()
                          End Sub)
            Assert.Equal(10, abReopened.Count)
            Assert.DoesNotContain(False, abReopened)
            ' The MICR line given above must be classed as a personal check.
            Assert.Contains("MicrCheckType     = CHECK_TYPE_PERSONAL", File.ReadAllText(objHarness.ResultFile("001.Micr.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub PhysicalEndorsementPrintsOnTheChecksBack()
        Using objHarness As New Harness
            objHarness.AddDocument("check", "t123456780t 1o")
            ' This is registered before the window opens but only runs at the btnConfig click
            ' below. It picks physical printing with both text and image.
            ConfigureEndorsement(objHarness, "btnRadioPTPhysical", True, True)
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnConfig")
                              Harness.Click(objForm, "btnScan")
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.ResultFile("001_Image_Back.jpg"))))
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage2Back").Image IsNot Nothing))
                              objForm.Close()
                          End Sub)
            ' Physical endorsement marks the paper, so both the device's pocket image and the
            ' saved back image carry print, while the front image stays unmarked.
            Assert.True(Harness.HasPrint(objHarness.DeviceFile("pocket/001_check.back.png")))
            Assert.True(Harness.HasPrint(objHarness.ResultFile("001_Image_Back.jpg")))
            Assert.False(Harness.HasPrint(objHarness.ResultFile("001_Image_Front.jpg")))
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub ElectronicEndorsementMarksTheBackImageOnly()
        Using objHarness As New Harness
            objHarness.AddDocument("check", "t123456780t 1o")
            ' This time electronic endorsement is chosen, with text only.
            ConfigureEndorsement(objHarness, "btnRadioPTElectronic", True, False)
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnConfig")
                              Harness.Click(objForm, "btnScan")
                              Assert.True(Harness.WaitFor(Function() File.Exists(objHarness.ResultFile("001_Image_Back.jpg"))))
                              objForm.Close()
                          End Sub)
            ' Only the saved back image is marked. The check's back in the pocket stays clean,
            ' unlike in the physical case.
            Assert.True(Harness.HasPrint(objHarness.ResultFile("001_Image_Back.jpg")))
            Assert.False(Harness.HasPrint(objHarness.DeviceFile("pocket/001_check.back.png")))
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub MicrCleaningFeedsASheetOrReportsTheTimeout()
        ' A shared job, run against Part 001's form.
        CommonJobs.MicrCleaningFeedsASheetOrReportsTheTimeout(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub DeviceErrorDialogsRepeatUntilClearedThenScanningWorks()
        CommonJobs.DeviceErrorDialogsRepeatUntilClearedThenScanningWorks(AddressOf OpenWindow)
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        CommonJobs.ExitClosesTheWindow(AddressOf OpenWindow)
    End Sub

End Class
