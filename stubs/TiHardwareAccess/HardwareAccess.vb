' STAND-IN, not TI's driver: a plain in-memory replacement for the TI hardware-access driver and
' the XIO2001 bridge behind it, so that the tuner runs on a machine without either.
' One XIO2001 sits at the bus and device named by TIHWACCESS_STANDIN_CHIP ("bus:device", default
' 3:0; "none" puts no chip on the bus). Every other address reads all ones and drops writes.
' TIHWACCESS_STANDIN_EEPROM=none detaches the chip's serial EEPROM.

Public Structure ServiceVersion
    Public Major As Integer
    Public Minor As Integer
End Structure

Public Class HardwareAccess
    'The chip's 256-byte configuration space, little-endian, and its 256-byte serial EEPROM
    Private Shared ReadOnly Config(255) As Byte
    Private Shared ReadOnly Eeprom(255) As Byte

    Shared Sub New()
        WriteConfig(0, &H8240104CUI, 4)     'Device ID 8240, vendor ID 104C
        WriteConfig(&H44, &H8240104CUI, 4)  'Subsystem ID 8240, subsystem vendor ID 104C
        Config(&HE8) = &H42                 'Completion cache mode 01, request length limit 2
        Config(&HE9) = &H10
        Config(&HEA) = &H8
        WriteConfig(&HEC, &H1000040UI, 4)   'Cache timer lower limit 0x40, upper limit 0x100
        For i As Integer = 0 To 255
            Eeprom(i) = CByte(255 - i)
        Next
    End Sub

    Public Shared Sub GetServiceVersion(ByRef Version As ServiceVersion)
        Version.Major = 3
        Version.Minor = 1
    End Sub

    Private Shared Function IsChip(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer) As Boolean
        Dim Place As String = If(Environment.GetEnvironmentVariable("TIHWACCESS_STANDIN_CHIP"), "3:0")
        Return Func = 0 AndAlso Place = Bus & ":" & Device
    End Function

    ''' <summary>Reads Size (1, 2 or 4) bytes of configuration space at Offset.</summary>
    Public Shared Function ReadPciConfig(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer, ByVal Offset As Integer, ByVal Size As Integer) As UInt32
        If Not IsChip(Bus, Device, Func) Then Return UInt32.MaxValue >> (32 - 8 * Size)
        Dim Value As UInt32 = 0
        For i As Integer = Size - 1 To 0 Step -1
            Dim Data As Byte = Config(Offset + i)
            'Bit 3 of 0xB3: EEPROM attached; bit 5 (busy) stays clear
            If Offset + i = &HB3 Then Data = If(Environment.GetEnvironmentVariable("TIHWACCESS_STANDIN_EEPROM") = "none", 0, 8)
            Value = (Value << 8) Or Data
        Next
        Return Value
    End Function

    ''' <summary>Writes the low Size (1, 2 or 4) bytes of Value to configuration space at Offset.</summary>
    Public Shared Sub WritePciConfig(ByVal Bus As Integer, ByVal Device As Integer, ByVal Func As Integer, ByVal Offset As Integer, ByVal Size As Integer, ByVal Value As UInt32)
        If IsChip(Bus, Device, Func) Then WriteConfig(Offset, Value, Size)
    End Sub

    Private Shared Sub WriteConfig(ByVal Offset As Integer, ByVal Value As UInt32, ByVal Size As Integer)
        For i As Integer = 0 To Size - 1
            Config(Offset + i) = CByte((Value >> (8 * i)) And &HFF)
        Next
        'The EEPROM controller: a command in 0xB2 moves a byte between 0xB0 and EEPROM[0xB1]
        If Offset <= &HB2 AndAlso &HB2 < Offset + Size Then
            If Config(&HB2) = &HA1 Then Config(&HB0) = Eeprom(Config(&HB1))
            If Config(&HB2) = &HA0 Then Eeprom(Config(&HB1)) = Config(&HB0)
        End If
    End Sub
End Class
