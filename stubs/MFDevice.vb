' Stand-in for the scanner's driver library (com.epson.bank.driver): the scanner with its printer.
' The device is the folder that MFDEVICE_DIR names: paper waits in feeder/, leaves into pocket/ with
' what was printed on it, roll-paper prints go to roll/, and device.ini holds its status.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace com.epson.bank.driver

    Public Class MFDevice

        Public Event SCNMICRStatusCallback(ByVal nTransactionNumber As Integer, ByVal eMainStatus As MainStatus, ByVal eSubStatus As ErrorCode, ByVal strPortName As String)
        Public Event StartEndorsementStatusCallback(ByVal nTransactionNumber As Integer, ByVal strPortName As String)
        Public Event EndEndorsementStatusCallback(ByVal nTransactionNumber As Integer, ByVal strPortName As String)

        ''' <summary>
        ''' One sheet of paper that went through the device, with the settings it was scanned with.
        ''' </summary>
        Private Class Document
            Public Number As Integer
            Public Name As String
            Public Pocket As String
            Public Front As Bitmap
            Public Back As Bitmap
            Public ElectronicBack As Bitmap = Nothing
            Public MicrLine As String
            Public Micr As MicrData = Nothing
            Public RGBDepth As ColorDepth
            Public IRDepth As ColorDepth
            Public Dpi As MfScanDpi
        End Class

        Private m_strDir As String = Nothing
        Private m_strPortName As String = Nothing
        Private m_nTransactionNumber As Integer = 0
        Private m_objDocuments As New Dictionary(Of Integer, Document)
        Private m_bBusy As Boolean = False
        Private m_bCancel As Boolean = False
        Private m_eErrorState As ErrorCode = ErrorCode.SUCCESS

        Private m_bScanStatusBack As Boolean = False
        Private m_bStartStatusBack As Boolean = False
        Private m_bEndStatusBack As Boolean = False

        ' Settings
        Private m_eScanUnit As ScanUnit = ScanUnit.MPAB
        Private m_eImageOption As ImageTypeOption = ImageTypeOption.GRAY
        Private m_eRGBDepth As ColorDepth = ColorDepth.SCN_COLOR_DEPTH_24
        Private m_eIRDepth As ColorDepth = ColorDepth.SCN_COLOR_DEPTH_8
        Private m_eDpi As MfScanDpi = MfScanDpi.DPI200
        Private m_bMicr As Boolean = False
        Private m_eFont As MfMicrFont = MfMicrFont.E13B
        Private m_bParsing As Boolean = False
        Private m_bClearSpace As Boolean = False
        Private m_bEndorse As Boolean = False
        Private m_eEndorseStation As PrintingStation = PrintingStation.PRINT_MAGNET
        Private m_eEndorsePrintMode As MfEndorsePrintMode = MfEndorsePrintMode.PRINT_MODE_NORMAL
        Private m_eUnreceiveCancel As MfCancel = MfCancel.CANCEL_OFF
        Private m_nPrintCount As Integer = 1
        Private m_eScanAfterPrint As ScanEnable = ScanEnable.DISABLE

        ' Print data handed in while StartEndorsement is raised
        Private m_bPrintData As Boolean = False
        Private m_bElectronic As Boolean = False
        Private m_strPrintText As String = Nothing
        Private m_objPrintImage As Bitmap = Nothing

#Region "Open and status"
        Public Function OpenMonPrinter(ByVal eType As OpenType, ByVal strName As String) As ErrorCode
            If m_strDir IsNot Nothing Then
                Return ErrorCode.ERR_OPENED
            End If
            Dim strDir As String = Environment.GetEnvironmentVariable("MFDEVICE_DIR")
            If String.IsNullOrEmpty(strDir) OrElse Not Directory.Exists(strDir) Then
                Return ErrorCode.ERR_NO_PRINTER
            End If
            For Each strSub As String In New String() {"feeder", "pocket", "roll"}
                Directory.CreateDirectory(Path.Combine(strDir, strSub))
            Next
            m_strDir = strDir
            m_strPortName = strName
            m_nTransactionNumber = 0
            Return ErrorCode.SUCCESS
        End Function

        Public Function CloseMonPrinter() As ErrorCode
            m_bCancel = True
            m_strDir = Nothing
            Return ErrorCode.SUCCESS
        End Function

        Public Function SCNMICRSetStatusBack() As ErrorCode
            m_bScanStatusBack = True
            Return ErrorCode.SUCCESS
        End Function

        Public Function SCNMICRCancelStatusBack() As ErrorCode
            m_bScanStatusBack = False
            Return ErrorCode.SUCCESS
        End Function

        Public Function StartEndorsementSetStatusBack() As ErrorCode
            m_bStartStatusBack = True
            Return ErrorCode.SUCCESS
        End Function

        Public Function StartEndorsementCancelStatusBack() As ErrorCode
            m_bStartStatusBack = False
            Return ErrorCode.SUCCESS
        End Function

        Public Function EndEndorsementSetStatusBack() As ErrorCode
            m_bEndStatusBack = True
            Return ErrorCode.SUCCESS
        End Function

        Public Function EndEndorsementCancelStatusBack() As ErrorCode
            m_bEndStatusBack = False
            Return ErrorCode.SUCCESS
        End Function

        Public Function CancelError() As ErrorCode
            m_eErrorState = ErrorCode.SUCCESS
            Return ErrorCode.SUCCESS
        End Function

        Public ReadOnly Property Status() As ASB
            Get
                Return CType(ReadSetting("Status", 0), ASB)
            End Get
        End Property

        Public ReadOnly Property InkStatus() As InkASB
            Get
                Return CType(ReadSetting("InkStatus", 0), InkASB)
            End Get
        End Property

        Public ReadOnly Property RollPaperSupported() As Boolean
            Get
                Return ReadSetting("RollPaper", 1) = 1
            End Get
        End Property

        ''' <summary>
        ''' device.ini is read at every call, so it can be edited while a program runs.
        ''' </summary>
        Private Function ReadSetting(ByVal strKey As String, ByVal nDefault As Integer) As Integer
            Dim strDir As String = m_strDir
            If strDir Is Nothing OrElse Not File.Exists(Path.Combine(strDir, "device.ini")) Then
                Return nDefault
            End If
            For Each strLine As String In File.ReadAllLines(Path.Combine(strDir, "device.ini"))
                Dim astrPart() As String = strLine.Split("="c)
                If astrPart.Length = 2 AndAlso String.Equals(astrPart(0).Trim(), strKey, StringComparison.OrdinalIgnoreCase) Then
                    Return Integer.Parse(astrPart(1).Trim())
                End If
            Next
            Return nDefault
        End Function
#End Region

#Region "Settings"
        Public Function SCNSelectScanUnit(ByVal eUnit As ScanUnit) As ErrorCode
            m_eScanUnit = eUnit
            Return ErrorCode.SUCCESS
        End Function

        Public Function SCNSetImageQuality(ByVal eOption As ImageTypeOption, ByVal eRGBDepth As ColorDepth, ByVal eIRDepth As ColorDepth, ByVal eDpi As MfScanDpi) As ErrorCode
            m_eImageOption = eOption
            m_eRGBDepth = eRGBDepth
            m_eIRDepth = eIRDepth
            m_eDpi = eDpi
            Return ErrorCode.SUCCESS
        End Function

        Public Function MICRSetting(ByVal bEnable As Boolean, ByVal eFont As MfMicrFont, ByVal bParsing As Boolean, ByVal bClearSpace As Boolean) As ErrorCode
            m_bMicr = bEnable
            m_eFont = eFont
            m_bParsing = bParsing
            m_bClearSpace = bClearSpace
            Return ErrorCode.SUCCESS
        End Function

        ''' <summary>
        ''' With endorsement on, a check scan raises StartEndorsement before the back is imaged.
        ''' </summary>
        Public Function SetEndorseSetting(ByVal bEnable As Boolean, ByVal eStation As PrintingStation, ByVal eMode As MfEndorsePrintMode, ByVal eCancel As MfCancel) As ErrorCode
            m_bEndorse = bEnable
            m_eEndorseStation = eStation
            m_eEndorsePrintMode = eMode
            m_eUnreceiveCancel = eCancel
            Return ErrorCode.SUCCESS
        End Function

        Public Function SetPrintSetting(ByVal nCount As Integer, ByVal eScanAfterPrint As ScanEnable) As ErrorCode
            m_nPrintCount = nCount
            m_eScanAfterPrint = eScanAfterPrint
            Return ErrorCode.SUCCESS
        End Function
#End Region

#Region "Operations"
        ''' <summary>
        ''' Starts a scan on the device's own thread; the result comes as SCNMICRStatusCallback.
        ''' </summary>
        Public Function SCNMICRFunction() As ErrorCode
            Return StartOperation(AddressOf ScanWork)
        End Function

        ''' <summary>
        ''' Feeds the set number of sheets and prints the data handed in at each StartEndorsement.
        ''' </summary>
        Public Function PrintFunction() As ErrorCode
            Return StartOperation(AddressOf PrintWork)
        End Function

        Public Function SCNMICRCancelFunction() As ErrorCode
            If Not m_bBusy Then
                Return ErrorCode.ERR_WITHOUT_CB
            End If
            m_bCancel = True
            Return ErrorCode.SUCCESS
        End Function

        ''' <summary>
        ''' Runs a cleaning sheet through the device and returns when it has left.
        ''' </summary>
        Public Function MICRCleaning() As ErrorCode
            If m_strDir Is Nothing Then
                Return ErrorCode.ERR_HANDLE
            End If
            If m_bBusy Then
                Return ErrorCode.ERR_EXEC_FUNCTION
            End If
            m_bCancel = False
            Dim eResult As ErrorCode = ErrorCode.SUCCESS
            Dim objDocument As Document = FeedDocument(eResult)
            If objDocument IsNot Nothing Then
                Eject(objDocument)
            End If
            Return eResult
        End Function

        Public Function PrintRollPaper(ByVal strText As String) As ErrorCode
            If m_strDir Is Nothing Then
                Return ErrorCode.ERR_HANDLE
            End If
            If Not RollPaperSupported Then
                Return ErrorCode.ERR_NOT_SUPPORT
            End If
            m_nTransactionNumber += 1
            Using objStrip As New Bitmap(576, 40 + 24 * strText.Split(ControlChars.Lf).Length)
                Using objGraphics As Graphics = Graphics.FromImage(objStrip)
                    objGraphics.Clear(Color.White)
                End Using
                m_strPrintText = strText
                m_objPrintImage = Nothing
                DrawPrintData(objStrip)
                objStrip.Save(Path.Combine(m_strDir, "roll", m_nTransactionNumber.ToString("000") + "_roll.png"), ImageFormat.Png)
            End Using
            Return ErrorCode.SUCCESS
        End Function

        ''' <summary>
        ''' Hands in what is printed on the paper that raised StartEndorsement: on its front for a
        ''' print, on its back for an endorsement during a scan.
        ''' </summary>
        Public Function PrintData(ByVal strText As String, ByVal objImage As Bitmap) As ErrorCode
            m_strPrintText = strText
            m_objPrintImage = objImage
            m_bElectronic = False
            m_bPrintData = True
            Return ErrorCode.SUCCESS
        End Function

        ''' <summary>
        ''' Hands in an endorsement that is drawn on the back image only, not on the paper.
        ''' </summary>
        Public Function ElectronicEndorseData(ByVal strText As String, ByVal objImage As Bitmap) As ErrorCode
            Call PrintData(strText, objImage)
            m_bElectronic = True
            Return ErrorCode.SUCCESS
        End Function

        Public Function GetMicrResult(ByVal nTransactionNumber As Integer, ByRef objData As MicrData) As ErrorCode
            Dim objDocument As Document = Nothing
            If Not m_objDocuments.TryGetValue(nTransactionNumber, objDocument) OrElse objDocument.Micr Is Nothing Then
                Return ErrorCode.ERR_NOT_FOUND
            End If
            objData = objDocument.Micr
            If objData.MicrStr Is Nothing Then
                Return ErrorCode.ERR_MICR_NODATA
            End If
            Return ErrorCode.SUCCESS
        End Function

        ''' <summary>
        ''' Makes one side's image of a scanned document in the channel, depth, resolution it was
        ''' scanned with, encoded in the format asked for.
        ''' </summary>
        Public Function GetScanImage(ByVal nTransactionNumber As Integer, ByVal eSide As ScanSide, ByVal eType As ImageType, ByVal eFormat As Format, ByRef objData As MemoryStream) As ErrorCode
            Dim objDocument As Document = Nothing
            If Not m_objDocuments.TryGetValue(nTransactionNumber, objDocument) Then
                Return ErrorCode.ERR_NOT_FOUND
            End If
            Dim objSource As Bitmap = objDocument.Front
            If eSide = ScanSide.BACK Then
                objSource = If(objDocument.ElectronicBack, objDocument.Back)
            End If
            Dim objEncoder As ImageFormat = ImageFormat.Bmp
            If eFormat = Format.FILE_FORMAT_JPEG Then
                objEncoder = ImageFormat.Jpeg
            ElseIf eFormat = Format.FILE_FORMAT_TIFF Then
                objEncoder = ImageFormat.Tiff
            End If
            Using objImage As Bitmap = MakeImage(objSource, eType = ImageType.IR, If(eType = ImageType.IR, objDocument.IRDepth, objDocument.RGBDepth), objDocument.Dpi)
                objData = New MemoryStream()
                objImage.Save(objData, objEncoder)
            End Using
            objData.Position = 0
            Return ErrorCode.SUCCESS
        End Function
#End Region

#Region "The device's thread"
        Private Function StartOperation(ByVal objWork As ThreadStart) As ErrorCode
            If m_strDir Is Nothing Then
                Return ErrorCode.ERR_HANDLE
            End If
            If m_eErrorState <> ErrorCode.SUCCESS Then
                Return m_eErrorState
            End If
            If m_bBusy Then
                Return ErrorCode.ERR_EXEC_FUNCTION
            End If
            m_bBusy = True
            m_bCancel = False
            Dim objWorker As New Thread(objWork)
            objWorker.IsBackground = True
            objWorker.Start()
            Return ErrorCode.SUCCESS
        End Function

        Private Sub ScanWork()
            Dim eResult As ErrorCode = ErrorCode.SUCCESS
            Dim objDocument As Document = FeedDocument(eResult)
            If objDocument Is Nothing Then
                EndOperation(0, MainStatus.FUNCTION_ERROR, eResult)
                Return
            End If
            If m_bEndorse AndAlso m_eScanUnit = ScanUnit.MPAB Then
                If Not PrintOnPaper(objDocument, True) AndAlso m_eUnreceiveCancel = MfCancel.CANCEL_ON Then
                    Eject(objDocument)
                    EndOperation(objDocument.Number, MainStatus.FUNCTION_ERROR, ErrorCode.ERR_PRINT_DATA_UNRECEIVE)
                    Return
                End If
            End If
            FinishScan(objDocument, True)
        End Sub

        Private Sub PrintWork()
            For nSheet As Integer = 1 To m_nPrintCount
                Dim eResult As ErrorCode = ErrorCode.SUCCESS
                Dim objDocument As Document = FeedDocument(eResult)
                If objDocument Is Nothing Then
                    EndOperation(0, MainStatus.FUNCTION_ERROR, eResult)
                    Return
                End If
                PrintOnPaper(objDocument, False)
                If m_eScanAfterPrint = ScanEnable.ENABLE Then
                    FinishScan(objDocument, nSheet = m_nPrintCount)
                Else
                    Eject(objDocument)
                End If
            Next
            m_bBusy = False
        End Sub

        ''' <summary>
        ''' Checks the status, then waits up to Timeout seconds for the next feeder document and
        ''' takes it. Returns Nothing with the reason in eResult.
        ''' </summary>
        Private Function FeedDocument(ByRef eResult As ErrorCode) As Document
            Dim eStatus As ASB = Status
            If (eStatus And ASB.Cover_Open) <> 0 Then
                eResult = ErrorCode.ERR_COVER_OPEN
            ElseIf (eStatus And (ASB.Unit4_Shutter_Jam Or ASB.Unit4_Eject_Jam Or ASB.Unit4_KEP_Jam)) <> 0 Then
                eResult = ErrorCode.ERR_PAPER_JAM
            End If
            If eResult <> ErrorCode.SUCCESS Then
                m_eErrorState = eResult
                Return Nothing
            End If

            ' The folder is kept here, so that a close while waiting ends the wait at the cancel check.
            Dim strDir As String = m_strDir
            If strDir Is Nothing Then
                eResult = ErrorCode.ERR_ABORT
                Return Nothing
            End If
            Dim strFeeder As String = Path.Combine(strDir, "feeder")
            Dim dtEnd As DateTime = DateTime.Now.AddSeconds(ReadSetting("Timeout", 10))
            Do
                If m_bCancel Then
                    eResult = ErrorCode.ERR_ABORT
                    Return Nothing
                End If
                Dim astrFront As New List(Of String)
                For Each strFile As String In Directory.GetFiles(strFeeder)
                    Dim strName As String = Path.GetFileName(strFile)
                    If Not strName.StartsWith(".") AndAlso Not strName.EndsWith(".micr") AndAlso Not Path.GetFileNameWithoutExtension(strName).EndsWith(".back") Then
                        astrFront.Add(strFile)
                    End If
                Next
                If astrFront.Count > 0 Then
                    astrFront.Sort(StringComparer.Ordinal)
                    Return TakeDocument(astrFront(0))
                End If
                If DateTime.Now > dtEnd Then
                    eResult = ErrorCode.ERR_PAPERINSERT_TIMEOUT
                    Return Nothing
                End If
                Thread.Sleep(100)
            Loop
        End Function

        Private Function TakeDocument(ByVal strFront As String) As Document
            Dim objDocument As New Document
            Dim strBase As String = Path.Combine(Path.GetDirectoryName(strFront), Path.GetFileNameWithoutExtension(strFront))
            m_nTransactionNumber += 1
            objDocument.Number = m_nTransactionNumber
            objDocument.Name = Path.GetFileName(strBase)
            objDocument.Pocket = Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(strFront)), "pocket")
            objDocument.Front = LoadPicture(strFront)
            Dim astrBack() As String = Directory.GetFiles(Path.GetDirectoryName(strFront), objDocument.Name + ".back.*")
            If astrBack.Length > 0 Then
                objDocument.Back = LoadPicture(astrBack(0))
                File.Delete(astrBack(0))
            Else
                objDocument.Back = New Bitmap(objDocument.Front.Width, objDocument.Front.Height)
                Using objGraphics As Graphics = Graphics.FromImage(objDocument.Back)
                    objGraphics.Clear(Color.White)
                End Using
            End If
            If File.Exists(strBase + ".micr") Then
                ' The MICR line comes from the first line of a .micr text file beside the picture,
                ' unlike the real device, which reads the magnetic ink on the paper.
                objDocument.MicrLine = File.ReadAllLines(strBase + ".micr")(0)
                File.Delete(strBase + ".micr")
            End If
            File.Delete(strFront)
            Return objDocument
        End Function

        Private Shared Function LoadPicture(ByVal strFile As String) As Bitmap
            Using objFile As Image = Image.FromFile(strFile)
                Return New Bitmap(objFile)
            End Using
        End Function

        ''' <summary>
        ''' Raises StartEndorsement and draws the data handed in meanwhile. Returns False when no
        ''' data came.
        ''' </summary>
        Private Function PrintOnPaper(ByVal objDocument As Document, ByVal bBack As Boolean) As Boolean
            m_bPrintData = False
            If m_bStartStatusBack Then
                RaiseEvent StartEndorsementStatusCallback(objDocument.Number, m_strPortName)
            End If
            If Not m_bPrintData Then
                Return False
            End If
            If m_bElectronic Then
                objDocument.ElectronicBack = New Bitmap(objDocument.Back)
                DrawPrintData(objDocument.ElectronicBack)
            Else
                DrawPrintData(If(bBack, objDocument.Back, objDocument.Front))
            End If
            If m_bEndStatusBack Then
                RaiseEvent EndEndorsementStatusCallback(objDocument.Number, m_strPortName)
            End If
            Return True
        End Function

        Private Sub DrawPrintData(ByVal objPaper As Bitmap)
            Dim fTop As Single = 10
            Using objGraphics As Graphics = Graphics.FromImage(objPaper)
                If m_objPrintImage IsNot Nothing Then
                    objGraphics.DrawImage(m_objPrintImage, 10, 10, m_objPrintImage.Width, m_objPrintImage.Height)
                    fTop += m_objPrintImage.Height + 5
                End If
                If m_strPrintText IsNot Nothing Then
                    Using objFont As New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold, GraphicsUnit.Pixel)
                        objGraphics.DrawString(m_strPrintText, objFont, Brushes.Black, 10, fTop)
                    End Using
                End If
            End Using
        End Sub

        Private Sub FinishScan(ByVal objDocument As Document, ByVal bLast As Boolean)
            Eject(objDocument)
            objDocument.RGBDepth = m_eRGBDepth
            objDocument.IRDepth = m_eIRDepth
            objDocument.Dpi = m_eDpi
            Dim eSubStatus As ErrorCode = ErrorCode.SUCCESS
            If m_bMicr Then
                objDocument.Micr = ReadMicr(objDocument.MicrLine)
                If objDocument.Micr.MicrStr Is Nothing Then
                    eSubStatus = ErrorCode.ERR_MICR_NODATA
                End If
            End If
            m_objDocuments(objDocument.Number) = objDocument
            If bLast Then
                EndOperation(objDocument.Number, MainStatus.FUNCTION_DONE, eSubStatus)
            Else
                RaiseScanStatus(objDocument.Number, MainStatus.FUNCTION_DONE, eSubStatus)
            End If
        End Sub

        Private Sub Eject(ByVal objDocument As Document)
            Dim strBase As String = Path.Combine(objDocument.Pocket, objDocument.Number.ToString("000") + "_" + objDocument.Name)
            objDocument.Front.Save(strBase + ".front.png", ImageFormat.Png)
            objDocument.Back.Save(strBase + ".back.png", ImageFormat.Png)
        End Sub

        ''' <summary>
        ''' The operation is over before its last event, so that a new one can start from it.
        ''' </summary>
        Private Sub EndOperation(ByVal nTransactionNumber As Integer, ByVal eMainStatus As MainStatus, ByVal eSubStatus As ErrorCode)
            m_bBusy = False
            RaiseScanStatus(nTransactionNumber, eMainStatus, eSubStatus)
        End Sub

        Private Sub RaiseScanStatus(ByVal nTransactionNumber As Integer, ByVal eMainStatus As MainStatus, ByVal eSubStatus As ErrorCode)
            If m_bScanStatusBack Then
                RaiseEvent SCNMICRStatusCallback(nTransactionNumber, eMainStatus, eSubStatus, m_strPortName)
            End If
        End Sub
#End Region

#Region "Image and MICR data"
        ''' <summary>
        ''' The pictures are taken as 200 dpi. The gray channel keeps colour at 24 bits; 8 bits
        ''' give gray and 1 bit black and white. The IR channel is made from each pixel's red.
        ''' </summary>
        Private Shared Function MakeImage(ByVal objSource As Bitmap, ByVal bIR As Boolean, ByVal eDepth As ColorDepth, ByVal eDpi As MfScanDpi) As Bitmap
            ' The image is a picture file rescaled on the assumption that it is 200 dpi, unlike
            ' the real device, which images the paper at the set resolution.
            Dim objImage As New Bitmap(objSource, Math.Max(1, objSource.Width * eDpi \ 200), Math.Max(1, objSource.Height * eDpi \ 200))
            Dim objBits As BitmapData = objImage.LockBits(New Rectangle(0, 0, objImage.Width, objImage.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
            Dim abyPixel(objBits.Stride * objImage.Height - 1) As Byte
            Marshal.Copy(objBits.Scan0, abyPixel, 0, abyPixel.Length)
            For nIndex As Integer = 0 To abyPixel.Length - 4 Step 4
                ' Each pixel is stored as blue, green, red, alpha.
                If bIR OrElse eDepth <> ColorDepth.SCN_COLOR_DEPTH_24 Then
                    Dim nValue As Integer = abyPixel(nIndex + 2)
                    If Not bIR Then
                        nValue = (abyPixel(nIndex + 2) * 299 + abyPixel(nIndex + 1) * 587 + abyPixel(nIndex) * 114) \ 1000
                    End If
                    If eDepth = ColorDepth.SCN_COLOR_DEPTH_1 Then
                        nValue = If(nValue < 128, 0, 255)
                    End If
                    abyPixel(nIndex) = CByte(nValue)
                    abyPixel(nIndex + 1) = CByte(nValue)
                    abyPixel(nIndex + 2) = CByte(nValue)
                End If
                abyPixel(nIndex + 3) = 255
            Next
            Marshal.Copy(abyPixel, 0, objBits.Scan0, abyPixel.Length)
            objImage.UnlockBits(objBits)
            Return objImage
        End Function

        Private Function ReadMicr(ByVal strLine As String) As MicrData
            Dim objData As New MicrData
            If strLine Is Nothing Then
                objData.Status = 1
                Return objData
            End If
            If m_bClearSpace Then
                strLine = strLine.Replace(" ", "")
            End If
            objData.MicrStr = strLine
            objData.Detail = CByte(Math.Min(255, strLine.Split("?"c).Length - 1))
            If m_bParsing AndAlso m_eFont = MfMicrFont.E13B Then
                ParseE13B(strLine, objData)
            End If
            Return objData
        End Function

        ''' <summary>
        ''' Splits an E13B line: t transit t, o on-us o, a amount a (d, the dash, stays in its field).
        ''' </summary>
        Private Shared Sub ParseE13B(ByVal strLine As String, ByVal objData As MicrData)
            Dim nTransit As Integer = strLine.IndexOf("t"c)
            Dim nTransitEnd As Integer = If(nTransit < 0, -1, strLine.IndexOf("t"c, nTransit + 1))
            If nTransitEnd < 0 Then
                Return
            End If
            objData.TransitNumber = strLine.Substring(nTransit + 1, nTransitEnd - nTransit - 1).Trim()
            Dim strDigits As String = Regex.Replace(objData.TransitNumber, "[^0-9]", "")
            objData.BankNumber = strDigits.Substring(0, Math.Min(8, strDigits.Length))
            If nTransit > 0 AndAlso Char.IsDigit(strLine(nTransit - 1)) Then
                objData.EPC = strLine(nTransit - 1).ToString()
            End If
            Dim objAuxiliary As Match = Regex.Match(strLine.Substring(0, nTransit), "o([^o]*)o")
            If objAuxiliary.Success Then
                objData.AuxiliatyOnUSField = objAuxiliary.Groups(1).Value.Trim()
            End If
            Dim objOnUs As Match = Regex.Match(strLine.Substring(nTransitEnd + 1), "^([^oa]*)o([^a]*)")
            If objOnUs.Success Then
                objData.OnUSField = objOnUs.Groups(1).Value.Trim()
                objData.AccountNumber = Regex.Replace(objData.OnUSField, "[^0-9]", "")
                objData.SerialNumber = Regex.Replace(objOnUs.Groups(2).Value, "[^0-9]", "")
            End If
            If objData.AuxiliatyOnUSField IsNot Nothing Then
                objData.SerialNumber = objData.AuxiliatyOnUSField
            End If
            Dim objAmount As Match = Regex.Match(strLine.Substring(nTransitEnd + 1), "a([^a]*)a")
            If objAmount.Success Then
                objData.Amount = objAmount.Groups(1).Value.Trim()
            End If
            objData.CheckType = If(objData.AuxiliatyOnUSField IsNot Nothing, MfCheckType.CHECK_TYPE_BUSINESS, MfCheckType.CHECK_TYPE_PERSONAL)
            objData.CountryCode = MfCountryCode.COUNTRY_USA
        End Sub
#End Region

    End Class

End Namespace
