'Declarations of the chip maker's D2XX driver library, FTD2XX.DLL, as Form1 calls them.
Module FTD2XX
    Public FT_Status As Integer
    Public FT_Handle As IntPtr
    Public FT_Serial_Number As String
    Public FT_Description As String

    Public Declare Function FT_GetNumberOfDevices Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByRef deviceCount As Integer, ByVal unused As String, ByVal dwFlags As Integer) As Integer
    ''' <summary>
    ''' Here the driver writes into the passed String, which must already be long enough to hold the
    ''' reply.
    ''' </summary>
    Public Declare Function FT_GetDeviceString Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByVal deviceIndex As Integer, ByVal buffer As String, ByVal dwFlags As Integer) As Integer
    Public Declare Function FT_OpenByIndex Lib "FTD2XX.DLL" Alias "FT_Open" (ByVal iDevice As Integer, ByRef ftHandle As IntPtr) As Integer
    Public Declare Function FT_Close Lib "FTD2XX.DLL" (ByVal ftHandle As IntPtr) As Integer
    Public Declare Function FT_Purge Lib "FTD2XX.DLL" (ByVal ftHandle As IntPtr, ByVal mask As Integer) As Integer
    ''' <summary>
    ''' A 0 bit in ucMask makes that pin an input; the tests expect mask 0 with mode 1 on Read and
    ''' mode 0 on close.
    ''' </summary>
    Public Declare Function FT_SetBitMode Lib "FTD2XX.DLL" (ByVal ftHandle As IntPtr, ByVal ucMask As Byte, ByVal ucMode As Byte) As Integer
    Public Declare Function FT_GetBitMode Lib "FTD2XX.DLL" (ByVal ftHandle As IntPtr, ByRef pins As Byte) As Integer
End Module
