' Finds one controller on the PCI bus by the ID dword at configuration offset 0, then lets the
' user read and change several of its configuration registers and the bytes of an attached EEPROM
' through the TiHardwareAccess library. Form1_Load checks the hardware access service and DLL
' versions and runs Scan_Bus, which fills Bus_Number and Device_Number. Unless DEMO_MODE stays
' set, Form1_Load then calls each Update_ routine to copy register values into the controls. Each
' setting has an Update_ routine that reads a register into a control and a Set_ routine that
' writes the control's value back. User clicks and track bar moves reach the Set_ routines, while
' Form_Loading stops value changes made during load from being written back. EEPROM access goes
' through config bytes 0xB0 to 0xB3, with Read_EEPROM_Byte polling EEPROM_Busy and mS_Wait
' supplying the delays.
Imports TiHardwareAccess
Imports System.Globalization
Imports System.Threading
Imports System.Runtime.InteropServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form opens. The version checks can end the process; after that, the bus
    ''' scan decides between demo mode and loading every setting from the device. The Update_ calls
    ''' run before Form_Loading is cleared, so the control events they raise do not write values
    ''' back.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'First we handle putting the program version in the window title, and adding tooltips
        Me.Text = "XIO2001 Performance Tuner version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version().ToString()

        Dim Tips As New ToolTip
        Tips.IsBalloon = True

        Tips.SetToolTip(Button8, "Reload all data from the EEPROM")
        Tips.SetToolTip(Button9, "Write the data in 'New Value' to the currently selected EEPROM byte")
        Tips.SetToolTip(Button10, "Save all changes made this session to the EEPROM")
        Tips.SetToolTip(Button11, "View all changes made this session")
        Tips.SetToolTip(TextBox7, "Enter your custom Subsystem ID here")
        Tips.SetToolTip(TextBox8, "Enter your custom Subsystem Vendor ID here")

        Tips.SetToolTip(CheckBox1, "Clicking this box will immediately disable the referenced downstream PCI clock")
        Tips.SetToolTip(CheckBox2, "Clicking this box will immediately disable the referenced downstream PCI clock")
        Tips.SetToolTip(CheckBox3, "Clicking this box will immediately disable the referenced downstream PCI clock")
        Tips.SetToolTip(CheckBox4, "Clicking this box will immediately disable the referenced downstream PCI clock")
        Tips.SetToolTip(CheckBox5, "Clicking this box will immediately disable the referenced downstream PCI clock")
        Tips.SetToolTip(CheckBox6, "Clicking this box will immediately disable the referenced downstream PCI clock")


        '******************************************
        'TIHWACCESS CHECK CODE
        Dim TIHWACCESS_SERVICE_VERSION_MAJOR As Byte = 3
        Dim TIHWACCESS_SERVICE_VERSION_MINOR As Integer = 1
        Dim TIHWACCESS_DLL_VERSION_MAJOR As Byte = 2
        Dim TIHWACCESS_DLL_VERSION_BUILD As Integer = 4105

        'First, check if the TIHWACCESS service is installed.
        'If not, terminate the application.
        Dim TIHWACCESS_REG_SVCDATA As String
        ' GetValue returns Nothing when the service key or its Start value is absent. In VB,
        ' Nothing assigned to a String compares equal to "", so the next test catches a missing
        ' service.
        TIHWACCESS_REG_SVCDATA = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\TIHWACCESS", "Start", Nothing)
        If TIHWACCESS_REG_SVCDATA = "" Then
            ' End stops the whole process at once, so nothing after this line runs.
            MessageBox.Show("The TI Hardware Access Service was not found. This application will now exit.", "TIHWACCESS Service ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        Else

            'Declare the HardwareAccess class
            Dim TIHWACCESS_DRIVER As New TiHardwareAccess.HardwareAccess

            'Check the version #
            Dim TIHWACCESS_SERVICE_VERSION As TiHardwareAccess.ServiceVersion
            ' GetServiceVersion fills the structure passed to it. Major and Minor must both equal
            ' the constants above exactly, so a newer service is turned away just like an older
            ' one.
            TiHardwareAccess.HardwareAccess.GetServiceVersion(TIHWACCESS_SERVICE_VERSION)
            If TIHWACCESS_SERVICE_VERSION.Major <> TIHWACCESS_SERVICE_VERSION_MAJOR Then
                MessageBox.Show("The TI Hardware Access Service is present, but is not the correct version. This application will now exit.", "TIHWACCESS Service Error [Major]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            If TIHWACCESS_SERVICE_VERSION.Minor <> TIHWACCESS_SERVICE_VERSION_MINOR Then
                MessageBox.Show("The TI Hardware Access Service is present, but is not the correct version. This application will now exit.", "TIHWACCESS Service Error [Minor]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If

            'Now check that the Hardware Access DLL is the correct version.
            'If not, terminate the application
            Dim dllAsm As Reflection.Assembly = _
                Reflection.Assembly.GetAssembly(GetType(TiHardwareAccess.HardwareAccess))
            Dim dllVer As Version = dllAsm.GetName.Version
            ' Only the DLL's Major and Build numbers are compared, joined as text. For example, a
            ' DLL at version 2.0.4105.0 gives "2.4105" and passes, whatever its Minor and Revision
            ' are.
            If dllVer.Major.ToString & "." & dllVer.Build.ToString <> TIHWACCESS_DLL_VERSION_MAJOR & "." & TIHWACCESS_DLL_VERSION_BUILD Then
                MessageBox.Show("The TIHWACCESS driver is present, but is not the correct version. This application will now exit.", "TIHWACCESS Driver Error [DLL]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        End If
        '******************************************
        'END TIHWACCESS CHECK CODE


        'Remove Tab 3
        TabControl1.Controls.RemoveAt(2)

        ' TextBox6 receives the scan messages and also serves as the log for every register write
        ' below.
        TextBox6.AppendText("Scanning bus..." & vbNewLine)


        'Next, let's check the PCI bus for our controller
        Scan_Bus()

        '******************************************
        'BEGIN DEMO MODE CODE

        'Check if XIO2001 was found. If not, inform the user it's running in demo mode.
        TextBox6.AppendText("Bus scan complete." & vbNewLine)
        ' XIO2001_FOUND is set only by Scan_Bus on a match. DEMO_MODE is cleared only here, so
        ' without a match every routine guarded by DEMO_MODE returns without touching hardware.
        If XIO2001_FOUND = False Then
            MessageBox.Show("No XIO2001 was found. The tuner is now running in demo mode...", "XIO2001 Performance Tuner", MessageBoxButtons.OK, MessageBoxIcon.Information)
            TextBox6.AppendText("Demo mode ENABLED." & vbNewLine)
        Else
            DEMO_MODE = False
        End If

        ' If DEMO_MODE is true, do NOTHING below, otherwise continue hw_access
        If DEMO_MODE = False Then

            Dim Vendor_ID_Check As New UInt32
            ' Rereads the ID dword at offset 0 of the found device. By PCI convention, an all-ones
            ' read means no device answered; all zeros is handled the same way.
            Vendor_ID_Check = ReadPciDword(Bus_Number, Device_Number, 0, 0)
            If Vendor_ID_Check.ToString("X8") = "FFFFFFFF" Then
                MessageBox.Show("There was a bus parsing error. The tuner will now exit...", "XIO2001 Performance Tuner [FF]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
            End If

            If Vendor_ID_Check.ToString("X8") = "00000000" Then
                MessageBox.Show("There was a bus parsing error. The tuner will now exit...", "XIO2001 Performance Tuner [00]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
            End If

            'Now let's get info on the SSID and SSVID
            TextBox7.Text = ReadPciWord(Bus_Number, Device_Number, 0, &H46).ToString("X4")
            ' Subsystem words are shown as four hex digits, e.g. 0x1A2B becomes "1A2B". Offset
            ' 0x46 goes to TextBox7 and 0x44 to TextBox8, matching their tooltips.
            TextBox8.Text = ReadPciWord(Bus_Number, Device_Number, 0, &H44).ToString("X4")

            'Check to see if a SPD is present. If it is, enable the corresponding radiobuttons that allow EEPROM writes
            'Setting the '.Checked' property will automatically read and disable the radiobutton if SPD is present, or
            'leave it enabled is SPD is missing.
            'EEPROM_PRESENT is the global binary value to let us know WITHOUT having to hit PCI space again.
            If Get_SPD_Status() = True Then
                EEPROM_PRESENT = True
                ' Reads all 256 EEPROM bytes here, each through the busy-polling read, so load
                ' takes longer when an EEPROM is present.
                Update_EEPROM_Listview()
                RadioButton13.Enabled = False
                RadioButton15.Enabled = False
                RadioButton12.Checked = True
                RadioButton14.Checked = True
            Else
                ' Without an EEPROM, the list and the write and save controls are disabled, so the
                ' EEPROM paths cannot be used from those controls.
                EEPROM_PRESENT = False
                ListView1.Enabled = False
                GroupBox18.Enabled = False
                Button10.Enabled = False
                GroupBox20.Enabled = False
                TextBox12.Text = "No EEPROM was found."
            End If

            ' All of these reads must come before Form_Loading is cleared. Each one sets Checked
            ' or Value on a control, and the track bar and check box events raised by those
            ' changes would otherwise write the values straight back.
            Update_Read_Prefetch_Disable_Status()
            Update_Completion_Cache_Mode()
            Update_Request_Count_Limit()
            Update_Cache_Timer_Transfer_Limit()
            Update_Request_Length_Limit()
            Update_Cache_Timer_Upper_Limit()
            Update_Cache_Timer_Lower_Limit()
            Update_Clock_Control()
            Update_SSID()

            'This variable flip allows the above functions to work during init. We want
            'to flip it false now so from this point forward the user can modify settings
            Form_Loading = False

        End If

        'End DEMO MODE CODE
        '******************************************

    End Sub

    ''' <summary>
    ''' Walks every bus 0-255 and device 0-31 at function 0 and compares the hex text of each ID
    ''' dword to a fixed value, which is up to 8192 config reads. The first match stores its bus and
    ''' device and sets XIO2001_FOUND. With no match, Bus_Number and Device_Number are left
    ''' untouched.
    ''' </summary>
    Public Sub Scan_Bus()
        Dim Bus_Iterator As Integer = 0
        Dim Device_Iterator As Integer = 0
        Dim Function_Iterator As Integer = 0

        'Do loops to cycle through each address. "Function_Iterator is not checked, so we are only dealing with 'Function: 0'
        For Bus_Iterator = 0 To 255
            For Device_Iterator = 0 To 31
                ' X8 gives eight upper-case hex digits, so the whole dword, including any leading
                ' zeros, must match the constant text.
                If ReadPciDword(Bus_Iterator, Device_Iterator, Function_Iterator, 0).ToString("X8") = "8240104C" Then
                    TextBox6.AppendText("Texas Instruments XIO2001 Found! [BUS: " & Bus_Iterator & " | DEV: " & Device_Iterator & "]" & vbNewLine)
                    Bus_Number = Bus_Iterator
                    Device_Number = Device_Iterator
                    XIO2001_FOUND = True
                    Exit Sub
                End If
            Next
        Next

    End Sub


    'SECTION A - SUBSECTION 1
    'DISABLE READ PREFETCH
    Public Sub Set_Read_Prefetch_Disable(ByVal New_State As Byte)
        If DEMO_MODE Then Exit Sub

        ' Read-modify-write of bit 3 (0x08) in config byte 0xD6. State 1 sets the bit, and state 0
        ' clears it with mask 0xF7; the other seven bits are written back as read. For example,
        ' 0x21 with state 1 becomes 0x29, and any other state writes the byte back unchanged.
        Dim Current_Value As Byte
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HD6)

        Select Case New_State
            Case 1
                Current_Value = Current_Value Or &H8
            Case 0
                Current_Value = Current_Value And &HF7
        End Select

        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Read_Prefetch_Disable @ PCI 0xD6 : 0x" & Current_Value.ToString("X2") & vbNewLine)
        WritePciByte(Bus_Number, Device_Number, 0, &HD6, Current_Value)
    End Sub

    Public Sub Update_Read_Prefetch_Disable_Status()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HD6)

        ' A clear bit 3 selects RadioButton4 and a set bit selects RadioButton5, the same mapping
        ' the click handlers use when they pass 0 and 1.
        If (Current_Value And &H8) = 0 Then
            Console.WriteLine("Bit Clear")
            RadioButton4.Checked = True
        Else
            Console.WriteLine("Bit Set")
            RadioButton5.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Click is handled rather than CheckedChanged because setting Checked from code does not raise
    ''' Click. So the Update_ routine can select this button during load without causing a write,
    ''' and only a user click reaches the hardware.
    ''' </summary>
    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        If DEMO_MODE Then Exit Sub
        Set_Read_Prefetch_Disable(0)
    End Sub

    Private Sub RadioButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        If DEMO_MODE Then Exit Sub
        Set_Read_Prefetch_Disable(1)
    End Sub


    'SECTION A - SUBSECTION 2
    'COMPLETION CACHE WRITE STRATEGY CONTROL
    Public Sub Set_Completion_Cache_Mode(ByVal New_Value As Byte)
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        Dim New_CCM_Value As Byte

        ' Bits 7:6 of config byte 0xE8 hold the mode, and its low nibble belongs to
        ' Set_Request_Length_Limit, so all other bits are kept. Value 2 gives 10, 1 gives 01 and 0
        ' gives 00; for example, 0x45 with value 2 becomes 0x05 and then 0x85.
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HE8)

        Select Case New_Value
            Case 2
                New_CCM_Value = Current_Value And &HBF
                New_CCM_Value = New_CCM_Value Or &H80
            Case 1
                New_CCM_Value = Current_Value And &H7F
                New_CCM_Value = New_CCM_Value Or &H40
            Case 0
                New_CCM_Value = Current_Value And &H3F
                New_CCM_Value = New_CCM_Value Or &H0
        End Select

        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Completion_Cache_Mode @ PCI 0xE8 : 0x" & New_CCM_Value.ToString("X2") & vbNewLine)
        WritePciByte(Bus_Number, Device_Number, 0, &HE8, New_CCM_Value)

    End Sub

    Public Sub Update_Completion_Cache_Mode()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        Dim Bin_String As String

        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HE8)

        ' Convert.ToString in base 2 drops leading zeros, so PadLeft restores all eight digits.
        ' For example, 0x45 gives "1000101" and then "01000101", whose first two characters are
        ' bits 7:6. The pattern 11 matches none of the three tests and leaves the radio buttons as
        ' they were.
        Bin_String = Convert.ToString(Current_Value, 2).PadLeft(8, "0")

        'Check bits 7:6 of PCI E8 for the decoded values of 7 6
        If Bin_String.StartsWith("00") Then
            Console.WriteLine("00")
            RadioButton1.Checked = True
        End If

        If Bin_String.StartsWith("01") Then
            Console.WriteLine("01")
            RadioButton2.Checked = True
        End If

        If Bin_String.StartsWith("10") Then
            Console.WriteLine("10")
            RadioButton3.Checked = True
        End If

    End Sub

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If DEMO_MODE Then Exit Sub
        Set_Completion_Cache_Mode(0)
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If DEMO_MODE Then Exit Sub
        Set_Completion_Cache_Mode(1)
    End Sub

    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        If DEMO_MODE Then Exit Sub
        Set_Completion_Cache_Mode(2)
    End Sub


    'SECTION A - SUBSECTION 3
    'REQUEST COUNT LIMIT
    Public Sub Set_Request_Count_Limit(ByVal New_Value As Byte)
        If DEMO_MODE Then Exit Sub

        ' The whole byte at 0xE9 is replaced with the track bar value; its previous contents are
        ' not read first.
        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Request_Count_Limit @ PCI 0xE9 : 0x" & New_Value.ToString("X2") & vbNewLine)
        WritePciByte(Bus_Number, Device_Number, 0, &HE9, New_Value)
    End Sub

    Public Sub Update_Request_Count_Limit()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HE9)
        ' Assigning Value raises ValueChanged, and the Form_Loading guard there stops that from
        ' writing the byte back during load. A register value outside the track bar's Minimum to
        ' Maximum range makes this assignment throw.
        TrackBar3.Value = Current_Value
    End Sub


    'SECTION B - SUBSECTION 1
    'Cache Timer Transfer Limit
    Public Sub Set_Cache_Timer_Transfer_Limit(ByVal New_Value As Byte)
        If DEMO_MODE Then Exit Sub

        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Cache_Timer_Transfer_Limit @ PCI 0xEA : 0x" & New_Value.ToString("X2") & vbNewLine)
        ' Like 0xE9, config byte 0xEA is replaced whole from TrackBar1 without a prior read.
        WritePciByte(Bus_Number, Device_Number, 0, &HEA, New_Value)
    End Sub

    Public Sub Update_Cache_Timer_Transfer_Limit()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HEA)
        TrackBar1.Value = Current_Value
    End Sub


    'SECTION B - SUBSECTION 2
    'REQUEST LENGTH LIMIT
    Public Sub Set_Request_Length_Limit(ByVal New_Value As Byte)
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        Dim New_RLL_Value As Byte

        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HE8)
        ' The mask keeps the upper nibble and clears the low bits not in New_Value, then the Or
        ' sets New_Value, so for 0-15 the low nibble ends up equal to New_Value. Example: 0xC5
        ' with 3 gives 0xC5 And 0xF3 = 0xC1, then Or 3 = 0xC3. Bits 7:6 from
        ' Set_Completion_Cache_Mode survive.
        New_RLL_Value = (Current_Value And (240 + New_Value)) Or New_Value

        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Request_Length_Limit @ PCI 0xE8 : 0x" & New_RLL_Value.ToString("X2") & vbNewLine)
        WritePciByte(Bus_Number, Device_Number, 0, &HE8, New_RLL_Value)
    End Sub

    Sub Update_Request_Length_Limit()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        ' Only the low nibble is shown, and values 8 to 15 place the track bar at 7; for example,
        ' 0x0A shows as 7.
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HE8) And &HF

        If Current_Value > 7 Then
            TrackBar2.Value = 7
        Else : TrackBar2.Value = Current_Value
        End If
    End Sub


    'SECTION B - SUBSECTION 3
    'CACHE TIMER UPPER LIMIT
    Public Sub Set_Cache_Timer_Upper_Limit(ByVal New_Value As UInt16)
        If DEMO_MODE Then Exit Sub

        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Cache_Timer_Upper_Limit @ PCI 0xEE : 0x" & New_Value.ToString("X8") & vbNewLine)
        ' The 16-bit value goes to config word 0xEE, and the log shows it as eight hex digits; for
        ' example, 448 logs as 000001C0.
        WritePciWord(Bus_Number, Device_Number, 0, &HEE, New_Value)
    End Sub

    Sub Update_Cache_Timer_Upper_Limit()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As UInt16
        Current_Value = ReadPciWord(Bus_Number, Device_Number, 0, &HEE)
        TrackBar5.Value = Current_Value
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Setting Value raises TrackBar5's ValueChanged, which writes 448 to 0xEE through
        ' Set_Cache_Timer_Upper_Limit once loading is over.
        TrackBar5.Value = 448
    End Sub


    'SECTION B - SUBSECTION 4
    'CACHE TIMER LOWER LIMIT
    Public Sub Set_Cache_Timer_Lower_Limit(ByVal New_Value As UInt16)
        If DEMO_MODE Then Exit Sub

        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Cache_Timer_Lower_Limit @ PCI 0xEC : 0x" & New_Value.ToString("X8") & vbNewLine)
        ' The lower limit uses word 0xEC, just below the upper limit word at 0xEE.
        WritePciWord(Bus_Number, Device_Number, 0, &HEC, New_Value)
    End Sub

    Sub Update_Cache_Timer_Lower_Limit()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As UInt16
        Current_Value = ReadPciWord(Bus_Number, Device_Number, 0, &HEC)
        TrackBar4.Value = Current_Value
    End Sub

    'Each track bar hands its new value to its Set_ routine, once the form has been loaded
    Private Sub TrackBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged, TrackBar2.ValueChanged, TrackBar3.ValueChanged, TrackBar4.ValueChanged, TrackBar5.ValueChanged
        ' During load, the Update_ routines set these values, which would otherwise trigger writes
        ' of the values just read. This guard does not check DEMO_MODE, but each Set_ routine
        ' does.
        If Form_Loading Then Exit Sub

        ' Sender is matched by reference, so exactly one Set_ call runs per event.
        If sender Is TrackBar1 Then Set_Cache_Timer_Transfer_Limit(TrackBar1.Value)
        If sender Is TrackBar2 Then Set_Request_Length_Limit(TrackBar2.Value)
        If sender Is TrackBar3 Then Set_Request_Count_Limit(TrackBar3.Value)
        If sender Is TrackBar4 Then Set_Cache_Timer_Lower_Limit(TrackBar4.Value)
        If sender Is TrackBar5 Then Set_Cache_Timer_Upper_Limit(TrackBar5.Value)
    End Sub


    'SECTION C - SUBSECTION 1
    'CLOCK CONTROL
    Public Sub Update_Clock_Control()
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HD8)

        'Bits 0 to 6 of 0xD8 map to checkboxes 1 to 7
        CheckBox1.Checked = (Current_Value And &H1) <> 0
        CheckBox2.Checked = (Current_Value And &H2) <> 0
        CheckBox3.Checked = (Current_Value And &H4) <> 0
        CheckBox4.Checked = (Current_Value And &H8) <> 0
        CheckBox5.Checked = (Current_Value And &H10) <> 0
        CheckBox6.Checked = (Current_Value And &H20) <> 0
        CheckBox7.Checked = (Current_Value And &H40) <> 0
    End Sub

    Public Sub Set_Clock_Control()
        If DEMO_MODE Then Exit Sub
        'While the boxes are loaded one by one, 0xD8 would get half-loaded values
        If Form_Loading Then Exit Sub

        ' Calls the Button6 handler directly, so a check box change and a button press rebuild and
        ' write 0xD8 in the same way.
        Button6_Click(Button6, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' CheckBox7 is not in this list, so changing it reaches 0xD8 only on the next Button6 press or
    ''' the next change to one of the other boxes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged
        If DEMO_MODE Then Exit Sub

        ' CheckedChanged also fires when Checked is set from code, so any code that changes
        ' CheckBox1 to CheckBox6 outside demo mode reaches Set_Clock_Control.
        Set_Clock_Control()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If DEMO_MODE Then Exit Sub

        Dim Current_Value As Byte
        ' The byte is built from zero rather than read first, so bit 7 of 0xD8 is always written
        ' as 0. Each checked box adds its bit; for example, boxes 1 and 3 give 0x01 + 0x04 = 0x05.
        Current_Value = &H0

        If CheckBox1.Checked = True Then Current_Value = Current_Value + &H1
        If CheckBox2.Checked = True Then Current_Value = Current_Value + &H2
        If CheckBox3.Checked = True Then Current_Value = Current_Value + &H4
        If CheckBox4.Checked = True Then Current_Value = Current_Value + &H8
        If CheckBox5.Checked = True Then Current_Value = Current_Value + &H10
        If CheckBox6.Checked = True Then Current_Value = Current_Value + &H20
        If CheckBox7.Checked = True Then Current_Value = Current_Value + &H40

        WritePciByte(Bus_Number, Device_Number, 0, &HD8, Current_Value)
        TextBox6.AppendText("[" & Now.TimeOfDay.ToString & "]  Set_Clock_Control @ 0xD8 0x" & Current_Value.ToString("X2") & vbNewLine)
    End Sub


    'END SECTION 5 - GENERAL
    'SECTION 6 - EEPROM SUPPORT
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Keeps hex digits 0-9, a-f and A-F, backspace (8), and the control characters 3, 22 and
        ' 24 produced by Ctrl+C, Ctrl+V and Ctrl+X. Setting Handled to True drops any other key.
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 97 To 102, 65 To 70, 8, 3, 24, 22
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Same key filter as TextBox7.
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 97 To 102, 65 To 70, 8, 3, 24, 22
            Case Else
                e.Handled = True
        End Select
    End Sub

    Public Function Get_SPD_Status() As Boolean
        Dim Current_Value As Byte
        ' Bit 3 (0x08) of config byte 0xB3 is read as EEPROM presence; for example, 0x28 returns
        ' True. EEPROM_Busy reads bit 5 of the same byte.
        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HB3)

        If (Current_Value And &H8) = &H8 Then
            Return True
        Else
            Return False
        End If
    End Function


    'SECTION B - SUBSECTION 5
    'SSVID/SSID
    Public Sub Update_SSID()
        If DEMO_MODE Then Exit Sub

        ' Repeats the subsystem reads done earlier in load, so a later call refreshes both boxes
        ' from the device.
        TextBox7.Text = ReadPciWord(Bus_Number, Device_Number, 0, &H46).ToString("X4")
        TextBox8.Text = ReadPciWord(Bus_Number, Device_Number, 0, &H44).ToString("X4")
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        If RadioButton8.Checked = True Then
            ComboBox1.Enabled = True
        Else
            ComboBox1.Enabled = False
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            ComboBox2.Enabled = True
            ComboBox3.Enabled = True
        Else
            ComboBox2.Enabled = False
            ComboBox3.Enabled = False
        End If
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            ComboBox4.Enabled = True
            ComboBox5.Enabled = True
        Else
            ComboBox4.Enabled = False
            ComboBox5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' With index 0 selected, ComboBox3 is disabled, and a SelectedIndex of -1 clears whatever
        ' it had selected.
        If ComboBox2.SelectedIndex = 0 Then
            ComboBox3.Enabled = False
            ComboBox3.SelectedIndex = -1
        Else
            ComboBox3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts the address in 0xB1, writes 0xA1 to 0xB2, and polls EEPROM_Busy before taking the data
    ''' from 0xB0. In demo mode, it returns the Byte default of 0.
    ''' </summary>
    Private Function Read_EEPROM_Byte(ByVal Addr As Byte) As Byte

        If DEMO_MODE Then Exit Function

        Dim Current_Value As Byte
        Dim EEPROM_Timeout_Value As Byte
        EEPROM_Timeout_Value = &H0

        WritePciByte(Bus_Number, Device_Number, 0, &HB1, Addr)
        WritePciByte(Bus_Number, Device_Number, 0, &HB2, &HA1)

Poll_Busy:

        ' The counter is raised before the test, so at most 19 busy polls run. Each busy result
        ' waits 0.4 ms, about 7.6 ms in all, and the 20th pass reports a timeout.
        EEPROM_Timeout_Value = EEPROM_Timeout_Value + 1
        If EEPROM_Timeout_Value < &H14 Then

            If EEPROM_Busy() Then GoTo Poll_Busy

        Else
            'Timeout Reached
            Console.WriteLine("EEPROM BUSY TIMEOUT REACHED!")
            MessageBox.Show("EEPROM Timeout Error!", "XIO2001 Performance Tuner", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' On timeout, the message box appears for this address and &HFF is returned in place
            ' of data.
            Return &HFF
        End If

        Current_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HB0)
        Read_EEPROM_Byte = Current_Value

    End Function


    Public Sub Write_EEPROM_Byte(ByVal Addr As Byte, ByVal Data As Byte)

        If DEMO_MODE Then Exit Sub

        ' The address in 0xB1 and the data in 0xB0 are written before 0xA0 goes to 0xB2, the same
        ' order Read_EEPROM_Byte uses. No busy poll follows; a fixed 20 ms wait is used instead,
        ' and DoEvents then processes pending window messages.
        WritePciByte(Bus_Number, Device_Number, 0, &HB1, Addr)
        WritePciByte(Bus_Number, Device_Number, 0, &HB0, Data)
        WritePciByte(Bus_Number, Device_Number, 0, &HB2, &HA0)
        mS_Wait(20)
        Application.DoEvents()

    End Sub

    Public Function EEPROM_Busy() As Boolean
        Dim EEPROM_Busy_Value As Byte
        EEPROM_Busy_Value = ReadPciByte(Bus_Number, Device_Number, 0, &HB3)
        ' Bit 5 (0x20) of 0xB3 is the busy flag. While it is set, each call waits 0.4 ms before
        ' returning True, which spaces out the polls in Read_EEPROM_Byte.
        If (EEPROM_Busy_Value And &H20) = &H20 Then
            mS_Wait(0.4)
            Return (True)
        Else
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Busy-waits on the Windows high-resolution performance counter. Ticks elapsed divided by
    ''' ticks per second give seconds, which are compared to Milliseconds * 0.001. For 20 ms, it
    ''' spins until more than 0.02 s have passed, and the UI thread does nothing else meanwhile.
    ''' </summary>
    Private Sub mS_Wait(ByVal Milliseconds As Double)

        Dim SystemStart As Long
        Dim SystemStop As Long
        Dim SystemFrequency As Long
        Dim ElapsedTime As Double

        QueryPerformanceFrequency(SystemFrequency)
        QueryPerformanceCounter(SystemStart)

        Do
            QueryPerformanceCounter(SystemStop)
            ElapsedTime = ((SystemStop - SystemStart) / SystemFrequency)
        Loop While (ElapsedTime <= (Milliseconds * 0.001))

    End Sub

    ''' <summary>
    ''' Button8 stays disabled while the 256 reads run, and the list is emptied first so that row
    ''' indexes start at 0 again.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If DEMO_MODE Then Exit Sub

        Button8.Enabled = False

        'First, disable ListView and start adding items
        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        ListView1.EndUpdate()

        Update_EEPROM_Listview()
        Button8.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds one row per address 0-255. The row text is ten spaces plus three hex digits and "h"
    ''' (for example, address 26 gives "01Ah"), and the byte read from the EEPROM is added as a
    ''' subitem such as "3Fh". BeginUpdate and EndUpdate hold repainting until all rows exist.
    ''' </summary>
    Public Sub Update_EEPROM_Listview()
        If DEMO_MODE Then Exit Sub

        Dim Addr As Integer = 0
        Dim EEPROM_Data As Byte = &H0

        'First, disable ListView and start adding items
        ListView1.BeginUpdate()
        'Now we do the loop...
        For Addr = 0 To 255
            ListView1.Items.Add("          " & Addr.ToString("X3") & "h")
            EEPROM_Data = Read_EEPROM_Byte(Addr)
            ' Items(Addr) assumes the list was empty on entry, so that row index equals EEPROM
            ' address; Button8 clears it first.
            ListView1.Items(Addr).SubItems.Add(EEPROM_Data.ToString("X2") & "h")
        Next Addr
        ListView1.EndUpdate()
        ' Selecting row 0 raises SelectedIndexChanged, which runs Refresh_ListView and fills
        ' TextBox9 and TextBox10 with address 000 and its byte.
        ListView1.Items.Item(0).Selected = True
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If DEMO_MODE Then Exit Sub

        Dim item As ListViewItem = Nothing
        For Each item In ListView1.SelectedItems
            If item.Selected = True Then
                Refresh_ListView()
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each selected row, recovers the address by trimming the leading spaces and taking three
    ''' characters (for example, "01Ah" becomes "01A", which is 26), then reads that byte from the
    ''' EEPROM again. The fresh value replaces the row's subitem and goes to TextBox10, while the
    ''' address text goes to TextBox9 for Button9 to use.
    ''' </summary>
    Public Sub Refresh_ListView()
        If DEMO_MODE Then Exit Sub

        Dim item As ListViewItem = Nothing
        Dim Addr As Byte = Nothing
        Dim AddrText As String = Nothing
        Dim Data As String = Nothing
        Dim DataFromEEPROM As Byte = 0
        Dim DataInList As Byte = 0

        For Each item In ListView1.SelectedItems
            AddrText = Trim$(item.Text)
            AddrText = AddrText.Substring(0, 3)
            Data = Trim$(item.SubItems.Item(1).Text)
            Data = Data.Substring(0, 2)

            DataInList = Byte.Parse(Data, NumberStyles.HexNumber)
            Addr = Byte.Parse(AddrText, NumberStyles.HexNumber)

            DataFromEEPROM = Read_EEPROM_Byte(Addr)
            TextBox9.Text = AddrText
            TextBox10.Text = DataFromEEPROM.ToString("X2")
            item.SubItems(1).Text = DataFromEEPROM.ToString("X2") & "h"
        Next
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 97 To 102, 65 To 70, 8, 3, 24, 22
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If DEMO_MODE Then Exit Sub

        Dim BYTE_Value As Byte
        Console.WriteLine("In TEXTBOX11.CHANGED")
        ' TryParse with HexNumber rejects empty text, non-hex text and values over 0xFF, and
        ' rejected text is cleared. So "FF" and "0FF" stay, while "100" is 256 and is removed.
        If Byte.TryParse(TextBox11.Text, NumberStyles.HexNumber, Nothing, BYTE_Value) = False Then
            TextBox11.Text = ""
        Else
            Select Case TextBox11.TextLength
                Case 3
                Case 2, 1
                    BYTE_Value = Byte.Parse(TextBox11.Text, NumberStyles.HexNumber)
                Case 0
            End Select
        End If
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If DEMO_MODE Then Exit Sub

        Dim item As ListViewItem = Nothing
        Dim Addr As Byte = Nothing
        Dim AddrText As String = Nothing
        Dim Data As String = Nothing
        Dim WriteData As Byte = 0


        ' All three boxes must hold text: the new value, the address from Refresh_ListView and the
        ' current byte. A write therefore needs a row to have been selected first.
        If TextBox11.TextLength = 0 Then Exit Sub
        If TextBox9.TextLength = 0 Then Exit Sub
        If TextBox10.TextLength = 0 Then Exit Sub

        AddrText = Trim$(TextBox9.Text)

        AddrText = AddrText.Substring(0, 3)
        Data = TextBox11.Text

        WriteData = Byte.Parse(Data, NumberStyles.HexNumber)
        ' AddrText is the three hex digits copied from the list, and TextBox11_TextChanged keeps
        ' only a text that Byte.Parse reads as one byte, so neither parse fails.
        Addr = Byte.Parse(AddrText, NumberStyles.HexNumber)

        ' The selected rows show the written value as held in memory, not read back from the
        ' EEPROM; Write_EEPROM_Byte only waits its fixed 20 ms.
        Write_EEPROM_Byte(Addr, WriteData)
        For Each item In ListView1.SelectedItems
            item.SubItems(1).Text = WriteData.ToString("X2") & "h"
        Next item
        ' Clearing TextBox11 raises its TextChanged handler, where the empty text fails TryParse
        ' and is left empty.
        TextBox11.Text = ""
        TextBox10.Text = WriteData.ToString("X2")

    End Sub


End Class
