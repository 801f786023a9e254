Imports com.epson.bank.driver

''' <summary>
''' Passes the scan settings of CProperty to the device, and starts or cancels a scan.
''' </summary>
Friend Class CScan
    Private m_objProperty As CProperty = Nothing

    Public Sub Init(ByVal objProperty As CProperty)
        m_objProperty = objProperty
    End Sub

    Public Function SetBaseSetting() As ErrorCode
        Return m_objProperty.GetMfDevice().SCNSelectScanUnit(m_objProperty.GetScanMedia())
    End Function

    Public Function SetScanSetting() As ErrorCode
        Return m_objProperty.GetMfDevice().SCNSetImageQuality(m_objProperty.GetImageChannel(), m_objProperty.GetRGBColorDepth(), m_objProperty.GetIRColorDepth(), m_objProperty.GetResolution())
    End Function

    ''' <summary>
    ''' Returns once the scan has started; its result comes as a status event.
    ''' </summary>
    Public Function ScanFunction() As ErrorCode
        Return m_objProperty.GetMfDevice().SCNMICRFunction()
    End Function

    Public Function CancelScan() As ErrorCode
        Return m_objProperty.GetMfDevice().SCNMICRCancelFunction()
    End Function
End Class
