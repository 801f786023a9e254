Imports com.epson.bank.driver

''' <summary>
''' Asks for one image (face, gradation, format) and holds what the device returned for it.
''' </summary>
Friend Class CImageResult

    ''' <summary>
    ''' CImage.GetScanImage reads the face, gradation and format below as its request to the device,
    ''' so set them before that call; until then the request is front, gray, BMP.
    ''' </summary>
    Public Sub SetFace(ByVal eFace As ScanSide)
        m_eFace = eFace
    End Sub
    Public Function GetFace() As ScanSide
        Return m_eFace
    End Function
    Public Sub SetGradation(ByVal eGradation As ImageType)
        m_eGradation = eGradation
    End Sub
    Public Function GetGradation() As ImageType
        Return m_eGradation
    End Function
    Public Sub SetFormat(ByVal eFormat As Format)
        m_eFormat = eFormat
    End Sub
    Public Function GetFormat() As Format
        Return m_eFormat
    End Function

    ''' <summary>
    ''' CImage.GetScanImage calls this whatever the device returned, so after a failed fetch the
    ''' transaction number still changes and the stream may be Nothing; check the ErrorCode before
    ''' using the data.
    ''' </summary>
    Public Sub SetImageData(ByVal nTransactionNumber As Integer, ByVal objImageData As System.IO.MemoryStream)
        m_nTransactionNumber = nTransactionNumber
        m_objImageData = objImageData
    End Sub
    Public Function GetTransactionNumber() As Integer
        Return m_nTransactionNumber
    End Function
    Public Function GetImageData() As System.IO.Stream
        Return m_objImageData
    End Function
    Public Function GetImageSize() As Integer
        ' The size is the stream length in bytes, or 0 while no data is set; CInt throws
        ' OverflowException for a stream longer than Integer.MaxValue.
        Return If(m_objImageData Is Nothing, 0, CInt(m_objImageData.Length))
    End Function

    ''' <summary>
    ''' The bitmap reads the image data, which stays open until FreeImage.
    ''' </summary>
    Public Function GetBitmapImage() As Bitmap
        ' The bitmap is built once and cached: later calls return the same object until FreeImage,
        ' and Nothing while no data is set.
        If m_objBitmap Is Nothing AndAlso m_objImageData IsNot Nothing Then
            m_objBitmap = New Bitmap(m_objImageData)
        End If
        Return m_objBitmap
    End Function
    ''' <summary>
    ''' Only the cached bitmap is disposed and cleared, so the next GetBitmapImage builds a fresh
    ''' one from the stored data.
    ''' </summary>
    Public Sub FreeImage()
        If m_objBitmap IsNot Nothing Then
            m_objBitmap.Dispose()
            m_objBitmap = Nothing
        End If
    End Sub

    ' Field --------------------------------
    Dim m_eFace As ScanSide = ScanSide.Front
    Dim m_eGradation As ImageType = ImageType.GRAY
    Dim m_eFormat As Format = Format.FILE_FORMAT_BMP
    Dim m_nTransactionNumber As Integer = 0
    Dim m_objImageData As System.IO.MemoryStream = Nothing
    Dim m_objBitmap As Bitmap = Nothing
End Class
