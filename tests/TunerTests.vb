Imports Xunit

'Each test starts Form1 as the program does, against the stand-in driver and its XIO2001.
Public Class TunerTests
    Implements IDisposable

    Private Tuner As Form1

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before each one. The chip's
    ''' configuration bytes and EEPROM sit in shared fields that nothing here resets, so their
    ''' values carry over between tests. Each test therefore writes the registers it checks before
    ''' calling Start.
    ''' </summary>
    Public Sub New()
        'A fresh start: the stand-in chip in its default place with its EEPROM, nothing found yet
        Environment.SetEnvironmentVariable("TIHWACCESS_STANDIN_CHIP", Nothing)
        Environment.SetEnvironmentVariable("TIHWACCESS_STANDIN_EEPROM", Nothing)
        ' These module fields are shared by the whole process, so a chip found by an earlier test
        ' would otherwise carry over into the next one.
        DEMO_MODE = True
        XIO2001_FOUND = False
        Form_Loading = True
    End Sub

    Private Sub Start()
        ' Show raises the form's Load event, so Form1_Load scans the bus and fills the controls
        ' before Start returns.
        Tuner = New Form1
        Tuner.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tuner.Dispose()
    End Sub

    ''' <summary>
    ''' Reads at the bus and device held in the module fields Bus_Number and Device_Number, function
    ''' 0, so its result depends on those fields.
    ''' </summary>
    Private Shared Function Reg(ByVal Offset As Integer) As Byte
        Return ReadPciByte(Bus_Number, Device_Number, 0, Offset)
    End Function

    <Fact>
    Public Sub Start_FindsTheChipAndLoadsItsStateWithoutWritingToIt()
        Environment.SetEnvironmentVariable("TIHWACCESS_STANDIN_CHIP", "7:12")
        ' These are the subsystem IDs and the tuning registers that the form displays. The last
        ' check compares them before and after Start to show that loading writes none of them.
        Dim Tuning As Integer() = {&H44, &H45, &H46, &H47, &HD6, &HD8, &HE8, &HE9, &HEA, &HEB, &HEC, &HED, &HEE, &HEF}
        ' 0x43 puts 01 in bits 7..6, which selects RadioButton2, and 3 in the low bits, which is
        ' the value TrackBar2 must show.
        WritePciByte(7, 12, 0, &HE8, &H43)
        ' 0x41 sets bits 0 and 6, so CheckBox1 and CheckBox7 should be ticked and CheckBox2 to
        ' CheckBox6 left clear.
        WritePciByte(7, 12, 0, &HD8, &H41)
        Dim Before = Tuning.Select(Function(o) ReadPciByte(7, 12, 0, o)).ToArray()
        Start()

        Assert.StartsWith("XIO2001 Performance Tuner version 1.0.0.0", Tuner.Text)
        Assert.Contains("Texas Instruments XIO2001 Found! [BUS: 7 | DEV: 12]", Tuner.TextBox6.Text)
        Assert.Equal(ReadPciWord(7, 12, 0, &H46).ToString("X4"), Tuner.TextBox7.Text)
        Assert.Equal(ReadPciWord(7, 12, 0, &H44).ToString("X4"), Tuner.TextBox8.Text)
        Assert.Equal((Reg(&HD6) And 8) = 0, Tuner.RadioButton4.Checked)
        ' Bits 7..6 of 0xE8 index the three completion cache buttons: 00, 01 and 10 pick
        ' RadioButton1, 2 and 3.
        Assert.True({Tuner.RadioButton1, Tuner.RadioButton2, Tuner.RadioButton3}(Reg(&HE8) >> 6).Checked)
        Assert.Equal(3, Tuner.TrackBar2.Value)
        Assert.Equal(Reg(&HE9), Tuner.TrackBar3.Value)
        Assert.Equal(Reg(&HEA), Tuner.TrackBar1.Value)
        Assert.Equal(ReadPciWord(7, 12, 0, &HEC), Tuner.TrackBar4.Value)
        Assert.Equal(ReadPciWord(7, 12, 0, &HEE), Tuner.TrackBar5.Value)
        Assert.Equal({True, False, False, False, False, False, True}, {Tuner.CheckBox1.Checked, Tuner.CheckBox2.Checked,
            Tuner.CheckBox3.Checked, Tuner.CheckBox4.Checked, Tuner.CheckBox5.Checked, Tuner.CheckBox6.Checked, Tuner.CheckBox7.Checked})
        Assert.Equal(256, Tuner.ListView1.Items.Count)
        ' The setters log lines that begin with Set_, so finding none shows that no setter ran
        ' during loading.
        Assert.DoesNotContain("Set_", Tuner.TextBox6.Text)
        Assert.Equal(Before, Tuning.Select(Function(o) ReadPciByte(7, 12, 0, o)).ToArray())
    End Sub

    <Fact>
    Public Sub NoChip_RunsInDemoModeAndTouchesNothing()
        Environment.SetEnvironmentVariable("TIHWACCESS_STANDIN_CHIP", "none")
        ' This closes the most recently opened form after 300 ms, so a window opened while Start
        ' runs with no chip cannot hold the test.
        Dim Dismiss As New Timer With {.Interval = 300}
        AddHandler Dismiss.Tick, Sub() Application.OpenForms.Cast(Of Form).Last().Close()
        Dismiss.Start()
        Start()
        ' The timer is stopped here so that a later tick cannot close the tuner during the checks.
        Dismiss.Stop()

        Assert.False(XIO2001_FOUND)
        Assert.EndsWith("Bus scan complete." & vbNewLine & "Demo mode ENABLED." & vbNewLine, Tuner.TextBox6.Text)
        ' The log is kept so the test can show that the controls driven below add nothing to it in
        ' demo mode.
        Dim Log As String = Tuner.TextBox6.Text
        Tuner.RadioButton5.PerformClick()
        Tuner.TrackBar3.Value = 9
        Tuner.Button6.PerformClick()
        Assert.Equal(Log, Tuner.TextBox6.Text)
    End Sub

    <Fact>
    Public Sub ReadPrefetchButtons_SetAndClearBit3Of0xD6()
        ' Bit 3 starts clear. Setting it gives 0x49, and clearing it restores 0x41 with the other
        ' bits untouched.
        WritePciByte(3, 0, 0, &HD6, &H41)
        Start()
        Tuner.RadioButton5.PerformClick()
        Assert.Equal(&H49, Reg(&HD6))
        Assert.Contains("Set_Read_Prefetch_Disable @ PCI 0xD6 : 0x49", Tuner.TextBox6.Text)
        Tuner.RadioButton4.PerformClick()
        Assert.Equal(&H41, Reg(&HD6))
    End Sub

    <Fact>
    Public Sub CompletionCacheButtons_SetBits7And6Of0xE8()
        ' The low bits of 0x05 must survive each click: 10 in bits 7..6 gives 0x85, 01 gives 0x45
        ' and 00 gives 0x05.
        WritePciByte(3, 0, 0, &HE8, &H5)
        Start()
        Tuner.RadioButton3.PerformClick()
        Assert.Equal(&H85, Reg(&HE8))
        Tuner.RadioButton2.PerformClick()
        Assert.Equal(&H45, Reg(&HE8))
        Tuner.RadioButton1.PerformClick()
        Assert.Equal(&H5, Reg(&HE8))
        Assert.Contains("Set_Completion_Cache_Mode @ PCI 0xE8 : 0x05", Tuner.TextBox6.Text)
    End Sub

    <Fact>
    Public Sub TrackBars_WriteTheirRegisters()
        ' 0x83 holds 10 in bits 7..6 and 3 in the low bits. Moving TrackBar2 to 5 must give 0x85,
        ' which changes only the low field.
        WritePciByte(3, 0, 0, &HE8, &H83)
        Start()
        ' Setting Value writes the register at once, and 200 is logged in hex as 0xC8.
        Tuner.TrackBar3.Value = 200
        Assert.Equal(200, Reg(&HE9))
        Assert.Contains("Set_Request_Count_Limit @ PCI 0xE9 : 0xC8", Tuner.TextBox6.Text)
        Tuner.TrackBar1.Value = 100
        Assert.Equal(100, Reg(&HEA))
        Tuner.TrackBar2.Value = 5
        Assert.Equal(&H85, Reg(&HE8))
        Tuner.TrackBar4.Value = 1000
        Assert.Equal(1000, ReadPciWord(3, 0, 0, &HEC))
        Tuner.TrackBar5.Value = 2000
        Assert.Equal(2000, ReadPciWord(3, 0, 0, &HEE))
        ' Button5 replaces the 2000 with 448 (0x1C0) and logs the value padded to eight hex
        ' digits.
        Tuner.Button5.PerformClick()
        Assert.Equal(448, ReadPciWord(3, 0, 0, &HEE))
        Assert.Contains("Set_Cache_Timer_Upper_Limit @ PCI 0xEE : 0x000001C0", Tuner.TextBox6.Text)
    End Sub

    <Fact>
    Public Sub ClockBoxes_WriteAtOnceAndBox7OnlyWithApply()
        WritePciByte(3, 0, 0, &HD8, 0)
        Start()
        Tuner.TabControl1.SelectedIndex = 1
        ' CheckBox2 (bit 1) is written as soon as it changes. CheckBox7 (bit 6) reaches 0xD8 only
        ' when Button6 applies it, giving 0x02 Or 0x40 = 0x42.
        Tuner.CheckBox2.Checked = True
        Assert.Equal(&H2, Reg(&HD8))
        Tuner.CheckBox7.Checked = True
        Assert.Equal(&H2, Reg(&HD8))
        Tuner.Button6.PerformClick()
        Assert.Equal(&H42, Reg(&HD8))
        Assert.Contains("Set_Clock_Control @ 0xD8 0x42", Tuner.TextBox6.Text)
    End Sub

    <Fact>
    Public Sub HexBoxes_TakeOnlyHexDigits()
        Start()
        ' OnKeyPress is protected, so reflection is used to raise KeyPress through the box's
        ' handlers. A handler that rejects a key sets Handled.
        Dim OnKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each Box In {Tuner.TextBox7, Tuner.TextBox8, Tuner.TextBox11}
            Dim Typed As New KeyPressEventArgs("g"c), Hex As New KeyPressEventArgs("A"c)
            OnKeyPress.Invoke(Box, {Typed})
            OnKeyPress.Invoke(Box, {Hex})
            Assert.True(Typed.Handled)
            Assert.False(Hex.Handled)
        Next
        'Pasted text that is not one byte in hex is cleared
        For Each Pasted In {"zz", "+1", "1FF"}
            ' The samples fail in three ways: letters that are not hex, a sign, and three digits,
            ' which is more than one byte.
            Tuner.TextBox11.Text = Pasted
            Assert.Equal("", Tuner.TextBox11.Text)
        Next
    End Sub

    'Moves one byte through the chip's EEPROM controller: 0xA0 in 0xB2 stores, 0xA1 loads
    Private Shared Function Eeprom(ByVal Addr As Byte, ByVal Command As Byte, Optional ByVal Data As Byte = 0) As Byte
        ' Address and data are written first, because writing the command to 0xB2 is what moves
        ' the byte. After a load, 0xB0 holds the EEPROM byte.
        WritePciByte(3, 0, 0, &HB1, Addr)
        WritePciByte(3, 0, 0, &HB0, Data)
        WritePciByte(3, 0, 0, &HB2, Command)
        Return Reg(&HB0)
    End Function

    <Fact>
    Public Sub EepromList_ShowsEveryByteAndSelectingReadsItAgain()
        ' Byte 9 is given 0x5A before Start, so the list must show it when it first loads.
        Eeprom(&H9, &HA0, &H5A)
        Start()
        Assert.Equal(256, Tuner.ListView1.Items.Count)
        ' Column 0 holds the address as three hex digits followed by h, so row 255 reads 0FFh.
        Assert.Equal("0FFh", Tuner.ListView1.Items(255).Text.Trim())
        Assert.Equal("5Ah", Tuner.ListView1.Items(9).SubItems(1).Text)
        ' The EEPROM changes behind the form, so selecting row 9 must read it again and refresh
        ' the boxes and the row.
        Eeprom(&H9, &HA0, &H77)
        Tuner.TabControl1.SelectedIndex = 2
        Tuner.ListView1.Items(9).Selected = True
        Assert.Equal("009", Tuner.TextBox9.Text)
        Assert.Equal("77", Tuner.TextBox10.Text)
        Assert.Equal("77h", Tuner.ListView1.Items(9).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub WriteAndReloadButtons_StoreTheNewValueAndReadTheListAgain()
        Start()
        Tuner.TabControl1.SelectedIndex = 2
        Tuner.ListView1.Items(&H20).Selected = True
        Tuner.TextBox11.Text = "3C"
        Tuner.Button9.PerformClick()
        Assert.Equal(&H3C, Eeprom(&H20, &HA1))
        Assert.Equal("3Ch", Tuner.ListView1.Items(&H20).SubItems(1).Text)
        Assert.Equal("", Tuner.TextBox11.Text)
        ' With the entry box now empty, a second press must issue no command, so 0xB2 keeps the 0
        ' written here.
        WritePciByte(3, 0, 0, &HB2, 0)
        Tuner.Button9.PerformClick()
        Assert.Equal(0, Reg(&HB2))
        ' Button8 reloads the list, which picks up a byte that was changed outside the form.
        Eeprom(&H20, &HA0, &H3D)
        Tuner.Button8.PerformClick()
        Assert.Equal("3Dh", Tuner.ListView1.Items(&H20).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub NoEeprom_DisablesTheEepromControls()
        ' Bit 3 of 0xB3 then reads 0, so the form disables the list and the EEPROM controls
        ' checked below.
        Environment.SetEnvironmentVariable("TIHWACCESS_STANDIN_EEPROM", "none")
        Start()
        Assert.False(Tuner.ListView1.Enabled Or Tuner.GroupBox18.Enabled Or Tuner.GroupBox20.Enabled Or Tuner.Button10.Enabled)
        Assert.Equal("No EEPROM was found.", Tuner.TextBox12.Text)
    End Sub
End Class
