''' <summary>
''' The jobs that both parts' windows do alike, run against the window that OpenWindow opens.
''' </summary>
Public Class CommonJobs

    ''' <summary>
    ''' Configure has to be set before btnConfig is clicked, because the harness watcher runs it on
    ''' the configuration dialog once that dialog is visible. Here it picks the card option and
    ''' confirms, so the scan that follows should fill the back image and leave the MICR text empty.
    ''' </summary>
    Public Shared Sub ScanCardGivesImagesOnly(ByVal OpenWindow As Func(Of Form))
        Using objHarness As New Harness
            objHarness.AddDocument("card")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              objHarness.Configure = Sub(objDialog)
                                                         Harness.Find(Of RadioButton)(objDialog, "btnRadioSMCard").PerformClick()
                                                         Harness.Click(objDialog, "btnOK")
                                                     End Sub
                              Harness.Click(objForm, "btnConfig")
                              Harness.Click(objForm, "btnScan")
                              ' The scan finishes asynchronously, so the back image is polled for,
                              ' with messages pumped for up to 20 seconds, rather than checked at
                              ' once.
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of PictureBox)(objForm, "stImage2Back").Image IsNot Nothing))
                              Assert.Equal("", Harness.Find(Of TextBox)(objForm, "edtMicrText").Text)
                              objForm.Close()
                          End Sub)
            ' Dialogs is checked after RunUi returns, so a message box shown at any point in the
            ' run fails the test.
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    Public Shared Sub CancelStopsAWaitingScanAndIsRefusedWhenIdle(ByVal OpenWindow As Func(Of Form))
        Using objHarness As New Harness
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnScanCancel")
                              ' Click returns only after the modal box has been answered, and the
                              ' watcher records it before pressing its button, so Dialogs(0)
                              ' already holds this first message.
                              Assert.StartsWith("ERR_WITHOUT_CB (-130)|The scanner is not in operation.", objHarness.Dialogs(0))
                              ' No document was added, so the scan waits on an empty feeder;
                              ' cancelling it should give exactly one ERR_ABORT dialog.
                              Harness.Click(objForm, "btnScan")
                              Harness.Click(objForm, "btnScanCancel")
                              Assert.True(Harness.WaitFor(Function() objHarness.DialogCount("ERR_ABORT (-430)") = 1))
                              objForm.Close()
                          End Sub)
        End Using
    End Sub

    Public Shared Sub DeviceErrorDialogsRepeatUntilClearedThenScanningWorks(ByVal OpenWindow As Func(Of Form))
        Using objHarness As New Harness
            objHarness.AddDocument("check", "t123456780t 1o")
            ' The device is put right while the second dialog of each kind is open.
            objHarness.Answer = Function(strCaption)
                                    If objHarness.DialogCount(strCaption) = 2 Then
                                        objHarness.SetDevice("Status=0")
                                    End If
                                    Return "OK"
                                End Function
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              objHarness.SetDevice("Status=32")
                              Harness.Click(objForm, "btnScan")
                              ' WaitForDialogs also waits until no box is open, plus a further
                              ' second, so the next SetDevice does not race the retry.
                              Assert.True(objHarness.WaitForDialogs("Cover Open", 2))
                              objHarness.SetDevice("Status=262144")
                              Harness.Click(objForm, "btnScan")
                              Assert.True(objHarness.WaitForDialogs("Paper Jam Error", 2))
                              ' Status=0 was set during the second Paper Jam dialog, so this scan
                              ' should read the document's MICR line into the text box.
                              Harness.Click(objForm, "btnScan")
                              Assert.True(Harness.WaitFor(Function() Harness.Find(Of TextBox)(objForm, "edtMicrText").Text = "t123456780t 1o"))
                              objForm.Close()
                          End Sub)
            ' Four dialogs: two with "Cover Open" and two with "Paper Jam Error".
            Assert.Equal(4, objHarness.Dialogs.Count)
        End Using
    End Sub

    Public Shared Sub ExitClosesTheWindow(ByVal OpenWindow As Func(Of Form))
        Using objHarness As New Harness
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnExit")
                              ' Exit closes the window within the click, so IsDisposed can be
                              ' checked without waiting.
                              Assert.True(objForm.IsDisposed)
                          End Sub)
            Assert.Empty(objHarness.Dialogs)
        End Using
    End Sub

    Public Shared Sub MicrCleaningFeedsASheetOrReportsTheTimeout(ByVal OpenWindow As Func(Of Form))
        Using objHarness As New Harness
            objHarness.AddDocument("cleaning")
            ' The first cleaning uses up the only feeder sheet, which is expected to land in the
            ' device's pocket folder. The second finds the feeder empty and, with this Timeout
            ' setting, should report ERR_PAPERINSERT_TIMEOUT once.
            objHarness.SetDevice("Timeout=1")
            Harness.RunUi(Sub()
                              Dim objForm As Form = OpenWindow()
                              Harness.Click(objForm, "btnMicrCleaning")
                              Assert.True(File.Exists(objHarness.DeviceFile("pocket/001_cleaning.front.png")))
                              Assert.Empty(objHarness.Dialogs)
                              Harness.Click(objForm, "btnMicrCleaning")
                              Assert.Equal(1, objHarness.DialogCount("ERR_PAPERINSERT_TIMEOUT (-300)"))
                              objForm.Close()
                          End Sub)
        End Using
    End Sub

End Class
