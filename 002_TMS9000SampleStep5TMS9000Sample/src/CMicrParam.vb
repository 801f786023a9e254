Imports com.epson.bank.driver

Friend Class CMicrParam
    ' Save the parameters selected on MICR tab.

    Public Sub SetFont(ByVal eFont As MfMicrFont)               ' Set the MICR font.
        m_eFont = eFont
    End Sub
    Public Function GetFont() As MfMicrFont                     ' Get the MICR font.
        Return m_eFont
    End Function
    Public Sub SetParsing(ByVal bParsing As Boolean)            ' Set whether to parse the MICR line.
        m_bParsing = bParsing
    End Sub
    Public Function GetParsing() As Boolean                     ' Get whether to parse the MICR line.
        Return m_bParsing
    End Function
    Public Sub SetClearSpace(ByVal bClearSpace As Boolean)      ' Set whether to clear spaces.
        m_bClearSpace = bClearSpace
    End Sub
    Public Function GetClearSpace() As Boolean                  ' Get whether to clear spaces.
        Return m_bClearSpace
    End Function

    ' Field --------------------------------
    Dim m_eFont As MfMicrFont = MfMicrFont.E13B     ' MICR font.
    Dim m_bParsing As Boolean = False               ' Whether to parse the MICR line.
    Dim m_bClearSpace As Boolean = False            ' Whether to clear spaces.
End Class
