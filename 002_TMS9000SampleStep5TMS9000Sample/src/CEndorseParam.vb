Imports com.epson.bank.driver

Friend Class CEndorseParam
    ' Save the parameters selected on Endorsement tab.

    Public Sub SetEndorseType(ByVal eEndorseType As PrintingStation)    ' Set physical or electronic endorsement.
        m_eEndorseType = eEndorseType
    End Sub
    Public Function GetEndorseType() As PrintingStation                 ' Get physical or electronic endorsement.
        Return m_eEndorseType
    End Function
    Public Sub SetPrintText(ByVal bPrintText As Boolean)                ' Set whether to print the text.
        m_bPrintText = bPrintText
    End Sub
    Public Function GetPrintText() As Boolean                           ' Get whether to print the text.
        Return m_bPrintText
    End Function
    Public Sub SetPrintImage(ByVal bPrintImage As Boolean)              ' Set whether to print the picture.
        m_bPrintImage = bPrintImage
    End Sub
    Public Function GetPrintImage() As Boolean                          ' Get whether to print the picture.
        Return m_bPrintImage
    End Function

    ' Field --------------------------------
    Dim m_eEndorseType As PrintingStation = PrintingStation.PRINT_MAGNET    ' Physical endorsement.
    Dim m_bPrintText As Boolean = False                                     ' Whether to print the text.
    Dim m_bPrintImage As Boolean = False                                    ' Whether to print the picture.
End Class
