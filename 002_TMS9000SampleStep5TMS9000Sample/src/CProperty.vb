Imports com.epson.bank.driver

''' <summary>
''' Holds the device and every setting that CApp passes to it. The starting values are those of a
''' new StructByStep, which InitializeConfigData reads back into the dialog.
''' </summary>
Friend Class CProperty

    ''' <summary>
    ''' The device is shared: CScan, CMicr, CPrint, COption and CImage each call GetMfDevice on this
    ''' same object for every device call, so it must be set before any of their methods runs, or
    ''' they dereference Nothing.
    ''' </summary>
    Public Sub SetMfDevice(ByVal objMfDevice As MFDevice)
        m_objMfDevice = objMfDevice
    End Sub
    Public Function GetMfDevice() As MFDevice
        Return m_objMfDevice
    End Function

    ''' <summary>
    ''' This scan group is read by CScan.SetBaseSetting and CScan.SetScanSetting; a change reaches
    ''' the device only when those are called again. CPrint.SetCashierscheckScanSetting takes only
    ''' the resolution from here and passes fixed gray settings.
    ''' </summary>
    Public Sub SetScanMedia(ByVal eScanMedia As ScanUnit)
        m_eScanMedia = eScanMedia
    End Sub
    Public Function GetScanMedia() As ScanUnit
        Return m_eScanMedia
    End Function
    Public Sub SetImageChannel(ByVal eImageChannel As ImageTypeOption)
        m_eImageChannel = eImageChannel
    End Sub
    Public Function GetImageChannel() As ImageTypeOption
        Return m_eImageChannel
    End Function
    Public Sub SetRGBColorDepth(ByVal eRGBColorDepth As ColorDepth)
        m_eRGBColorDepth = eRGBColorDepth
    End Sub
    Public Function GetRGBColorDepth() As ColorDepth
        Return m_eRGBColorDepth
    End Function
    Public Sub SetIRColorDepth(ByVal eIRColorDepth As ColorDepth)
        m_eIRColorDepth = eIRColorDepth
    End Sub
    Public Function GetIRColorDepth() As ColorDepth
        Return m_eIRColorDepth
    End Function
    Public Sub SetResolution(ByVal eResolution As MfScanDpi)
        m_eResolution = eResolution
    End Sub
    Public Function GetResolution() As MfScanDpi
        Return m_eResolution
    End Function

    ''' <summary>
    ''' This MICR group is read by CMicr; SetMicrSetting passes it with reading on, and
    ''' ClearMicrSetting passes the same three values with reading off.
    ''' </summary>
    Public Sub SetFont(ByVal eFont As MfMicrFont)
        m_eFont = eFont
    End Sub
    Public Function GetFont() As MfMicrFont
        Return m_eFont
    End Function
    Public Sub SetParsing(ByVal bParsing As Boolean)
        m_bParsing = bParsing
    End Sub
    Public Function GetParsing() As Boolean
        Return m_bParsing
    End Function
    Public Sub SetClearSpace(ByVal bClearSpace As Boolean)
        m_bClearSpace = bClearSpace
    End Sub
    Public Function GetClearSpace() As Boolean
        Return m_bClearSpace
    End Function

    Public Sub SetAfterScanning(ByVal eScanning As ScanEnable)
        m_eScanning = eScanning
    End Sub
    Public Function GetAfterScanning() As ScanEnable
        Return m_eScanning
    End Function
    ''' <summary>
    ''' CPrint passes this as the sheet count of a cashier's check run, in both its print and its
    ''' scan settings; as a Byte it ranges from 0 to 255 and widens to the device's Integer
    ''' parameter.
    ''' </summary>
    Public Sub SetPrintingNumber(ByVal byPrintingNumber As Byte)
        m_byPrintingNumber = byPrintingNumber
    End Sub
    Public Function GetPrintingNumber() As Byte
        Return m_byPrintingNumber
    End Function

    ''' <summary>
    ''' CMicr.GetMicr and CImage.GetScanImage both fetch the data of this number, so it must name
    ''' the wanted transaction before either call; both also stamp it on their result objects.
    ''' </summary>
    Public Sub SetTransactionNumber(ByVal nTransactionNumber As Integer)
        m_nTransactionNumber = nTransactionNumber
    End Sub
    Public Function GetTransactionNumber() As Integer
        Return m_nTransactionNumber
    End Function

    ''' <summary>
    ''' COption.SetProcessSetting turns endorsement on when PrintText or PrintImage is True.
    ''' CPrint's endorse functions then pass the text or picture only where its flag is set; with
    ''' PrintText True and PrintImage False, the device gets the text and Nothing for the picture.
    ''' </summary>
    Public Sub SetEndorseType(ByVal eEndorseType As PrintingStation)
        m_eEndorseType = eEndorseType
    End Sub
    Public Function GetEndorseType() As PrintingStation
        Return m_eEndorseType
    End Function
    Public Sub SetPrintText(ByVal bPrintText As Boolean)
        m_bPrintText = bPrintText
    End Sub
    Public Function GetPrintText() As Boolean
        Return m_bPrintText
    End Function
    Public Sub SetPrintImage(ByVal bPrintImage As Boolean)
        m_bPrintImage = bPrintImage
    End Sub
    Public Function GetPrintImage() As Boolean
        Return m_bPrintImage
    End Function
    ''' <summary>
    ''' The print mode and the cancel choice below reach the device only through
    ''' COption.SetProcessSetting, together with the endorsement flag and type.
    ''' </summary>
    Public Sub SetEndorsePrintMode(ByVal eEndorsePrintMode As MfEndorsePrintMode)
        m_eEndorsePrintMode = eEndorsePrintMode
    End Sub
    Public Function GetEndorsePrintMode() As MfEndorsePrintMode
        Return m_eEndorsePrintMode
    End Function
    Public Sub SetPrnDataUnreceiveCancel(ByVal eCancel As MfCancel)
        m_eCancel = eCancel
    End Sub
    Public Function GetPrnDataUnreceiveCancel() As MfCancel
        Return m_eCancel
    End Function

    ' Field --------------------------------
    Dim m_objMfDevice As MFDevice = Nothing
    ''' <summary>
    ''' These starting values match the defaults of CScanParam, CMicrParam, CEndorseParam and
    ''' COptionParam field for field, so copying untouched Param objects in leaves every setting
    ''' unchanged.
    ''' </summary>
    Dim m_eScanMedia As ScanUnit = ScanUnit.MPAB                        ' Check paper.
    Dim m_eImageChannel As ImageTypeOption = ImageTypeOption.GRAY
    Dim m_eRGBColorDepth As ColorDepth = CType(24, ColorDepth)          ' Color(24bit)
    Dim m_eIRColorDepth As ColorDepth = ColorDepth.COLOR_256GRAY
    Dim m_eResolution As MfScanDpi = MfScanDpi.DPI200
    Dim m_eFont As MfMicrFont = MfMicrFont.E13B
    Dim m_bParsing As Boolean = False
    Dim m_bClearSpace As Boolean = False
    Dim m_eScanning As ScanEnable = ScanEnable.[false]                  ' No scan after printing.
    ''' <summary>
    ''' One sheet per print run until the dialog sets another count.
    ''' </summary>
    Dim m_byPrintingNumber As Byte = 1
    ''' <summary>
    ''' 0 until a transaction is chosen.
    ''' </summary>
    Dim m_nTransactionNumber As Integer = 0
    Dim m_eEndorseType As PrintingStation = PrintingStation.PRINT_MAGNET     ' Physical endorsement.
    Dim m_bPrintText As Boolean = False
    Dim m_bPrintImage As Boolean = False
    Dim m_eEndorsePrintMode As MfEndorsePrintMode = MfEndorsePrintMode.PRINT_MODE_NORMAL
    Dim m_eCancel As MfCancel = MfCancel.CANCEL_OFF
End Class
