Imports com.epson.bank.driver

''' <summary>
''' The MICR line that the device read for one transaction, its result code and the parsed fields.
''' </summary>
Friend Class CMicrResult

    ''' <summary>
    ''' A Nothing objMicrData keeps the old data, which is the initial empty MicrData or an earlier
    ''' transaction's, so the getters below never meet a null reference; after a failed read they
    ''' can still show earlier fields, so check GetResult and GetTransactionNumber first.
    ''' </summary>
    Public Sub SetMicrData(ByVal nTransactionNumber As Integer, ByVal eResult As ErrorCode, ByVal objMicrData As MicrData)
        m_nTransactionNumber = nTransactionNumber
        m_eResult = eResult
        If objMicrData IsNot Nothing Then
            m_objMicrData = objMicrData
        End If
    End Sub

    Public Function GetTransactionNumber() As Integer
        Return m_nTransactionNumber
    End Function
    Public Function GetResult() As ErrorCode
        Return m_eResult
    End Function
    ''' <summary>
    ''' Each getter below reads straight from the stored MicrData, so its value is whatever the
    ''' driver filled in for the last transaction that delivered data.
    ''' </summary>
    Public Function GetStatus() As Byte
        Return m_objMicrData.Status
    End Function
    Public Function GetDetail() As Byte
        Return m_objMicrData.Detail
    End Function
    Public Function GetMicrStr() As String
        Return m_objMicrData.MicrStr
    End Function
    Public Function GetAccountNumber() As String
        Return m_objMicrData.AccountNumber
    End Function
    Public Function GetAmount() As String
        Return m_objMicrData.Amount
    End Function
    Public Function GetBankNumber() As String
        Return m_objMicrData.BankNumber
    End Function
    Public Function GetSerialNumber() As String
        Return m_objMicrData.SerialNumber
    End Function
    Public Function GetEPC() As String
        Return m_objMicrData.EPC
    End Function
    Public Function GetTransitNumber() As String
        Return m_objMicrData.TransitNumber
    End Function
    Public Function GetCheckType() As MfCheckType
        Return m_objMicrData.CheckType
    End Function
    Public Function GetCountryCode() As MfCountryCode
        Return m_objMicrData.CountryCode
    End Function
    Public Function GetOnUSField() As String
        Return m_objMicrData.OnUSField
    End Function
    Public Function GetAuxiliatyOnUSField() As String
        Return m_objMicrData.AuxiliatyOnUSField
    End Function

    ' Field --------------------------------
    Dim m_nTransactionNumber As Integer = 0
    ''' <summary>
    ''' A fresh object reports SUCCESS for transaction 0 before any SetMicrData call.
    ''' </summary>
    Dim m_eResult As ErrorCode = ErrorCode.SUCCESS
    ''' <summary>
    ''' This starts as a new MicrData rather than Nothing, so the getters work before the first read
    ''' and after a read that returned no data.
    ''' </summary>
    Dim m_objMicrData As MicrData = New MicrData
End Class
