''' <summary>
''' Every member here is shared module state. A Declare binds to its DLL on first call, so a missing
''' CP210xManufacturing.dll or CP210xRuntime.dll surfaces as DllNotFoundException at that call, not
''' at startup.
''' </summary>
Module CP210x_APIs
    'Description: This file contains function prototypes, constants, and structures for the CP2101-F01
    '             GPIO enabled API dll.

    'Change History
    '--------------
    'Date:          Description:
    '03/06/08       Initial Release
    '---------------------------------------------------------------------

    '================================================================================
    '                         GPIO API CONSTANTS
    '
    '       Note: These constants are based on an 8-bit storage size for the various
    '       signals.  DO NOT re-define these values.
    '================================================================================

    'Initial Device String Constant Length
    Public CP21x_DEVICE_STRING As String = New String(" "c, CP210x_MAX_DEVICE_STRLEN)
    ''' <summary>
    ''' These buffers are filled with spaces to their matching length constant, for example 126
    ''' characters for the product string. Changing a constant resizes its buffer.
    ''' </summary>
    Public CP21x_PRODUCT_STRING As String = New String(" "c, CP210x_MAX_PRODUCT_STRLEN)
    Public CP21x_SERIAL_STRING As String = New String(" "c, CP210x_MAX_SERIAL_STRLEN)

    'Global Variables for all GPIO Operations

    'Handle to the device
    Public hUSBDevice As Integer

    'Similarly indicates the modem is present (Off when port open)
    Public Const PORT_RI_ON As Byte = 1
    ''' <summary>
    ''' Each modem signal owns one bit of a byte, from 1 at bit 0 to 128 at bit 7, so signals can be
    ''' combined with Or and tested with And.
    ''' </summary>
    Public Const PORT_DCD_ON As Byte = 2
    Public Const PORT_DTR_ON As Byte = 4
    Public Const PORT_DSR_ON As Byte = 8
    Public Const PORT_TXD_ON As Byte = 16
    Public Const PORT_RXD_ON As Byte = 32
    Public Const PORT_RTS_ON As Byte = 64
    Public Const PORT_CTS_ON As Byte = 128

    'GPIO pin constants capable of being used by outside applications
    Public Const PORT_GPIO_0_ON As UShort = 256
    ''' <summary>
    ''' The GPIO and suspend bits sit above the modem byte: 256 is bit 8, up to 2048 at bit 11, then
    ''' 16384 at bit 14 and 32768 at bit 15. They need UShort because 32768 exceeds both Byte and
    ''' Short.
    ''' </summary>
    Public Const PORT_GPIO_1_ON As UShort = 512
    Public Const PORT_GPIO_2_ON As UShort = 1024
    Public Const PORT_GPIO_3_ON As UShort = 2048
    Public Const PORT_SUSPEND_ON As UShort = 16384
    Public Const PORT_SUSPEND_BAR_ON As UShort = 32768

    'General constants and file access modes used by the software to access a specific device
    Public Const SET_RS485 As Byte = &H0
    ''' <summary>
    ''' SET_RS485 is zero and &amp;HC already contains the &amp;H8 bit, so a mode test with And
    ''' &amp;H8 matches both RS422 and RS232. Compare the whole value instead.
    ''' </summary>
    Public Const SET_RS422 As Byte = &H8
    Public Const SET_RS232 As Byte = &HC

    'These constants allow customization of reads and writes to and from specific files.
    Public Const GENERIC_READ As Integer = &H80000000
    ''' <summary>
    ''' Together with GENERIC_READ this forms the dwDesiredAccess mask for CreateFile.
    ''' &amp;H80000000 is negative in an Integer, and Or-ing both gives &amp;HC0000000.
    ''' </summary>
    Public Const GENERIC_WRITE As Integer = &H40000000
    ''' <summary>
    ''' With OPEN_EXISTING, CreateFile fails instead of creating anything when the path is absent.
    ''' </summary>
    Public Const OPEN_EXISTING As Integer = 3
    Public Const FILE_ATTRIBUTE_NORMAL As Integer = &H80

    ''' <summary>
    ''' One bit per flag, so they can be combined with Or.
    ''' </summary>
    Public Const FC_OPEN_TX As Byte = &H1
    Public Const FC_OPEN_RX As Byte = &H2
    Public Const FC_CLOSE_TX As Byte = &H4
    Public Const FC_CLOSE_RX As Byte = &H8
    Public Const CP210x_RETURN_SERIAL_NUMBER As Byte = &H0
    Public Const CP210x_RETURN_DESCRIPTION As Byte = &H1
    Public Const CP210x_RETURN_FULL_PATH As Byte = &H2
    ''' <summary>
    ''' Declared as Byte, so they compare directly with the byte CP210xRT_GetPartNumber writes back.
    ''' </summary>
    Public Const CP210x_CP2101_VERSION As Byte = &H1
    Public Const CP210x_CP2102_VERSION As Byte = &H2
    Public Const CP210x_CP2103_VERSION As Byte = &H3
    Public Const CP210x_CP2104_VERSION As Byte = &H4
    Public Const CP210x_CP2105_VERSION As Byte = &H5

    '**************************
    '** Error Message Returns **
    '**************************

    'Specifies that a successful operation was completed.
    Public Const CP210x_SUCCESS As Byte = &H0
    'Specifies that the device was not found.
    Public Const CP210x_DEVICE_NOT_FOUND As Byte = &HFF
    'Specifies that the device handle is invalid.
    Public Const CP210x_INVALID_HANDLE As Byte = &H1
    'Specifies that an invalid parameter was passed into a DLL Function.
    Public Const CP210x_INVALID_PARAMETER As Byte = &H2
    'Specifies that the Device IO Failed
    Public Const CP210x_DEVICE_IO_FAILED As Byte = &H3
    'Specifies that the requested function is not supported.
    Public Const CP210x_FUNCTION_NOT_SUPPORTED As Byte = &H4
    'Specifies that global data is invalid.
    Public Const CP210x_GLOBAL_DATA_ERROR As Byte = &H5
    'Specifies that a system error occurred when reading or writing to
    ' a file.
    Public Const CP210x_FILE_ERROR As Byte = &H6
    'Specifies that the command was not able to complete properly.
    Public Const CP210x_COMMAND_FAILED As Byte = &H8
    'Specifies that the method of data access is not supported.
    Public Const CP210x_INVALID_ACCESS_TYPE As Byte = &H9


    '***************************************************************
    '* Product Customization API Constants
    '***************************************************************
    '-----------------------------------------------------------------------------
    ' Constants
    '-----------------------------------------------------------------------------
    Public Const CP210x_MAX_DEVICE_STRLEN As UShort = 256
    ''' <summary>
    ''' The product length of 126 is twice the serial length of 63.
    ''' </summary>
    Public Const CP210x_MAX_PRODUCT_STRLEN As UShort = 126
    Public Const CP210x_MAX_SERIAL_STRLEN As UShort = 63
    Public Const CP210x_MAX_MAXPOWER As UShort = 250

#Region "Product Customization API Functions"
    '***************************************************************
    '* Product Customization API Functions
    '***************************************************************
    '-----------------------------------------------------------------------------
    ' APIs that must be called on a PER DEVICE basis
    '-----------------------------------------------------------------------------

    Public Declare Function CP210x_Open Lib "CP210xManufacturing.dll" Alias _
"CP210x_Open" _
(ByVal dwDevice As Integer, _
 ByRef cyHandle As Integer) As Short

    ''' <summary>
    ''' The count comes back through the ByRef argument. The Short return is the status, to be
    ''' checked against CP210x_SUCCESS.
    ''' </summary>
    Public Declare Function CP210x_GetNumDevices Lib "CP210xManufacturing.dll" Alias _
"CP210x_GetNumDevices" _
(ByRef lpwdNumDevices As Integer) As Short

    ''' <summary>
    ''' Takes the Integer handle that CP210x_Open wrote back.
    ''' </summary>
    Public Declare Function CP210x_Close Lib "CP210xManufacturing.dll" Alias _
"CP210x_Close" _
(ByVal cyHandle As Integer) As Short

    Public Declare Function CP210x_Reset Lib "CP210xManufacturing.dll" Alias _
"CP210x_Reset" _
(ByVal cyHandle As Integer) As Short

    Public Declare Function CP210x_SetVid Lib "CP210xManufacturing.dll" Alias _
"CP210x_SetVid" _
(ByVal cyHandle As Integer, _
 ByVal wVid As Integer) As Short

    Public Declare Function CP210x_SetPid Lib "CP210xManufacturing.dll" Alias _
"CP210x_SetPid" _
(ByVal cyHandle As Integer, _
 ByVal wPid As Integer) As Short

    Public Declare Function CP210x_SetProductString Lib "CP210xManufacturing.dll" Alias _
"CP210x_SetProductString" _
(ByVal cyHandle As Integer, _
 ByVal lpProduct() As Byte, _
 ByVal bLength As Integer) As Short

    Public Declare Function CP210x_SetSerialNumber Lib "CP210xManufacturing.dll" Alias _
"CP210x_SetSerialNumber" _
(ByVal cyHandle As Integer, _
 ByVal lpSerialNumber() As Byte, _
 ByVal bLength As Integer) As Short

    Public Declare Function CP210x_SetSelfPower Lib "CP210xManufacturing.dll" Alias _
"CP210x_SetSelfPower" _
(ByVal cyHandle As Integer, _
 ByVal bSelfPower As Boolean) As Short

    ''' <summary>
    ''' CP210x_MAX_MAXPOWER is 250, and this parameter is an Integer.
    ''' </summary>
    Public Declare Function CP210x_SetMaxPower Lib "CP210xManufacturing.dll" Alias _
"CP210x_SetMaxPower" _
(ByVal cyHandle As Integer, _
 ByVal bMaxPower As Integer) As Short

    Public Declare Function CP210x_SetDeviceVersion Lib "CP210xManufacturing.dll" Alias _
"CP210x_SetDeviceVersion" _
(ByVal cyHandle As Integer, _
 ByVal wVersion As Integer) As Short

    Public Declare Function CP210x_GetDeviceVid Lib "CP210xManufacturing.dll" Alias _
"CP210x_GetDeviceVid" _
(ByVal cyHandle As Integer, _
 ByRef wVid As Integer) As Short

    ''' <summary>
    ''' Auto lets the runtime pick the ANSI or wide CreateFile entry point. On failure Win32 returns
    ''' INVALID_HANDLE_VALUE, which is -1 as an IntPtr, not zero.
    ''' </summary>
    Public Declare Auto Function CreateFile Lib "kernel32.dll" Alias _
"CreateFile" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, _
 ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As IntPtr) As IntPtr

    '--------------------------------------------------
    'Declarations for all GPIO based API Calls

    Public Declare Function CP210x_GetDeviceVersion Lib "CP210xManufacturing.dll" Alias _
"CP210x_GetDeviceVersion" _
(ByVal cyHandle As Integer, _
 ByRef wVersion As Integer) As Short

    Public Declare Function CP210x_GetDevicePid Lib "CP210xManufacturing.dll" Alias _
    "CP210x_GetDevicePid" _
    (ByVal cyHandle As Integer, _
     ByRef wPid As Integer) As Short

    ''' <summary>
    ''' bLength is ByRef so the call can report a length. The string buffer must already be long
    ''' enough, as CP21x_SERIAL_STRING is.
    ''' </summary>
    Public Declare Function CP210x_GetDeviceSerialNumber Lib "CP210xManufacturing.dll" Alias _
"CP210x_GetDeviceSerialNumber" _
(ByVal cyHandle As Integer, _
 ByVal lpSerialNumber As String, _
 ByRef bLength As Integer, _
 ByVal bConvertToUnicode As Boolean) As Short

    Public Declare Function CP210x_GetSelfPower Lib "CP210xManufacturing.dll" Alias _
"CP210x_GetSelfPower" _
(ByVal cyHandle As Integer, _
 ByRef bSelfPower As Boolean) As Short

    Public Declare Function CP210x_GetMaxPower Lib "CP210xManufacturing.dll" Alias _
"CP210x_GetMaxPower" _
(ByVal cyHandle As Integer, _
 ByRef bMaxPower As Integer) As Short

    Public Declare Function CP210xRT_ReadLatch Lib "CP210xRuntime.dll" Alias _
"CP210xRT_ReadLatch" _
(ByVal cyHandle As Integer, _
 ByRef lpbLatch As Byte) As Short

    Public Declare Function CP210xRT_WriteLatch Lib "CP210xRuntime.dll" Alias _
"CP210xRT_WriteLatch" _
(ByVal cyHandle As Integer, _
 ByVal bMask As Byte, _
 ByVal bLatch As Byte) As Short

    Public Declare Function CP210xRT_GetPartNumber Lib "CP210xRuntime.dll" Alias _
"CP210xRT_GetPartNumber" _
(ByVal cyHandle As Integer, _
 ByRef lpbPartNum As Byte) As Short

    ''' <summary>
    ''' The product and serial buffers are padded with spaces, so results may need trimming to the
    ''' reported length.
    ''' </summary>
    Public Declare Function CP210xRT_GetDeviceProductString Lib "CP210xRuntime.dll" Alias _
"CP210xRT_GetDeviceProductString" _
(ByVal cyHandle As Integer, _
 ByVal lpProduct As String, _
 ByRef lpbLength As Integer, _
 ByVal bConvertToUnicode As Boolean) As Short

    Public Declare Function CP210xRT_GetDeviceSerialNumber Lib "CP210xRuntime.dll" Alias _
"CP210xRT_GetDeviceSerialNumber" _
(ByVal cyHandle As Integer, _
 ByVal lpSerialNumber As String, _
 ByRef lpbLength As Integer, _
 ByVal bConvertToASCII As Boolean) As Short

    Public Declare Function CP210xRT_GetDeviceInterfaceString Lib "CP210xRuntime.dll" Alias _
"CP210xRT_GetDeviceInterfaceString" _
(ByVal cyHandle As Integer, _
 <Runtime.InteropServices.Out()> ByVal lpInterfaceString() As Char, _
 ByRef lpbLength As Integer, _
 ByVal bConvertToASCII As Boolean) As Short

#End Region

End Module
