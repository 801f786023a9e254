Imports com.epson.bank.driver

''' <summary>
''' Fetches the images of the last transaction in the face, gradation and format that the
''' CImageResult asks for.
''' </summary>
Friend Class CImage
    Private m_objProperty As CProperty = Nothing

    Public Sub Init(ByVal objProperty As CProperty)
        m_objProperty = objProperty
    End Sub

    Public Function GetScanImage(ByRef objImageResult As CImageResult) As ErrorCode
        Dim objImageData As System.IO.MemoryStream = Nothing
        Dim nTransactionNumber As Integer = m_objProperty.GetTransactionNumber()
        Dim eResult As ErrorCode = m_objProperty.GetMfDevice().GetScanImage(nTransactionNumber, objImageResult.GetFace(), objImageResult.GetGradation(), objImageResult.GetFormat(), objImageData)

        objImageResult.SetImageData(nTransactionNumber, objImageData)
        Return eResult
    End Function

    ''' <summary>
    ''' A cashier's check scanned after printing is the last transaction, as a scanned check is.
    ''' </summary>
    Public Function GetCashiersCheckImage(ByRef objImageResult As CImageResult) As ErrorCode
        Return GetScanImage(objImageResult)
    End Function
End Class
