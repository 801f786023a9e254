Imports com.epson.bank.driver

Friend Class CPrintParam
    ' Save the parameters selected on Print tab.

    Public Sub SetPrintingNumber(ByVal byPrintingNumber As Byte)    ' Set the number of printing.
        ' No range check is made; any Byte value from 0 to 255 is stored as given.
        m_byPrintingNumber = byPrintingNumber
    End Sub
    Public Function GetPrintingNumber() As Byte                     ' Get the number of printing.
        Return m_byPrintingNumber
    End Function
    Public Sub SetAfterScanning(ByVal eScanning As ScanEnable)      ' Set whether to scan when printing.
        m_eScanning = eScanning
    End Sub
    Public Function GetAfterScanning() As ScanEnable                ' Get whether to scan when printing.
        Return m_eScanning
    End Function

    ' Field --------------------------------
    Dim m_byPrintingNumber As Byte = 1                  ' The number of printing.
    Dim m_eScanning As ScanEnable = ScanEnable.[false]  ' Whether to scan when printing.
End Class
