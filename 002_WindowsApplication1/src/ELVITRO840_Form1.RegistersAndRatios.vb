' Sends single-register writes to a Modbus device, reads cached holding registers, and turns the
' transformer registers into ratio labels. Each write handler puts its value into
' m_svr1.Register(0), then calls PresetSingleRegister with ID_MODBUS and a target register
' address, and keeps the result in status_1. Read_Holding_Register maps a flat address onto the
' 30-register blocks of m_svr1 to m_svr8. Nominal_Value_define derives the primary and secondary
' nominal values from registers 14 to 17, and Show_CT_PT_Ratio formats those fields, so it shows
' current values only after Nominal_Value_define has run.
Imports System.Math

Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox18.SelectedIndexChanged

        ' SelectedItem is an Object, so it is converted at run time before scaling; an item of 5
        ' stages 500, which is then written to register &HD.
        m_svr1.Register(0) = ComboBox18.SelectedItem * 100
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &HDUS))

    End Sub
    ''' <summary>
    ''' Each block of 30 addresses maps onto one register array, offset from the block start;
    ''' address 95, for example, falls in 90 To 119 and returns m_svr4.Register(5).
    ''' </summary>
    Public Function Read_Holding_Register(ByVal MODBUS_Address As UInt16) As Int16
        Select Case MODBUS_Address
            Case 0 To 29
                Return (m_svr1.Register(MODBUS_Address))
            Case 30 To 59
                Return (m_svr2.Register(MODBUS_Address - 30))
            Case 60 To 89
                Return (m_svr3.Register(MODBUS_Address - 60))
            Case 90 To 119
                Return (m_svr4.Register(MODBUS_Address - 90))
            Case 120 To 149
                Return (m_svr5.Register(MODBUS_Address - 120))

            Case 180 To 209
                Return (m_svr7.Register(MODBUS_Address - 180))
            Case 210 To 239
                Return (m_svr8.Register(MODBUS_Address - 210))
            ' Addresses 150 to 179 and those above 239 land here, so the function ends without
            ' Return and yields the Int16 default of 0.
            Case Else


        End Select

    End Function

    Private Sub Button54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Multiplication binds tighter than Or, so the phase value fills the high byte and the
        ' code fills the low byte; V_phase = 2 gives 512 Or &H91 = 657.
        m_svr1.Register(0) = V_phase * 256 Or &H91
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = V_phase * 256 Or &H81
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' These handlers share one pattern: the phase count is shifted into the high byte and a
        ' fixed low byte is combined with it, and the result is always written to register &H64.
        m_svr1.Register(0) = I_phase * 256 Or &H71
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = I_phase * 256 Or &H61
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = P_phase * 256 Or &H51
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = P_phase * 256 Or &H41
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' This group of handlers writes only a constant code, with no phase byte, to register
        ' &H64; they differ only in the value staged in Register(0).
        m_svr1.Register(0) = &H1US
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = &H2US
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = &H3US
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = &HBUS
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = &HCUS
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = &HDUS
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = &H8US
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        m_svr1.Register(0) = &H12US
        status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H64US))

    End Sub

    Private Sub Button63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button63.Click

        Dim Data_Code As Double
        ' Val reads empty or non-numeric text as 0, so it and negative text get the range
        ' message.
        Data_Code = Val(TextBox13.Text)
        If (Data_Code >= &H1 And Data_Code <= 9912) Then
            ' A decimal entry such as 12.5 passes the range test and reaches the register
            ' unchanged, and any conversion depends on the type of Register.
            m_svr1.Register(0) = Data_Code
            status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H6US))

        Else
            MsgBox("Please Type Date Code Between 0001 to 9912")
        End If

    End Sub

    Private Sub Button64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button64.Click
        Dim Serial_number As Double
        Serial_number = Val(TextBox14.Text)
        If (Serial_number >= &H1 And Serial_number <= 9999) Then
            ' The accepted range is 1 to 9999, and the value goes to register &H7, while Button63
            ' sends the date code to register &H6.
            m_svr1.Register(0) = Serial_number
            status_1 = (m_svr1.PresetSingleRegister(ID_MODBUS, &H7US))

        Else
            MsgBox("Please Type Seial Number Between 0001 to 9999")
        End If

    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        ' Convert.ToUInt16 rounds a fractional Decimal to the nearest even integer, and it throws
        ' OverflowException for values outside 0 to 65535.
        ID_MODBUS = Convert.ToUInt16(NumericUpDown2.Value)
        ' The new ID is mirrored into NumericUpDown1 before poll_define runs, so both controls
        ' show the address used by later PresetSingleRegister calls.
        NumericUpDown1.Value = ID_MODBUS
        poll_define()

    End Sub
    Private Sub PictureBox9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox9.Click
        ' Clearing all three flags drops every password level at once.
        Password_check = False
        Password_Calibration_check = False
        Password_Supervisor_check = False
    End Sub

    Private Sub PictureBox15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        GroupBox16.Enabled = True
        GroupBox37.Enabled = False
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        GroupBox37.Enabled = True
        GroupBox16.Enabled = False
    End Sub

    Private Sub PictureBox15_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    ''' <summary>
    ''' The End statement stops the process at once; FormClosing handlers and Dispose do not run.
    ''' </summary>
    Private Sub PictureBox22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox22.Click
        End
    End Sub
    Private Sub Nominal_Value_define()

        ' The raw registers are scaled as follows: the primary voltage register counts tens of
        ' volts, and the secondary registers count hundredths. Register 14 = 1100 gives 11000 V,
        ' and register 15 = 11000 gives 110 V, so PT_Ratio is 100.
        PT_Primary = 10 * Read_Holding_Register(14)
        PT_Secondary = 0.01 * Read_Holding_Register(15)
        ' The CT primary register is taken as whole amps. With register 16 = 500 and register 17 =
        ' 500, CT_Secondary is 5 A and CT_Ratio is 100.
        CT_Primary = Read_Holding_Register(16)
        CT_Secondary = 0.01 * Read_Holding_Register(17)
        PT_Ratio = PT_Primary / PT_Secondary
        CT_Ratio = CT_Primary / CT_Secondary

        Sec_Nominal_Voltage = PT_Secondary
        ' The line value is the phase value times Sqrt(3); a 110 V phase secondary gives about
        ' 190.53 V line.
        Sec_Nominal_Voltage_Line = Sec_Nominal_Voltage * Sqrt(3)
        Sec_Nominal_Current = CT_Secondary
        Sec_Nominal_Power_Phase = (PT_Secondary) * (CT_Secondary)
        ' The three-phase nominal power is three times the per-phase product of PT and CT values,
        ' on both the secondary and the primary side.
        Sec_Nominal_Power = 3 * Sec_Nominal_Power_Phase

        Pri_Nominal_Voltage = PT_Primary
        Pri_Nominal_Voltage_Line = Pri_Nominal_Voltage * Sqrt(3)
        Pri_Nominal_Current = CT_Primary
        Pri_Nominal_Power_Phase = (PT_Primary) * (CT_Primary)
        Pri_Nominal_Power = 3 * Pri_Nominal_Power_Phase
    End Sub
    Private Sub Show_CT_PT_Ratio()
        PT_Sec_Phase_str = (Sec_Nominal_Voltage).ToString("N2") + " V"
        PT_Sec_Line_str = (Sec_Nominal_Voltage_Line).ToString("N2") + " V"
        PT_Sec_unit_str = " V"
        CT_Sec_str = (Sec_Nominal_Current).ToString("N2") + " A"
        CT_Sec_unit_str = " A"
        ' The switch to KV happens at exactly 1000 V. With 11000 V primary, the phase string is
        ' "11.00 KV" and the line string is 11000 × Sqrt(3) / 1000 = "19.05 KV"; at 999 V it stays
        ' "999.00 V". The "N2" format adds culture group separators.
        If (Pri_Nominal_Voltage >= 1000) Then

            PT_Pri_Phase_str = (Pri_Nominal_Voltage / 1000).ToString("N2") + " KV"
            PT_Pri_Line_str = (Pri_Nominal_Voltage_Line / 1000).ToString("N2") + " KV"
            PT_Pri_unit_str = " KV"
        Else
            PT_Pri_Phase_str = (Pri_Nominal_Voltage).ToString("N2") + " V"
            PT_Pri_Line_str = (Pri_Nominal_Voltage_Line).ToString("N2") + " V"
            PT_Pri_unit_str = " V"
        End If
        ' The current gets the same 1000 threshold, so 1500 A is shown as "1.50 KA".
        If (Pri_Nominal_Current >= 1000) Then
            CT_Pri_str = (Pri_Nominal_Current / 1000).ToString("N2") + " KA"
            CT_Pri_unit_str = " KA"

        Else
            CT_Pri_str = (Pri_Nominal_Current).ToString("N2") + " A"
            CT_Pri_unit_str = " A"
        End If


        Label55.Text = PT_Pri_Phase_str
        Label352.Text = PT_Pri_Line_str
        Label56.Text = PT_Sec_Phase_str
        Label347.Text = PT_Sec_Line_str
        Label139.Text = PT_Sec_Phase_str
        Label130.Text = PT_Sec_Phase_str
        Label62.Text = CT_Pri_str
        Label59.Text = CT_Sec_str
        Label136.Text = CT_Sec_str
        Label133.Text = CT_Sec_str
        ' The ratio strings pair the already formatted primary and secondary texts, so units can
        ' differ across the slash, as in "11.00 KV / 110.00 V".
        PT_Ratio_Line_str = PT_Pri_Line_str + " / " + PT_Sec_Line_str
        PT_Ratio_Phase_str = PT_Pri_Phase_str + " / " + PT_Sec_Phase_str
        CT_Ratio_str = CT_Pri_str + " / " + CT_Sec_str
        Lab_PT_L_ratio.Text = PT_Ratio_Line_str
        Lab_PT_P_ratio.Text = PT_Ratio_Phase_str
        Lab_CT_ratio.Text = CT_Ratio_str


        ' Every refresh of the ratio display also hides these labels, buttons, text boxes and
        ' LEDs, so they stay hidden after any call to this routine.
        Label2.Visible = False
        Label3.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Button23.Visible = False
        Button24.Visible = False
        Button25.Visible = False
        Button26.Visible = False
        Button46.Visible = False
        TextBox1.Visible = False
        TextBox6.Visible = False
        TextBox8.Visible = False
        TextBox9.Visible = False
        TextBox10.Visible = False
        Button80.Visible = False
        Button81.Visible = False
        Button82.Visible = False
        Button83.Visible = False
        Led16.Visible = False
        Led17.Visible = False
        Led18.Visible = False
        Led19.Visible = False


    End Sub

End Class
