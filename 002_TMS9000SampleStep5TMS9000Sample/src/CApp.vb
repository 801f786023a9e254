' Wraps a bank-device driver object as a single entry point for a form-level caller: it opens the
' device, subscribes to three driver status events, and hands one shared CProperty store to its
' scan, MICR, image, print and option helpers. Set...Param and Get...Param methods copy values
' between caller-owned parameter objects and that store. Each operation method records which
' operation is running, then runs a chain of helper setting calls that stops at the first
' non-success result. Driver events arrive in the private handlers, which read that record and the
' stored endorse type to choose which caller-supplied delegate to invoke. The device object is
' only assigned in InitDevice, so calls that reach the device depend on InitDevice having run
' first.
Imports com.epson.bank.driver

Friend Class CApp
    ' --- Status check value of the starting function of the thread ---
    Public Const EXEC_SCAN_CHECK As Byte = 0
    ''' <summary>
    ''' Card scans differ from check scans at event time in two ways: ScanStatus skips the MICR
    ''' callback, and StartEndorsement ignores the event.
    ''' </summary>
    Public Const EXEC_SCAN_CARD As Byte = 1
    ''' <summary>
    ''' Set by PrintCashierscheck; StartEndorsement then calls the cashier's check callback instead
    ''' of looking at the endorse type.
    ''' </summary>
    Public Const EXEC_PRINT_CASHIERSCHECK As Byte = 2
    Public Const EXEC_PRINT_RECEIPT As Byte = 3

    ' --- Call back process of "SetProcessErrorCallback"  ---
    Public Delegate Sub CallbackProcProcessError(ByVal errResult As ErrorCode)
    ''' <summary>
    ''' Each callback field starts as Nothing and holds only the delegate most recently passed to
    ''' its setter; the private event handlers invoke these fields directly.
    ''' </summary>
    Private m_cbFuncProcessErrorCB As CallbackProcProcessError = Nothing

    ' --- Call back process of "SetImageCallback"  ---
    Public Delegate Sub CallbackProcImage()
    Private m_cbFuncImageCB As CallbackProcImage = Nothing

    ' --- Call back process of "SetMicrCallback"  ---
    Public Delegate Sub CallbackProcMicr()
    Private m_cbFuncMicrCB As CallbackProcMicr = Nothing

    '// --- Call back process of "SetPrintCashierscheckCallback"  ---
    Public Delegate Sub CallbackProcCashierscheck()
    Private m_cbFuncCashierscheckCB As CallbackProcCashierscheck = Nothing

    '// --- Call back process of "SetPrintReceiptCallback"  ---
    Public Delegate Sub CallbackProcReceipt(ByVal nTransactionNumber As Integer)
    Private m_cbFuncReceiptCB As CallbackProcReceipt = Nothing

    ' --- Call back process of "SetPhysicalEndorseCallback"  ---
    Public Delegate Sub CallbackProcPhysicalEndorse(ByVal unTransactionNumber As UInteger)
    ''' <summary>
    ''' The device event supplies the number as Integer, and StartEndorsement converts it with CUInt
    ''' before calling this delegate; under default overflow checking a negative value makes that
    ''' conversion throw OverflowException.
    ''' </summary>
    Private m_cbFuncPhysicalEndorseCB As CallbackProcPhysicalEndorse = Nothing

    ' --- Call back process of "SetElectronicEndorseCallback"  ---
    Public Delegate Sub CallbackProcElectronicEndorse()
    Private m_cbFuncElectronicEndorseCB As CallbackProcElectronicEndorse = Nothing

    ''' <summary>
    ''' This one store is passed to every helper's Init in InitDevice. It also holds the device
    ''' object, the last completed scan's transaction number and all values copied in by the
    ''' Set...Param methods.
    ''' </summary>
    Private m_objProperty As CProperty = Nothing
    Private m_objScan As CScan = Nothing
    Private m_objMicr As CMicr = Nothing
    Private m_objImage As CImage = Nothing
    Private m_objPrint As CPrint = Nothing
    Private m_objOption As COption = Nothing

    ''' <summary>
    ''' Only the constructor, ScanCheck, ScanCard, PrintReceipt and PrintCashierscheck change this,
    ''' so operations such as PrintRollpaper leave the routing of later events to whichever of these
    ''' ran last.
    ''' </summary>
    Private m_byExecType As Byte

    ''' <summary>
    ''' True only after OpenMonPrinter succeeds, and reset only by a successful CloseMonPrinter;
    ''' ExitDevice does nothing while it is False.
    ''' </summary>
    Private m_bOpenDevice As Boolean

    Public Sub New()
        ' The helpers exist from construction but receive the property store only in InitDevice.
        m_objProperty = New CProperty()
        m_objScan = New CScan()
        m_objMicr = New CMicr()
        m_objImage = New CImage()
        m_objPrint = New CPrint()
        m_objOption = New COption()

        m_byExecType = EXEC_SCAN_CHECK
    End Sub

    ''' <summary>
    ''' Creates a fresh device object, opens it, then enables three kinds of status delivery. Only
    ''' when all of these succeed are the helpers initialized. Any failing step returns its code at
    ''' once, so later handlers stay unregistered and the helpers stay uninitialized.
    ''' </summary>
    Public Function InitDevice() As ErrorCode
        Dim eResult As ErrorCode = ErrorCode.Success
        m_bOpenDevice = False

        Try
            m_objProperty.SetMfDevice(New MFDevice())

            eResult = m_objProperty.GetMfDevice().OpenMonPrinter(CType(2, OpenType), "TM-S9000U,TM-S2000U")
            ' Only the open result sets m_bOpenDevice. A later failure returns without clearing
            ' it, so ExitDevice will still run its cancel and close sequence.
            If eResult <> ErrorCode.Success Then
                Return eResult
            Else
                m_bOpenDevice = True
            End If

            ' Each handler is attached before its status delivery is enabled; ExitDevice reverses
            ' this pair by cancelling delivery before detaching.
            AddHandler m_objProperty.GetMfDevice().SCNMICRStatusCallback, AddressOf ScanStatus
            eResult = m_objProperty.GetMfDevice().SCNMICRSetStatusBack()
            If eResult <> ErrorCode.Success Then
                Return eResult
            End If

            AddHandler m_objProperty.GetMfDevice().StartEndorsementStatusCallback, AddressOf StartEndorsement
            eResult = m_objProperty.GetMfDevice().StartEndorsementSetStatusBack()
            If eResult <> ErrorCode.Success Then
                Return eResult
            End If

            AddHandler m_objProperty.GetMfDevice().EndEndorsementStatusCallback, AddressOf EndEndorsement
            eResult = m_objProperty.GetMfDevice().EndEndorsementSetStatusBack()
            If eResult <> ErrorCode.Success Then
                Return eResult
            End If

            ' The helpers are initialized only after the device object has been stored, so each
            ' receives a store that already holds the open device.
            m_objScan.Init(m_objProperty)
            m_objMicr.Init(m_objProperty)
            m_objImage.Init(m_objProperty)
            m_objOption.Init(m_objProperty)
            m_objPrint.Init(m_objProperty)
        Catch ex As Exception
            ' Any exception becomes ERR_FAIL_LOAD_MODULE and is not rethrown. The open flag may
            ' already be True here.
            Return ErrorCode.ERR_FAIL_LOAD_MODULE
        End Try

        Return eResult
    End Function

    ''' <summary>
    ''' Undoes InitDevice: for each status type it cancels delivery and then detaches the handler,
    ''' and finally it closes the device. A failure returns immediately with the flag still True, so
    ''' a repeated call starts again from the first cancel. When nothing is open it returns Success
    ''' without touching the device.
    ''' </summary>
    Public Function ExitDevice() As ErrorCode
        Dim eResult As ErrorCode = ErrorCode.Success

        If m_bOpenDevice = True Then
            eResult = m_objProperty.GetMfDevice().SCNMICRCancelStatusBack()
            If eResult <> ErrorCode.Success Then
                Return eResult
            End If
            RemoveHandler m_objProperty.GetMfDevice().SCNMICRStatusCallback, AddressOf ScanStatus

            eResult = m_objProperty.GetMfDevice().StartEndorsementCancelStatusBack()
            If eResult <> ErrorCode.Success Then
                Return eResult
            End If
            RemoveHandler m_objProperty.GetMfDevice().StartEndorsementStatusCallback, AddressOf StartEndorsement

            eResult = m_objProperty.GetMfDevice().EndEndorsementCancelStatusBack()
            If eResult <> ErrorCode.Success Then
                Return eResult
            End If
            RemoveHandler m_objProperty.GetMfDevice().EndEndorsementStatusCallback, AddressOf EndEndorsement

            eResult = m_objProperty.GetMfDevice().CloseMonPrinter()
            If eResult <> ErrorCode.Success Then
                Return eResult
            Else
                m_bOpenDevice = False
            End If
        End If

        Return eResult
    End Function

    ''' <summary>
    ''' ScanStatus calls this delegate only during check scans, on the completion status value,
    ''' before the image callback.
    ''' </summary>
    Public Sub SetMicrCallback(ByVal cbMicrCB As CallbackProcMicr)
        m_cbFuncMicrCB = cbMicrCB
    End Sub

    ''' <summary>
    ''' ScanStatus calls this delegate for both check and card scans on the same status value that
    ''' triggers the MICR callback.
    ''' </summary>
    Public Sub SetImageCallback(ByVal cbImageCB As CallbackProcImage)
        m_cbFuncImageCB = cbImageCB
    End Sub

    ''' <summary>
    ''' ScanStatus passes any non-success sub-status here before it examines the main status, so a
    ''' single event can report an error and still run the completion callbacks.
    ''' </summary>
    Public Sub SetProcessErrorCallback(ByVal cbProcessErrorCB As CallbackProcProcessError)
        m_cbFuncProcessErrorCB = cbProcessErrorCB
    End Sub

    ''' <summary>
    ''' Copies font, parsing and clear-space values into the shared store; a Nothing argument leaves
    ''' the store unchanged.
    ''' </summary>
    Public Sub SetMicrParam(ByRef objMicrParam As CMicrParam)
        If Not objMicrParam Is Nothing Then
            m_objProperty.SetFont(objMicrParam.GetFont())
            m_objProperty.SetParsing(objMicrParam.GetParsing())
            m_objProperty.SetClearSpace(objMicrParam.GetClearSpace())
        End If
    End Sub

    ''' <summary>
    ''' Fills an existing caller object from the store; for Nothing it does nothing and does not
    ''' create an object.
    ''' </summary>
    Public Sub GetMicrParam(ByRef objMicrParam As CMicrParam)
        If Not objMicrParam Is Nothing Then
            objMicrParam.SetFont(m_objProperty.GetFont())
            objMicrParam.SetParsing(m_objProperty.GetParsing())
            objMicrParam.SetClearSpace(m_objProperty.GetClearSpace())
        End If
    End Sub

    ''' <summary>
    ''' Copies the five scan values into the store as a group; a Nothing argument changes none of
    ''' them.
    ''' </summary>
    Public Sub SetScanParam(ByRef objScanParam As CScanParam)
        If Not objScanParam Is Nothing Then
            m_objProperty.SetScanMedia(objScanParam.GetScanMedia())
            m_objProperty.SetImageChannel(objScanParam.GetImageChannel())
            m_objProperty.SetRGBColorDepth(objScanParam.GetRGBColorDepth())
            m_objProperty.SetIRColorDepth(objScanParam.GetIRColorDepth())
            m_objProperty.SetResolution(objScanParam.GetResolution())
        End If
    End Sub

    Public Sub GetScanParam(ByRef objScanParam As CScanParam)
        If Not objScanParam Is Nothing Then
            objScanParam.SetScanMedia(m_objProperty.GetScanMedia())
            objScanParam.SetImageChannel(m_objProperty.GetImageChannel())
            objScanParam.SetRGBColorDepth(m_objProperty.GetRGBColorDepth())
            objScanParam.SetIRColorDepth(m_objProperty.GetIRColorDepth())
            objScanParam.SetResolution(m_objProperty.GetResolution())
        End If
    End Sub

    ''' <summary>
    ''' The AfterScanning value stored here is what PrintCashierscheck reads to decide whether to
    ''' apply the cashier's check scan setting.
    ''' </summary>
    Public Sub SetPrintParam(ByRef objPrintParam As CPrintParam)
        If Not objPrintParam Is Nothing Then
            m_objProperty.SetAfterScanning(objPrintParam.GetAfterScanning())
            m_objProperty.SetPrintingNumber(objPrintParam.GetPrintingNumber())
        End If

    End Sub

    Public Sub GetPrintParam(ByRef objPrintParam As CPrintParam)
        If Not objPrintParam Is Nothing Then
            objPrintParam.SetAfterScanning(m_objProperty.GetAfterScanning())
            objPrintParam.SetPrintingNumber(m_objProperty.GetPrintingNumber())
        End If

    End Sub

    ''' <summary>
    ''' The EndorseType stored here decides which endorse callback StartEndorsement calls during a
    ''' check scan.
    ''' </summary>
    Public Sub SetEndorseParam(ByRef objEndorseParam As CEndorseParam)
        If Not objEndorseParam Is Nothing Then
            m_objProperty.SetEndorseType(objEndorseParam.GetEndorseType())
            m_objProperty.SetPrintText(objEndorseParam.GetPrintText())
            m_objProperty.SetPrintImage(objEndorseParam.GetPrintImage())
        End If
    End Sub

    Public Sub GetEndorseParam(ByRef objEndorseParam As CEndorseParam)
        If Not objEndorseParam Is Nothing Then
            objEndorseParam.SetEndorseType(m_objProperty.GetEndorseType())
            objEndorseParam.SetPrintText(m_objProperty.GetPrintText())
            objEndorseParam.SetPrintImage(m_objProperty.GetPrintImage())
        End If
    End Sub

    ''' <summary>
    ''' Stores endorse print mode and the unreceived-data cancel option; Nothing is ignored.
    ''' </summary>
    Public Sub SetOptionParam(ByRef objOptionParam As COptionParam)
        If Not objOptionParam Is Nothing Then
            m_objProperty.SetEndorsePrintMode(objOptionParam.GetEndorsePrintMode())
            m_objProperty.SetPrnDataUnreceiveCancel(objOptionParam.GetPrnDataUnreceiveCancel())
        End If
    End Sub

    Public Sub GetOptionParam(ByRef objOptionParam As COptionParam)
        If Not objOptionParam Is Nothing Then
            objOptionParam.SetEndorsePrintMode(m_objProperty.GetEndorsePrintMode())
            objOptionParam.SetPrnDataUnreceiveCancel(m_objProperty.GetPrnDataUnreceiveCancel())
        End If
    End Sub

    ''' <summary>
    ''' Sets the execution type first so that events raised by this scan are routed as a check scan.
    ''' It then applies base, scan, MICR and process settings in that order and starts the scan,
    ''' returning the first non-success result. Example: if SetMicrSetting fails, SetProcessSetting
    ''' and ScanFunction never run, but m_byExecType already reads check scan.
    ''' </summary>
    Public Function ScanCheck() As ErrorCode
        Dim eResult As ErrorCode = ErrorCode.Success
        m_byExecType = EXEC_SCAN_CHECK

        eResult = m_objScan.SetBaseSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objScan.SetScanSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objMicr.SetMicrSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objOption.SetProcessSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objScan.ScanFunction()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        Return eResult
    End Function

    ''' <summary>
    ''' Unlike ScanCheck, this clears the MICR setting first and skips the MICR and process
    ''' settings; on completion ScanStatus calls only the image callback.
    ''' </summary>
    Public Function ScanCard() As ErrorCode
        Dim eResult As ErrorCode = ErrorCode.Success
        m_byExecType = EXEC_SCAN_CARD

        eResult = m_objMicr.ClearMicrSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objScan.SetBaseSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objScan.SetScanSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objScan.ScanFunction()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        Return eResult
    End Function

    Public Function GetMicr(ByRef objMicrResult As CMicrResult) As ErrorCode
        Return m_objMicr.GetMicr(objMicrResult)
    End Function

    Public Function GetScanImage(ByRef objImageResult As CImageResult) As ErrorCode
        Return m_objImage.GetScanImage(objImageResult)
    End Function

    '/// Canceling the error
    Public Function CancelError() As ErrorCode
        Return m_objProperty.GetMfDevice().CancelError()
    End Function

    '/// Getting device status
    Public Sub GetDeviceStatus(ByRef eStatus As ASB)
        ' Reads the device's Status property directly; the Function overload below returns the
        ' same value.
        eStatus = m_objProperty.GetMfDevice().Status
    End Sub

    '/// Canceling ScanMicr process
    Public Function CancelScan() As ErrorCode
        Return m_objScan.CancelScan()
    End Function

    '/// Cleaning the MICR head
    Public Function CleaningMicr() As ErrorCode
        Return m_objMicr.CleaningMicr()
    End Function

    ''' <summary>
    ''' Scan status handler. A non-success sub-status goes to the error callback. Independently,
    ''' when the main status equals the value cast from 203, it stores the transaction number, then
    ''' calls the MICR callback (check scans only) and then the image callback. Example: a card scan
    ''' reaching that status stores the number and calls only the image callback.
    ''' </summary>
    Private Sub ScanStatus(ByVal nTransactionNumber As Integer, ByVal eMainStatus As MainStatus, ByVal eSubStatus As ErrorCode, ByVal strPortName As String)
        If eSubStatus <> ErrorCode.Success Then
            m_cbFuncProcessErrorCB(eSubStatus)
        End If

        If eMainStatus = CType(203, MainStatus) Then
            ' The number is stored before either callback runs, so anything they call that reads
            ' the store sees this transaction.
            m_objProperty.SetTransactionNumber(nTransactionNumber)

            If m_byExecType = EXEC_SCAN_CHECK Then
                m_cbFuncMicrCB()
            End If

            m_cbFuncImageCB()
        End If

    End Sub

    Public Sub SetPrintCashierscheckCallback(ByVal cbCashierscheckCB As CallbackProcCashierscheck)
        m_cbFuncCashierscheckCB = cbCashierscheckCB
    End Sub

    Public Sub SetPrintReceiptCallback(ByVal cbReceiptCB As CallbackProcReceipt)
        m_cbFuncReceiptCB = cbReceiptCB
    End Sub

    ''' <summary>
    ''' Function form of the ByRef GetDeviceStatus above; both return the device's current Status.
    ''' </summary>
    Public Function GetDeviceStatus() As ASB
        Return m_objProperty.GetMfDevice().Status
    End Function

    '/// Get the ink status.
    Public Function GetInkStatus() As InkASB
        Return m_objProperty.GetMfDevice().InkStatus
    End Function

    '/// Get the cashierscheck image
    Public Function GetCashierscheckImage(ByRef pCCImageResult As CImageResult) As ErrorCode
        Return m_objImage.GetCashiersCheckImage(pCCImageResult)
    End Function

    Public Sub SetPhysicalEndorseCallback(ByVal cbPhysicalEndorseCB As CallbackProcPhysicalEndorse)
        m_cbFuncPhysicalEndorseCB = cbPhysicalEndorseCB
    End Sub

    Public Sub SetElectronicEndorseCallback(ByVal cbElectronicEndorseCB As CallbackProcElectronicEndorse)
        m_cbFuncElectronicEndorseCB = cbElectronicEndorseCB
    End Sub

    ''' <summary>
    ''' Cashier's check and receipt printing react here, and a check scan with endorsement on.
    ''' Card scans ignore the event.
    ''' </summary>
    Private Sub StartEndorsement(ByVal nTransactionNumber As Integer, ByVal strPortName As String)
        If m_byExecType = EXEC_PRINT_CASHIERSCHECK Then
            m_cbFuncCashierscheckCB()
        Else
            If m_byExecType = EXEC_PRINT_RECEIPT Then
                m_cbFuncReceiptCB(nTransactionNumber)
            ElseIf m_byExecType = EXEC_SCAN_CHECK Then
                ' During a check scan the stored endorse type chooses between physical and
                ' electronic endorsement; any other endorse type calls neither delegate.
                If m_objProperty.GetEndorseType() = PrintingStation.PRINT_MAGNET Then
                    m_cbFuncPhysicalEndorseCB(CUInt(nTransactionNumber))
                ElseIf m_objProperty.GetEndorseType() = PrintingStation.PRINT_STAPLE Then
                    m_cbFuncElectronicEndorseCB()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attached and detached alongside the other two handlers so that end-endorsement delivery can
    ''' be enabled and cancelled; receiving the event produces no callback.
    ''' </summary>
    Private Sub EndEndorsement(ByVal nTransactionNumber As Integer, ByVal strPortName As String)

    End Sub

    ''' <summary>
    ''' Leaves m_byExecType unchanged, so any endorsement event during this print is routed
    ''' according to the previous operation.
    ''' </summary>
    Public Function PrintRollpaper() As ErrorCode
        Return m_objPrint.PrintRollpaper()
    End Function

    ''' <summary>
    ''' Receipt mode is set before the print starts, so the start-endorsement event passes its
    ''' transaction number to the receipt callback; that number matches the parameter
    ''' PrintReceiptFunction accepts.
    ''' </summary>
    Public Function PrintReceipt() As ErrorCode
        m_byExecType = EXEC_PRINT_RECEIPT

        Return m_objPrint.PrintReceipt()
    End Function

    Public Function PrintReceiptFunction(ByVal nTransactionNumber As Integer) As ErrorCode
        Return m_objPrint.PrintReceiptFunction(nTransactionNumber)
    End Function

    ''' <summary>
    ''' Applies the print and base settings, optionally the scan setting, and then starts printing,
    ''' returning on the first failure. Example: with AfterScanning set to DISABLE, the calls are
    ''' SetCashierscheckPrintSetting, SetCashierscheckBaseSetting and PrintCashierscheck.
    ''' </summary>
    Public Function PrintCashierscheck() As ErrorCode
        Dim eResult As ErrorCode = ErrorCode.Success
        Dim eScanAfterPrint As ScanEnable = ScanEnable.ENABLE
        m_byExecType = EXEC_PRINT_CASHIERSCHECK

        '// For check print
        eResult = m_objPrint.SetCashierscheckPrintSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        eResult = m_objPrint.SetCashierscheckBaseSetting()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If
        eScanAfterPrint = m_objProperty.GetAfterScanning()
        ' The extra scan setting is applied only when scanning after printing is enabled.
        If eScanAfterPrint = ScanEnable.ENABLE Then
            '// For scanning after printing a check
            eResult = m_objPrint.SetCashierscheckScanSetting()
            If eResult <> ErrorCode.Success Then
                Return eResult
            End If
        End If

        eResult = m_objPrint.PrintCashierscheck()
        If eResult <> ErrorCode.Success Then
            Return eResult
        End If

        Return eResult
    End Function

    Public Function PrintCashierscheckFunction() As ErrorCode
        Return m_objPrint.PrintCashierscheckFunction()
    End Function

    Public Function IsRollPaperSupported() As Boolean
        Return m_objPrint.IsRollPaperSupported()
    End Function

    Public Function LoadEndorseFile() As ErrorCode
        Return m_objPrint.LoadEndorseFile()
    End Function

    ''' <summary>
    ''' Takes the same UInteger transaction number that the physical endorse callback receives.
    ''' </summary>
    Public Function PhysicalEndorseFunction(ByVal unTransactionNumber As UInteger) As ErrorCode
        Return m_objPrint.PhysicalEndorseFunction(unTransactionNumber)
    End Function

    Public Function ElectronicEndorseFunction() As ErrorCode
        Return m_objPrint.ElectronicEndorseFunction()
    End Function


End Class
