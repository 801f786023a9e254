' Stand-in for the scanner's driver library (com.epson.bank.driver): what the device read from one
' document's MICR line, and the fields that parsing found in it.
Namespace com.epson.bank.driver

    Public Class MicrData
        ''' <summary>
        ''' Nothing when the document has no MICR line. Status is then 1; Detail counts the
        ''' characters that could not be read ("?").
        ''' </summary>
        Public MicrStr As String = Nothing
        Public Status As Byte = 0
        Public Detail As Byte = 0

        Public TransitNumber As String = Nothing
        Public BankNumber As String = Nothing
        Public EPC As String = Nothing
        Public AuxiliatyOnUSField As String = Nothing
        Public OnUSField As String = Nothing
        Public AccountNumber As String = Nothing
        Public SerialNumber As String = Nothing
        Public Amount As String = Nothing
        Public CheckType As MfCheckType = MfCheckType.CHECK_TYPE_UNKNOWN
        Public CountryCode As MfCountryCode = MfCountryCode.COUNTRY_UNKNOWN
    End Class

End Namespace
