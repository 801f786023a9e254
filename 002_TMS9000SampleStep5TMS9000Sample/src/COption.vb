Imports com.epson.bank.driver

''' <summary>
''' Passes the process settings of CProperty, the endorsement during a check scan, to the device.
''' </summary>
Friend Class COption
    Private m_objProperty As CProperty = Nothing

    Public Sub Init(ByVal objProperty As CProperty)
        m_objProperty = objProperty
    End Sub

    ''' <summary>
    ''' Endorsement is on when there is text or a picture to print.
    ''' </summary>
    Public Function SetProcessSetting() As ErrorCode
        Return m_objProperty.GetMfDevice().SetEndorseSetting(m_objProperty.GetPrintText() OrElse m_objProperty.GetPrintImage(), m_objProperty.GetEndorseType(), m_objProperty.GetEndorsePrintMode(), m_objProperty.GetPrnDataUnreceiveCancel())
    End Function
End Class
