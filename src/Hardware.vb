''' <summary>
''' The state that Form1 shares across its routines, and PCI configuration access through the TI
''' hardware-access driver.
''' </summary>
Module Hardware
    'True until Form1_Load finds a chip; every hardware routine does nothing while it is set
    Public DEMO_MODE As Boolean = True
    Public XIO2001_FOUND As Boolean = False
    Public Bus_Number As Integer
    Public Device_Number As Integer
    Public EEPROM_PRESENT As Boolean
    'True until Form1_Load has put the chip's state on the form
    Public Form_Loading As Boolean = True

    Public Function ReadPciByte(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer, ByVal Offset As Integer) As Byte
        Return CByte(TiHardwareAccess.HardwareAccess.ReadPciConfig(Bus, Device, Func, Offset, 1))
    End Function

    Public Function ReadPciWord(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer, ByVal Offset As Integer) As UInt16
        Return CUShort(TiHardwareAccess.HardwareAccess.ReadPciConfig(Bus, Device, Func, Offset, 2))
    End Function

    Public Function ReadPciDword(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer, ByVal Offset As Integer) As UInt32
        Return TiHardwareAccess.HardwareAccess.ReadPciConfig(Bus, Device, Func, Offset, 4)
    End Function

    Public Sub WritePciByte(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer, ByVal Offset As Integer, ByVal Value As Byte)
        TiHardwareAccess.HardwareAccess.WritePciConfig(Bus, Device, Func, Offset, 1, Value)
    End Sub

    Public Sub WritePciWord(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer, ByVal Offset As Integer, ByVal Value As UInt16)
        TiHardwareAccess.HardwareAccess.WritePciConfig(Bus, Device, Func, Offset, 2, Value)
    End Sub

    'The high-resolution counter that mS_Wait spins on
    Public Sub QueryPerformanceCounter(ByRef Count As Long)
        Count = Stopwatch.GetTimestamp()
    End Sub

    Public Sub QueryPerformanceFrequency(ByRef Frequency As Long)
        Frequency = Stopwatch.Frequency
    End Sub
End Module
