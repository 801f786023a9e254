Imports com.epson.bank.driver

Friend Class COptionParam
    ' Save the endorsement options.

    Public Sub SetEndorsePrintMode(ByVal eEndorsePrintMode As MfEndorsePrintMode)   ' Set the print mode.
        m_eEndorsePrintMode = eEndorsePrintMode
    End Sub
    Public Function GetEndorsePrintMode() As MfEndorsePrintMode                     ' Get the print mode.
        Return m_eEndorsePrintMode
    End Function
    Public Sub SetPrnDataUnreceiveCancel(ByVal eCancel As MfCancel)                 ' Set whether to cancel scanning without print data.
        m_eCancel = eCancel
    End Sub
    Public Function GetPrnDataUnreceiveCancel() As MfCancel                         ' Get whether to cancel scanning without print data.
        Return m_eCancel
    End Function

    ' Field --------------------------------
    Dim m_eEndorsePrintMode As MfEndorsePrintMode = MfEndorsePrintMode.PRINT_MODE_NORMAL    ' Print mode.
    Dim m_eCancel As MfCancel = MfCancel.CANCEL_OFF                                         ' Whether to cancel scanning without print data.
End Class
