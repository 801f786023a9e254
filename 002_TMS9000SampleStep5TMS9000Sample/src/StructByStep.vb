''' <summary>
''' Holds one set of control selections as public fields with defaults, and Copy overwrites every
''' field of this instance from another instance. Since each field is an Integer, Boolean or Byte,
''' the copy leaves the two objects independent, so a later change to either does not reach the
''' other.
''' </summary>
Public Class StructByStep

    Public nRadio_ScanningMedia As Integer = 0
    Public nRadio_ImageChannel As Integer = 0
    Public nRadio_RGBColorDepth As Integer = 0
    Public nRadio_IRColorDepth As Integer = 0
    Public bCheck_Scan_SaveFile As Boolean = True
    Public nCombo_Resolution As Integer = 3
    Public nRadio_MICRFont As Integer = 0
    Public bCheck_MICR_ClearSpace As Boolean = False
    Public bCheck_MICR_SaveFile As Boolean = False
    Public nCombo_PrintStation As Integer = 0
    Public bCheck_Print_Scanning As Boolean = False
    ''' <summary>
    ''' Starts at 1, the same default as the printing number kept in CPrintParam.
    ''' </summary>
    Public byNumeric_Printing_Number As Byte = 1

    Public bIsRollPaperSupported As Boolean = True

    Public nRadio_PrintType As Integer = 0
    Public nRadio_PrintMode As Integer = 0
    Public bCheck_Endorsement_PrintText As Boolean = False
    Public bCheck_Endorsement_PrintImage As Boolean = False
    Public bCheck_Endorsement_PrnDataUnreceiveCancel As Boolean = False

    ''' <summary>
    ''' sData must not be Nothing, or the first read throws a NullReferenceException; a field added
    ''' to this class needs its own line here, or Copy leaves that field at its old value.
    ''' </summary>
    public sub Copy(ByVal  sData as StructByStep) 
        nRadio_ScanningMedia = sData.nRadio_ScanningMedia
        nRadio_ImageChannel = sData.nRadio_ImageChannel
        nRadio_RGBColorDepth = sData.nRadio_RGBColorDepth
        nRadio_IRColorDepth = sData.nRadio_IRColorDepth
        bCheck_Scan_SaveFile = sData.bCheck_Scan_SaveFile

        nCombo_Resolution = sData.nCombo_Resolution
        nRadio_MICRFont = sData.nRadio_MICRFont
        bCheck_MICR_ClearSpace = sData.bCheck_MICR_ClearSpace
        bCheck_MICR_SaveFile = sData.bCheck_MICR_SaveFile

        nCombo_PrintStation = sData.nCombo_PrintStation
        bCheck_Print_Scanning = sData.bCheck_Print_Scanning
        byNumeric_Printing_Number = sData.byNumeric_Printing_Number

        bIsRollPaperSupported = sData.bIsRollPaperSupported

        nRadio_PrintType = sData.nRadio_PrintType
        nRadio_PrintMode = sData.nRadio_PrintMode
        bCheck_Endorsement_PrintText = sData.bCheck_Endorsement_PrintText
        bCheck_Endorsement_PrintImage = sData.bCheck_Endorsement_PrintImage
        bCheck_Endorsement_PrnDataUnreceiveCancel = sData.bCheck_Endorsement_PrnDataUnreceiveCancel
    end sub

End Class
