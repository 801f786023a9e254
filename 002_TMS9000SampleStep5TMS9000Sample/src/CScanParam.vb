Imports com.epson.bank.driver

Friend Class CScanParam
    ' Save the parameters selected on Scan tab.

    Public Sub SetScanMedia(ByVal eScanMedia As ScanUnit)           ' Set the scanning media.
        m_eScanMedia = eScanMedia
    End Sub
    Public Function GetScanMedia() As ScanUnit                      ' Get the scanning media.
        Return m_eScanMedia
    End Function
    Public Sub SetImageChannel(ByVal eImageChannel As ImageTypeOption)  ' Set the image channel.
        m_eImageChannel = eImageChannel
    End Sub
    Public Function GetImageChannel() As ImageTypeOption            ' Get the image channel.
        Return m_eImageChannel
    End Function
    Public Sub SetRGBColorDepth(ByVal eRGBColorDepth As ColorDepth) ' Set the RGB color depth.
        m_eRGBColorDepth = eRGBColorDepth
    End Sub
    Public Function GetRGBColorDepth() As ColorDepth                ' Get the RGB color depth.
        Return m_eRGBColorDepth
    End Function
    Public Sub SetIRColorDepth(ByVal eIRColorDepth As ColorDepth)   ' Set the IR color depth.
        m_eIRColorDepth = eIRColorDepth
    End Sub
    Public Function GetIRColorDepth() As ColorDepth                 ' Get the IR color depth.
        Return m_eIRColorDepth
    End Function
    Public Sub SetResolution(ByVal eResolution As MfScanDpi)        ' Set the resolution.
        m_eResolution = eResolution
    End Sub
    Public Function GetResolution() As MfScanDpi                    ' Get the resolution.
        Return m_eResolution
    End Function

    ' Field --------------------------------
    Dim m_eScanMedia As ScanUnit = ScanUnit.MPAB                    ' Scanning media.
    Dim m_eImageChannel As ImageTypeOption = ImageTypeOption.GRAY   ' Image channel.
    Dim m_eRGBColorDepth As ColorDepth = CType(24, ColorDepth)      ' RGB color depth.
    Dim m_eIRColorDepth As ColorDepth = ColorDepth.COLOR_256GRAY    ' IR color depth.
    Dim m_eResolution As MfScanDpi = MfScanDpi.DPI200               ' Resolution.
End Class
