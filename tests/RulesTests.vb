Imports com.epson.bank.driver
Imports System.Threading

''' <summary>
''' The rules that the jobs rest on, at CApp's level, where a dialog would otherwise block.
''' </summary>
Public Class RulesTests

    ''' <summary>
    ''' Checks that CApp hands out fixed starting scan values, and that each of the five parameter
    ''' objects comes back exactly as its Set call stored it.
    ''' </summary>
    <Fact>
    Public Sub ParametersStartAsTheDialogsDefaultsAndComeBackAsSet()
        Dim objApp As New CApp
        Dim objScan As New CScanParam
        ' GetScanParam overwrites the ADF set here, so the getter fills every field rather than
        ' keeping the caller's values; the expected starting values are MPAB, GRAY, 24, 8 and 200
        ' dpi.
        objScan.SetScanMedia(ScanUnit.ADF)
        objApp.GetScanParam(objScan)
        Assert.Equal({CInt(ScanUnit.MPAB), CInt(ImageTypeOption.GRAY), 24, 8, 200},
                     {CInt(objScan.GetScanMedia()), CInt(objScan.GetImageChannel()), CInt(objScan.GetRGBColorDepth()), CInt(objScan.GetIRColorDepth()), CInt(objScan.GetResolution())})

        objScan.SetScanMedia(ScanUnit.ADF)
        objScan.SetImageChannel(ImageTypeOption.GRAY_CALIBRATION_IR)
        ' COLOR_2GRAY is read back below as 1 and DPI600 as 600, so the array compares the enums
        ' by their numeric values.
        objScan.SetRGBColorDepth(ColorDepth.COLOR_2GRAY)
        objScan.SetIRColorDepth(ColorDepth.COLOR_2GRAY)
        objScan.SetResolution(MfScanDpi.DPI600)
        objApp.SetScanParam(objScan)
        Dim objMicr As New CMicrParam
        objMicr.SetFont(MfMicrFont.CMC7)
        objMicr.SetParsing(True)
        objMicr.SetClearSpace(True)
        objApp.SetMicrParam(objMicr)
        Dim objPrint As New CPrintParam
        objPrint.SetAfterScanning(ScanEnable.ENABLE)
        objPrint.SetPrintingNumber(3)
        objApp.SetPrintParam(objPrint)
        Dim objEndorse As New CEndorseParam
        objEndorse.SetEndorseType(PrintingStation.PRINT_STAPLE)
        objEndorse.SetPrintText(True)
        objEndorse.SetPrintImage(True)
        objApp.SetEndorseParam(objEndorse)
        Dim objOption As New COptionParam
        objOption.SetEndorsePrintMode(MfEndorsePrintMode.PRINT_MODE_SPEED_PRIO)
        objOption.SetPrnDataUnreceiveCancel(MfCancel.CANCEL_ON)
        objApp.SetOptionParam(objOption)

        ' New objects are read back, so the asserts see only what CApp holds and not values left
        ' in the local objects.
        objScan = New CScanParam
        objApp.GetScanParam(objScan)
        Assert.Equal({CInt(ScanUnit.ADF), CInt(ImageTypeOption.GRAY_CALIBRATION_IR), 1, 1, 600},
                     {CInt(objScan.GetScanMedia()), CInt(objScan.GetImageChannel()), CInt(objScan.GetRGBColorDepth()), CInt(objScan.GetIRColorDepth()), CInt(objScan.GetResolution())})
        objMicr = New CMicrParam
        objApp.GetMicrParam(objMicr)
        Assert.Equal(MfMicrFont.CMC7, objMicr.GetFont())
        Assert.True(objMicr.GetParsing() AndAlso objMicr.GetClearSpace())
        objPrint = New CPrintParam
        objApp.GetPrintParam(objPrint)
        Assert.Equal(ScanEnable.ENABLE, objPrint.GetAfterScanning())
        ' GetPrintingNumber returns a Byte, so the expected value is CByte(3).
        Assert.Equal(CByte(3), objPrint.GetPrintingNumber())
        objEndorse = New CEndorseParam
        objApp.GetEndorseParam(objEndorse)
        Assert.Equal(PrintingStation.PRINT_STAPLE, objEndorse.GetEndorseType())
        Assert.True(objEndorse.GetPrintText() AndAlso objEndorse.GetPrintImage())
        objOption = New COptionParam
        objApp.GetOptionParam(objOption)
        Assert.Equal(MfEndorsePrintMode.PRINT_MODE_SPEED_PRIO, objOption.GetEndorsePrintMode())
        Assert.Equal(MfCancel.CANCEL_ON, objOption.GetPrnDataUnreceiveCancel())
    End Sub

    ''' <summary>
    ''' Scans once with E13B and once with CMC7, then inspects the MICR results in the order the
    ''' callback collected them.
    ''' </summary>
    <Fact>
    Public Sub MicrLineIsSplitWithParsingOnAndE13BOnly()
        Using objHarness As New Harness
            ' The first line has every field, separated by spaces; the second stops after the
            ' on-us field.
            objHarness.AddDocument("a", "t091000019t 1234567890o 0456 a0000001000a")
            objHarness.AddDocument("b", "t091000019t 1234567890o")
            Dim objApp As New CApp
            Assert.Equal(ErrorCode.SUCCESS, objApp.InitDevice())
            Dim objResults As New List(Of CMicrResult)
            Dim objDone As New AutoResetEvent(False)
            ' An empty error callback, so errors do not stop this test.
            objApp.SetProcessErrorCallback(Sub(eError) Return)
            ' Each MICR event fetches its result at once and appends it, so objResults keeps scan
            ' order.
            objApp.SetMicrCallback(Sub()
                                       Dim objResult As New CMicrResult
                                       objApp.GetMicr(objResult)
                                       objResults.Add(objResult)
                                   End Sub)
            ' The image callback ends a scan; the loop waits on it for up to 10 seconds before
            ' starting the next ScanCheck.
            objApp.SetImageCallback(Sub() objDone.Set())
            Dim objMicr As New CMicrParam
            For Each eFont As MfMicrFont In {MfMicrFont.E13B, MfMicrFont.CMC7}
                objMicr.SetFont(eFont)
                objMicr.SetParsing(True)
                ' Clear-space is on only for E13B, so the two passes differ in both font and
                ' spacing.
                objMicr.SetClearSpace(eFont = MfMicrFont.E13B)
                objApp.SetMicrParam(objMicr)
                Assert.Equal(ErrorCode.SUCCESS, objApp.ScanCheck())
                Assert.True(objDone.WaitOne(10000))
            Next
            objApp.ExitDevice()

            ' Trace of the first result: the spaces are removed, transit "091000019" gives bank
            ' number "09100001" (its first eight digits), the on-us field "1234567890" is also the
            ' account number, and "0456" and "0000001000" become serial number and amount.
            Dim objPersonal As CMicrResult = objResults(0)
            Assert.Equal("t091000019t1234567890o0456a0000001000a", objPersonal.GetMicrStr())
            Assert.Equal({"091000019", "09100001", "1234567890", "1234567890", "0456", "0000001000"},
                         {objPersonal.GetTransitNumber(), objPersonal.GetBankNumber(), objPersonal.GetOnUSField(), objPersonal.GetAccountNumber(), objPersonal.GetSerialNumber(), objPersonal.GetAmount()})
            ' This line has no EPC and no auxiliary on-us field, so both are Nothing and the check
            ' type is personal.
            Assert.Null(objPersonal.GetEPC())
            Assert.Null(objPersonal.GetAuxiliatyOnUSField())
            Assert.Equal(MfCheckType.CHECK_TYPE_PERSONAL, objPersonal.GetCheckType())
            Assert.Equal(1, objPersonal.GetTransactionNumber())
            ' The CMC7 result keeps its spaces and has no transit number, so fields are split only
            ' for E13B.
            Assert.Equal("t091000019t 1234567890o", objResults(1).GetMicrStr())
            Assert.Null(objResults(1).GetTransitNumber())
        End Using
    End Sub

    ''' <summary>
    ''' Puts one scan into an error, shows that later scans are refused until CancelError, and shows
    ''' that errors still reach the callback after that.
    ''' </summary>
    <Fact>
    Public Sub ScanErrorsReachTheErrorCallbackAndHoldUntilCancelError()
        Using objHarness As New Harness
            objHarness.AddDocument("check")
            ' These device settings make the first scan fail; WaitFor then waits until the
            ' callback has recorded that one error.
            objHarness.SetDevice("Status=32" & vbLf & "Timeout=1")
            Dim objApp As New CApp
            Assert.Equal(ErrorCode.SUCCESS, objApp.InitDevice())
            Dim objErrors As New List(Of ErrorCode)
            Dim objDone As New AutoResetEvent(False)
            objApp.SetProcessErrorCallback(Sub(eError) objErrors.Add(eError))
            objApp.SetMicrCallback(Sub() Return)
            objApp.SetImageCallback(Sub() objDone.Set())

            Assert.Equal(ErrorCode.SUCCESS, objApp.ScanCheck())
            Assert.True(Harness.WaitFor(Function() objErrors.Count = 1))
            ' Resetting the device settings does not release CApp: ScanCheck keeps returning
            ' ERR_COVER_OPEN until CancelError is called.
            objHarness.SetDevice("Timeout=1")
            Assert.Equal(ErrorCode.ERR_COVER_OPEN, objApp.ScanCheck())
            objApp.CancelError()
            Assert.Equal(ErrorCode.SUCCESS, objApp.ScanCheck())
            Assert.True(objDone.WaitOne(10000))
            ' After recovery the scan writes the front image under the pocket folder, with a
            ' numbered file name.
            Assert.True(File.Exists(objHarness.DeviceFile("pocket/001_check.front.png")))
            ' By the end the callback has three errors, in the order asserted below.
            Assert.Equal(ErrorCode.SUCCESS, objApp.ScanCheck())
            Assert.True(Harness.WaitFor(Function() objErrors.Count = 3))
            objApp.ExitDevice()

            Assert.Equal({ErrorCode.ERR_COVER_OPEN, ErrorCode.ERR_MICR_NODATA, ErrorCode.ERR_PAPERINSERT_TIMEOUT}, objErrors.ToArray())
        End Using
    End Sub

End Class
