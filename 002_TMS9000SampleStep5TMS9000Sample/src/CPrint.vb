Imports com.epson.bank.driver

''' <summary>
''' Passes the print settings of CProperty to the device and hands it what is printed: receipts,
''' cashier's checks, roll paper and endorsements.
''' </summary>
Friend Class CPrint
    Private m_objProperty As CProperty = Nothing
    Private m_strEndorseText As String = Nothing
    Private m_objEndorseImage As Bitmap = Nothing

    Public Sub Init(ByVal objProperty As CProperty)
        m_objProperty = objProperty
    End Sub

    Public Function SetCashierscheckPrintSetting() As ErrorCode
        Return m_objProperty.GetMfDevice().SetPrintSetting(m_objProperty.GetPrintingNumber(), ScanEnable.DISABLE)
    End Function

    Public Function SetCashierscheckBaseSetting() As ErrorCode
        Return m_objProperty.GetMfDevice().SCNSelectScanUnit(ScanUnit.MPAB)
    End Function

    ''' <summary>
    ''' Each check is scanned in gray after printing, so that it can be previewed.
    ''' </summary>
    Public Function SetCashierscheckScanSetting() As ErrorCode
        Dim eResult As ErrorCode = m_objProperty.GetMfDevice().SetPrintSetting(m_objProperty.GetPrintingNumber(), ScanEnable.ENABLE)
        If eResult <> ErrorCode.SUCCESS Then
            Return eResult
        End If
        Return m_objProperty.GetMfDevice().SCNSetImageQuality(ImageTypeOption.GRAY, CType(24, ColorDepth), ColorDepth.COLOR_256GRAY, m_objProperty.GetResolution())
    End Function

    Public Function PrintCashierscheck() As ErrorCode
        Return m_objProperty.GetMfDevice().PrintFunction()
    End Function

    ''' <summary>
    ''' Called at each check's StartEndorsement: the check's face.
    ''' </summary>
    Public Function PrintCashierscheckFunction() As ErrorCode
        Return m_objProperty.GetMfDevice().PrintData("CASHIER'S CHECK" & vbCrLf & "DATE " & DateTime.Today.ToString("yyyy/MM/dd") & vbCrLf & "PAY TO THE ORDER OF", Nothing)
    End Function

    Public Function PrintReceipt() As ErrorCode
        Dim eResult As ErrorCode = m_objProperty.GetMfDevice().SetPrintSetting(1, ScanEnable.DISABLE)
        If eResult <> ErrorCode.SUCCESS Then
            Return eResult
        End If
        Return m_objProperty.GetMfDevice().PrintFunction()
    End Function

    Public Function PrintReceiptFunction(ByVal nTransactionNumber As Integer) As ErrorCode
        Return m_objProperty.GetMfDevice().PrintData("RECEIPT" & vbCrLf & "TRANSACTION No. " & nTransactionNumber.ToString("000"), Nothing)
    End Function

    Public Function PrintRollpaper() As ErrorCode
        Return m_objProperty.GetMfDevice().PrintRollPaper("RECEIPT" & vbCrLf & DateTime.Now.ToString("yyyy/MM/dd HH:mm") & vbCrLf & "THANK YOU")
    End Function

    Public Function IsRollPaperSupported() As Boolean
        Return m_objProperty.GetMfDevice().RollPaperSupported
    End Function

    ''' <summary>
    ''' Reads the endorsement text (the values of Endorse.ini, a line each) and picture
    ''' (Endorse.bmp) from the executable's folder.
    ''' </summary>
    Public Function LoadEndorseFile() As ErrorCode
        Dim strFolder As String = AppDomain.CurrentDomain.BaseDirectory
        If Not System.IO.File.Exists(System.IO.Path.Combine(strFolder, "Endorse.ini")) Then
            Return ErrorCode.ERR_NOT_FOUND
        End If
        Dim sbText As New System.Text.StringBuilder
        For Each strLine As String In System.IO.File.ReadAllLines(System.IO.Path.Combine(strFolder, "Endorse.ini"))
            If strLine.Contains("=") Then
                sbText.AppendLine(strLine.Substring(strLine.IndexOf("="c) + 1).Trim())
            End If
        Next
        m_strEndorseText = sbText.ToString()

        If Not System.IO.File.Exists(System.IO.Path.Combine(strFolder, "Endorse.bmp")) Then
            Return ErrorCode.ERR_IMAGE_FILEOPEN
        End If
        Try
            Using objFile As Image = Image.FromFile(System.IO.Path.Combine(strFolder, "Endorse.bmp"))
                m_objEndorseImage = New Bitmap(objFile)
            End Using
        Catch
            Return ErrorCode.ERR_IMAGE_FILEREAD
        End Try
        Return ErrorCode.SUCCESS
    End Function

    ''' <summary>
    ''' Called at the check's StartEndorsement: the device prints on the back of the check that
    ''' raised it, whose number this is.
    ''' </summary>
    Public Function PhysicalEndorseFunction(ByVal unTransactionNumber As UInteger) As ErrorCode
        Return m_objProperty.GetMfDevice().PrintData(If(m_objProperty.GetPrintText(), m_strEndorseText, Nothing), If(m_objProperty.GetPrintImage(), m_objEndorseImage, Nothing))
    End Function

    Public Function ElectronicEndorseFunction() As ErrorCode
        Return m_objProperty.GetMfDevice().ElectronicEndorseData(If(m_objProperty.GetPrintText(), m_strEndorseText, Nothing), If(m_objProperty.GetPrintImage(), m_objEndorseImage, Nothing))
    End Function
End Class
