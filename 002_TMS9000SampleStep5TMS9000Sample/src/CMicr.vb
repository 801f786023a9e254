Imports com.epson.bank.driver

''' <summary>
''' Passes the MICR settings of CProperty to the device and fetches the MICR result of the last
''' transaction.
''' </summary>
Friend Class CMicr
    Private m_objProperty As CProperty = Nothing

    Public Sub Init(ByVal objProperty As CProperty)
        m_objProperty = objProperty
    End Sub

    Public Function SetMicrSetting() As ErrorCode
        Return m_objProperty.GetMfDevice().MICRSetting(True, m_objProperty.GetFont(), m_objProperty.GetParsing(), m_objProperty.GetClearSpace())
    End Function

    ''' <summary>
    ''' Turns MICR reading off; the stored settings stay for the next check scan.
    ''' </summary>
    Public Function ClearMicrSetting() As ErrorCode
        Return m_objProperty.GetMfDevice().MICRSetting(False, m_objProperty.GetFont(), m_objProperty.GetParsing(), m_objProperty.GetClearSpace())
    End Function

    Public Function GetMicr(ByRef objMicrResult As CMicrResult) As ErrorCode
        Dim objMicrData As MicrData = Nothing
        Dim nTransactionNumber As Integer = m_objProperty.GetTransactionNumber()
        Dim eResult As ErrorCode = m_objProperty.GetMfDevice().GetMicrResult(nTransactionNumber, objMicrData)

        objMicrResult.SetMicrData(nTransactionNumber, eResult, objMicrData)
        Return eResult
    End Function

    Public Function CleaningMicr() As ErrorCode
        Return m_objProperty.GetMfDevice().MICRCleaning()
    End Function
End Class
