Option Strict Off
Option Explicit On
Module D2XX_mod

#Region " Declarations "

    ''' <summary>
    ''' The values are plain bits per second, so a member can be passed straight to FT_SetBaudRate.
    ''' </summary>
    Public Enum FT_BAUD As Integer
        FT_BAUD_300 = 300
        FT_BAUD_600 = 600
        FT_BAUD_1200 = 1200
        FT_BAUD_2400 = 2400
        FT_BAUD_4800 = 4800
        FT_BAUD_9600 = 9600
        FT_BAUD_14400 = 14400
        FT_BAUD_19200 = 19200
        FT_BAUD_38400 = 38400
        FT_BAUD_57600 = 57600
        FT_BAUD_115200 = 115200
        FT_BAUD_230400 = 230400
        FT_BAUD_460800 = 460800
        FT_BAUD_921600 = 921600
    End Enum

    ''' <summary>
    ''' The values are the actual number of data bits. The Byte base type sets the size passed to
    ''' FT_SetDataCharacteristics.
    ''' </summary>
    Public Enum FT_BITS As Byte
        FT_BITS_8 = 8
        FT_BITS_7 = 7
        FT_BITS_6 = 6
        FT_BITS_5 = 5
    End Enum

    ''' <summary>
    ''' Each value is a single bit in the high byte, and all of them fit in a Short.
    ''' </summary>
    Public Enum FT_FLOW As Short
        FT_FLOW_NONE = &H0
        FT_FLOW_RTS_CTS = &H100
        FT_FLOW_DTR_DSR = &H200
        FT_FLOW_XON_XOFF = &H400
    End Enum

    Public Enum FT_PARITY As Byte
        FT_PARITY_NONE = 0
        FT_PARITY_ODD = 1
        FT_PARITY_EVEN = 2
        FT_PARITY_MARK = 3
        FT_PARITY_SPACE = 4
    End Enum

    ''' <summary>
    ''' The bits can be combined: FT_PURGE_RX Or FT_PURGE_TX gives 3, which clears both queues in
    ''' one FT_Purge call.
    ''' </summary>
    Public Enum FT_PURGE_ As Byte
        FT_PURGE_RX = 1
        FT_PURGE_TX = 2
    End Enum

    ''' <summary>
    ''' The members after FT_OK take consecutive values from 1 to 17 in declaration order. These
    ''' values are read as the driver's return codes, so inserting or reordering a member shifts
    ''' every code after it.
    ''' </summary>
    Public Enum FT_STATUS As Integer
        FT_OK = 0
        FT_INVALID_HANDLE
        FT_DEVICE_NOT_FOUND
        FT_DEVICE_NOT_OPENED
        FT_IO_ERROR
        FT_INSUFFICIENT_RESOURCES
        FT_INVALID_PARAMETER
        FT_INVALID_BAUD_RATE
        FT_DEVICE_NOT_OPENED_FOR_ERASE
        FT_DEVICE_NOT_OPENED_FOR_WRITE
        FT_FAILED_TO_WRITE_DEVICE
        FT_EEPROM_READ_FAILED
        FT_EEPROM_WRITE_FAILED
        FT_EEPROM_ERASE_FAILED
        FT_EEPROM_NOT_PRESENT
        FT_EEPROM_NOT_PROGRAMMED
        FT_INVALID_ARGS
        FT_OTHER_ERROR
    End Enum

    ''' <summary>
    ''' These values are driver codes, not counts. One stop bit is 0, 1.5 stop bits is 1 and 2 stop
    ''' bits is 2.
    ''' </summary>
    Public Enum FT_STOP As Byte
        FT_STOP_BITS_1 = 0
        FT_STOP_BITS_1_5 = 1
        FT_STOP_BITS_2 = 2
    End Enum

#End Region

    ''' <summary>
    ''' These flags tell FT_OpenEx whether its byte array holds a serial number or a description.
    ''' </summary>
    Public Const FT_OPEN_BY_SERIAL_NUMBER As Integer = 1
    Public Const FT_OPEN_BY_DESCRIPTION As Integer = 2
    ''' <summary>
    ''' &amp;H80000000 is the sign bit, so this Integer constant is negative (-2147483648). It still
    ''' works as a flag bit. FT_LIST_MASK combines the three flags into &amp;HE0000000.
    ''' </summary>
    Public Const FT_LIST_NUMBER_ONLY As Integer = &H80000000
    Public Const FT_LIST_BY_INDEX As Integer = &H40000000
    Public Const FT_LIST_ALL As Integer = &H20000000
    Public Const FT_LIST_MASK As Integer = (FT_LIST_NUMBER_ONLY Or FT_LIST_BY_INDEX Or FT_LIST_ALL)
    ''' <summary>
    ''' These are event bits for FT_SetEventNotification. Or them together to be signalled on both
    ''' received characters and modem status changes.
    ''' </summary>
    Public Const FT_EVENT_RXCHAR As Integer = &H1
    Public Const FT_EVENT_MODEM_STATUS As Integer = &H2

    ' Listing of Devices
    '   pvArg1 Pointer to location to store number of devices OR array of pointers to device description strings
    '  with Flags FT_LIST_NUMBER_ONLY, *pvArg1 is a DWORD (int)
    '    with Flags FT_LIST_ALL, pv_args is an array of pointers to strings
    '  pvArg2 Pointer to array of pointers OR DWORD value indicating device
    '  dwFlags Flags
    Public Declare Function FT_ListDevices Lib "FTD2XX.DLL" (ByRef pArg1 As Integer, ByVal pArg2 As Integer, ByVal Flags As Integer) As FT_STATUS

    ' Listing of Devices
    '   pvArg1 Pointer to location to store number of devices OR array of pointers to device description strings
    '  with Flags FT_LIST_NUMBER_ONLY, *pvArg1 is a DWORD 
    '    with Flags FT_LIST_ALL, pv_args is an array of pointers to strings
    '  pvArg2 Pointer to array of pointers OR DWORD value indicating device
    '  dwFlags Flags
    Public Declare Function FT_ListDevices Lib "FTD2XX.DLL" (ByVal pArg1 As Integer, ByVal pArg2 As Byte(), ByVal Flags As Integer) As FT_STATUS

    ' Open port and return a Handle
    Public Declare Function FT_Open Lib "FTD2XX.DLL" (ByVal deviceNumber As Integer, ByRef pHandle As Integer) As FT_STATUS

    ' Open port by serial number or Description and return a Handle
    Public Declare Function FT_OpenEx Lib "FTD2XX.DLL" (ByVal pArg1 As Byte(), ByVal Flags As Integer, ByRef pHandle As Integer) As FT_STATUS

    ' Close a port
    Public Declare Function FT_Close Lib "FTD2XX.DLL" (ByVal pHandle As Integer) As FT_STATUS

    ' Read BytesToRead
    '   pvBuffer Pointer to location to store BytesToRead to be read
    '   dw_BufferSize Buffer Size
    '   lpBytesReturned Pointer to a variable of type integer which gets populated with the number of bytes that
    '  are available for reading.
    Public Declare Function FT_Read Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal lpBuffer As String, ByVal nBufferSize As Integer, ByRef lpBytesReturned As Integer) As FT_STATUS

    ' Write BytesToRead
    '   pvBuffer Pointer to Array of BytesToRead to be written
    '   dw_BufferSize Buffer Size
    '   lpBytesWritten Pointer to variable of type integer which gets populated with the number of bytes
    '  that are sucessfully written.
    Public Declare Function FT_Write Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal lpBuffer As String, ByVal nBufferSize As Integer, ByRef lpBytesWritten As Integer) As FT_STATUS

    ' Read BytesToRead
    '   pvBuffer Pointer to location to store BytesToRead to be read
    '   dw_BufferSize Buffer Size
    '   lpBytesReturned Pointer to a variable of type integer which gets populated with the number of bytes that
    '  are available for reading.
    Public Declare Function FT_Read Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal lpBuffer As Byte(), ByVal nBufferSize As Integer, ByRef lpBytesReturned As Integer) As FT_STATUS

    ' Write BytesToRead
    '   pvBuffer Pointer to Array of BytesToRead to be written
    '   dw_BufferSize Buffer Size
    '   lpBytesWritten Pointer to variable of type integer which gets populated with the number of bytes
    '  that are sucessfully written.
    Public Declare Function FT_Write Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal lpBuffer As Byte(), ByVal nBufferSize As Integer, ByRef lpBytesWritten As Integer) As FT_STATUS

    ''' <summary>
    ''' ftHandle is the Integer returned by FT_Open or FT_OpenEx. Every call below takes that
    ''' handle, and it is no longer valid after FT_Close.
    ''' </summary>
    Public Declare Function FT_SetBaudRate Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal BaudRate As Integer) As FT_STATUS

    Public Declare Function FT_SetDataCharacteristics Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal WordLength As FT_BITS, ByVal StopBits As FT_STOP, ByVal Parity As FT_PARITY) As FT_STATUS

    ''' <summary>
    ''' XonChar and XoffChar only take effect with FT_FLOW_XON_XOFF.
    ''' </summary>
    Public Declare Function FT_SetFlowControl Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal FlowControl As FT_FLOW, ByVal XonChar As Byte, ByVal XoffChar As Byte) As FT_STATUS

    Public Declare Function FT_ResetDevice Lib "FTD2XX.DLL" (ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_SetDtr Lib "FTD2XX.DLL" (ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_ClrDtr Lib "FTD2XX.DLL" (ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_SetRts Lib "FTD2XX.DLL" (ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_ClrRts Lib "FTD2XX.DLL" (ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_GetModemStatus Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByRef pModemStatus As Long) As FT_STATUS

    ''' <summary>
    ''' EventCharEnabled and ErrorCharEnabled are byte flags: 0 turns the character off and any
    ''' other value turns it on.
    ''' </summary>
    Public Declare Function FT_SetChars Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal EventChar As Byte, ByVal EventCharEnabled As Byte, ByVal ErrorChar As Byte, ByVal ErrorCharEnabled As Byte) As FT_STATUS
    Public Declare Function FT_Purge Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal Mask As Integer) As FT_STATUS

    ''' <summary>
    ''' Both timeouts are in milliseconds. When a timeout expires, FT_Read and FT_Write return with
    ''' fewer bytes than requested, so check the byte count they return.
    ''' </summary>
    Public Declare Function FT_SetTimeouts Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal ReadTimeout As Integer, ByVal WriteTimeout As Integer) As FT_STATUS

    ''' <summary>
    ''' dwRxBytes receives the number of bytes waiting in the receive queue. Reading exactly that
    ''' many returns without waiting for the read timeout.
    ''' </summary>
    Public Declare Function FT_GetQueueStatus Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByRef dwRxBytes As Integer) As FT_STATUS

    Public Declare Function FT_SetEventNotification Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByVal Mask As Integer, ByVal Param As Long) As FT_STATUS

    Public Declare Function FT_GetEventStatus Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByRef dwEventsDWord As Integer) As FT_STATUS

    Public Declare Function FT_GetStatus Lib "FTD2XX.DLL" (ByVal ftHandle As Integer, ByRef dwRxBytes As Integer, ByRef dwTxBytes As Integer, ByRef dwEventDWord As Integer) As FT_STATUS

    Public Declare Function FT_SetBreakOn Lib "FTD2XX.DLL" (ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_SetBreakOff Lib "FTD2XX.DLL" (ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_CreateDeviceInfoList Lib "FTD2XX.DLL" (ByRef pArg1 As Integer) As FT_STATUS

    Public Declare Function FT_GetDeviceInfoDetail Lib "FTD2XX.DLL" (ByVal dwIndex As Integer, ByRef lpdwFlags As Integer, ByRef lpdwType As Integer, ByRef lpdwID As Integer, ByRef lpdwLocId As Integer, ByRef pcSerialNumber As String, ByRef pcDescription As String, ByRef ftHandle As Integer) As FT_STATUS

    ''' <summary>
    ''' Unlike the other declarations, this returns a plain Integer. Compare the result with
    ''' CInt(FT_STATUS.FT_OK), or convert it before use.
    ''' </summary>
    Public Declare Function FT_GetDeviceInfo Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngFT_Type As Integer, ByRef lngID As Integer, ByVal pucSerialNumber() As Byte, ByVal pucDescription() As Byte, ByRef pvDummy As Byte) As Integer

End Module
