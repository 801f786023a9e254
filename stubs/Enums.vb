' Stand-in for the scanner's driver library (com.epson.bank.driver): the enums that the programs
' and their classes use, with the values that the code fixes.
Namespace com.epson.bank.driver

    Public Enum ErrorCode
        SUCCESS = 0
        ERR_TYPE = -10
        ERR_OPENED = -20
        ERR_NO_PRINTER = -30
        ERR_NO_TARGET = -40
        ERR_NO_MEMORY = -50
        ERR_HANDLE = -60
        ERR_TIMEOUT = -70
        ERR_ACCESS = -80
        ERR_PARAM = -90
        ERR_NOT_SUPPORT = -100
        ERR_OFFLINE = -110
        ERR_NOT_EPSON = -120
        ERR_WITHOUT_CB = -130
        ERR_BUFFER_OVER_FLOW = -140
        ERR_REGISTRY = -150
        ERR_NOT_FOUND = -220
        ERR_IMAGE_FILEOPEN = -230
        ERR_IMAGE_UNKNOWNFORMAT = -240
        ERR_IMAGE_FILEREAD = -290
        ERR_PAPERINSERT_TIMEOUT = -300
        ERR_EXEC_FUNCTION = -310
        ERR_EXEC_MICR = -320
        ERR_EXEC_SCAN = -330
        ERR_RESET = -400
        ERR_THREAD = -420
        ERR_ABORT = -430
        ERR_MICR = -440
        ERR_SCAN = -450
        ERR_LINE_OVERFLOW = -460
        ERR_NOT_EXEC = -470
        ERR_SIZE = -1000
        ERR_PAPER_PILED = -1010
        ERR_PAPER_JAM = -1020
        ERR_COVER_OPEN = -1030
        ERR_MICR_NODATA = -1040
        ERR_MICR_BADDATA = -1050
        ERR_MICR_PARSE = -1060
        ERR_MICR_NOISE = -1070
        ERR_SCN_COMPRESS = -1080
        ERR_PAPER_EXIST = -1090
        ERR_PAPER_INSERT = -1100
        ERR_SCN_IQA = -1120
        ERR_BARCODE_NODATA = -1130
        ERR_PRINT_DATA_LENGTH_EXCEED = -1180
        ERR_PRINT_DATA_UNRECEIVE = -1190
        ERR_EXEC_SCAN_CHECK_CONTINUOUS = -2000
        ERR_EXEC_SCAN_CHECK_ONEBYONE = -2010
        ERR_EXEC_SCAN_IDCARD = -2020
        ERR_EXEC_PRINT_ROLLPAPER = -2030
        ERR_EXEC_PRINT_VALIDATION = -2040
        ERR_FAIL_LOAD_MODULE = -9999
        ERR_UNKNOWN = -9999
    End Enum

    Public Enum OpenType
        OPEN_TYPE_DEVICE_NAME = 2
    End Enum

    Public Enum MainStatus
        FUNCTION_ERROR = 1
        FUNCTION_DONE = 203
    End Enum

    <Flags()> _
    Public Enum ASB
        Cover_Open = 32
        Roll_Paper_Empty = 4096
        Unit4_Shutter_Jam = 262144
        Unit4_Eject_Jam = 2097152
        Unit4_KEP_Jam = 1073741824
    End Enum

    <Flags()> _
    Public Enum InkASB
        Nearly_4_kilopage = 1
        Replace_ink_cartridge = 2
    End Enum

    Public Enum ScanSide
        FRONT = 0
        BACK = 1
    End Enum

    Public Enum ImageType
        GRAY = 0
        IR = 1
    End Enum

    Public Enum Format
        FILE_FORMAT_TIFF = 1
        FILE_FORMAT_BMP = 3
        FILE_FORMAT_JPEG = 6
    End Enum

    Public Enum ScanUnit
        MPAB = 0
        SCN_UNIT_ADF_CHECK = 0
        ADF = 1
        SCN_UNIT_ADF_CARD = 1
    End Enum

    ''' <summary>
    ''' 0 to 4 scan the gray channel, 5 the IR channel, 10 to 14 both.
    ''' </summary>
    Public Enum ImageTypeOption
        GRAY = 0
        SCN_IMF_GRAY = 0
        GRAY_CALIBRATION = 1
        SCN_IMF_HSSHFHSBHRR = 1
        SCN_IMF_HSSHF = 2
        SCN_IMF_HSBHR = 3
        SCN_IMF_HSSHR = 4
        IR = 5
        SCN_IMF_IR = 5
        GRAY_IR = 10
        SCN_IMF_HSBHFGRAY = 10
        SCN_IMF_HSBHF = 11
        SCN_IMF_HSIRHSSHF = 12
        SCN_IMF_HSIRHSSHR = 13
        GRAY_CALIBRATION_IR = 14
        SCN_IMF_HSIRHSSHFHSBHRR = 14
    End Enum

    Public Enum ColorDepth
        SCN_COLOR_DEPTH_1 = 1
        COLOR_2GRAY = 1
        SCN_COLOR_DEPTH_8 = 8
        COLOR_256GRAY = 8
        SCN_COLOR_DEPTH_24 = 24
    End Enum

    Public Enum MfScanDpi
        DPI100 = 100
        SCN_RESO_100 = 100
        DPI120 = 120
        SCN_RESO_120 = 120
        DPI200 = 200
        SCN_RESO_200 = 200
        DPI240 = 240
        SCN_RESO_240 = 240
        DPI300 = 300
        SCN_RESO_300 = 300
        DPI600 = 600
        SCN_RESO_600 = 600
    End Enum

    Public Enum MfMicrFont
        E13B = 0
        SCN_FONT_E13B = 0
        CMC7 = 1
        SCN_FONT_C = 1
    End Enum

    Public Enum ScanEnable
        ENABLE = 0
        [TRUE] = 0
        DISABLE = 1
        [FALSE] = 1
    End Enum

    Public Enum PrintingStation
        PRINT_MAGNET = 0
        PRINT_STAPLE = 1
    End Enum

    Public Enum MfEndorsePrintMode
        PRINT_MODE_NORMAL = 0
        PRINT_MODE_SPEED_PRIO = 1
    End Enum

    Public Enum MfCancel
        CANCEL_OFF = 0
        CANCEL_ON = 1
    End Enum

    Public Enum MfCheckType
        CHECK_TYPE_UNKNOWN = 0
        CHECK_TYPE_PERSONAL = 1
        CHECK_TYPE_BUSINESS = 2
    End Enum

    Public Enum MfCountryCode
        COUNTRY_UNKNOWN = 0
        COUNTRY_USA = 1
    End Enum

End Namespace
