' Polls the instrument's holding registers through Read_Holding_Register on each Timer1 tick and
' refreshes the whole form from them. Each tick runs a fixed order of steps: version and clock
' labels first, then the error code and LEDs, then configuration with password-gated controls,
' then analog output settings, then the scaled measurements. The measurements are decoded into
' shared arrays and then shown on labels and gauges. The ratio scale registers are read before any
' measurement is divided by them, and the arrays are filled completely before any display code
' reads them. Two Static locals keep the error code and LED state from one tick to the next.
Imports System
Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per Timer1 interval and re-reads every register each time. Nothing is cached
    ''' between ticks except the Static locals and the shared fields it overwrites.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim CNT As Short
        ' SW_Version is reset on every tick and shown with "N2", so 2.1 appears as "2.10".
        SW_Version = 2.1
        ' Both define routines run before any MeterN.Range check further down. Any range they set
        ' therefore applies to this tick's values.
        Nominal_Value_define()
        Meter_Range_define()
        Label346.Text = SW_Version.ToString("N2")
        Label357.Text = DateTime.Now.ToString
        ' The previous error code and the LED state are kept from tick to tick, so the LEDs
        ' toggle each time the error code changes.
        Static led_state As Boolean

        Dim error_code As UInt16
        Static pre_error_code As UInt16

        Label400.Text = "0"
        Energy_Counter_Calibration_Cte = Read_Holding_Register(130)
        Energy_Counter = Read_Holding_Register(131)
        Label132.Text = CStr(Int_to_UInt(Energy_Counter))
        Label355.Text = CStr(Int_to_UInt(Energy_Counter_Calibration_Cte))

        ' Only the low byte of register 4 is kept. For example, a register value of 291 (0x0123)
        ' gives an error code of 35 (0x23).
        error_code = (255 And Read_Holding_Register(4))

        ' Only the low four bits go to the progress bars, so each bar receives a value from 0 to
        ' 15. For example, error code 35 gives 3. Both bars must accept that whole range.
        ProgressBar1.Value = (15 And error_code)
        ProgressBar2.Value = (15 And error_code)

        ' The LED state flips only when the error code differs from the previous tick's value, so
        ' an unchanged code leaves the LEDs as they were. On the first tick pre_error_code starts
        ' at 0, so any nonzero code toggles the LEDs immediately.
        If error_code = pre_error_code Then
            'no update
        Else
            pre_error_code = error_code
            'update led_state and error time
            If led_state = True Then
                led_state = False
            Else
                led_state = True
            End If
        End If


        Label646.Text = CStr(error_code)
        Label897.Text = CStr(error_code)
        Label898.Text = CStr(error_code)
        Label900.Text = CStr(error_code)
        ' Led9 reflects only bit 0 of the error code. For example, 35 gives 1 and 34 gives 0.
        ' Led10 through Led15 all show the shared toggled state instead.
        Led9.Value = (1 And error_code)
        Led10.Value = led_state
        Led11.Value = led_state
        Led12.Value = led_state
        Led13.Value = led_state
        Led14.Value = led_state
        Led15.Value = led_state

        '*************** CONFIGURATION and Information ********************************
        Serial_Number = Read_Holding_Register(7)
        ' The year/month and serial number registers are shown raw, without any scaling.
        Year_Month = Read_Holding_Register(6)
        Label141.Text = CStr(Year_Month)
        Label168.Text = CStr(Serial_Number)
        ' Both passwords are derived from register 8. The supervisor password equals it and the
        ' calibration password is 4 higher; for example, 1000 gives 1000 and 1004.
        Password = Read_Holding_Register(8)
        Password_Supervisor = Password
        Password_Calibration = Password + 4

        ' The padlock image shows as unlocked when any one of the three check flags is True.
        If (Password_Supervisor_check = True) Or (Password_check = True) Or (Password_Calibration_check = True) Then
            PictureBox9.Image = My.Resources.unlock
        Else
            PictureBox9.Image = My.Resources.lock
        End If
        ' Both branches switch the same set of supervisor controls, one branch on and the other
        ' off. A control added to one list must also be added to the other, or it stays in
        ' whichever state it last had.
        If Password_Supervisor_check = True Then
            PictureBox10.Visible = True
            PictureBox11.Visible = True
            PictureBox12.Visible = True
            PictureBox13.Visible = True
            GroupBox8.Enabled = True
            GroupBox_AO1.Enabled = True
            GroupBox14.Enabled = True
            GroupBox27.Enabled = True
            GroupBox34.Enabled = True
            GroupBox35.Enabled = True
            GroupBox36.Enabled = True
            Button48.Enabled = True
            Button73.Enabled = True
            Button71.Visible = True
            TextBox34.Visible = True


        Else
            GroupBox8.Enabled = False
            PictureBox10.Visible = False
            PictureBox11.Visible = False
            PictureBox12.Visible = False
            PictureBox13.Visible = False
            GroupBox_AO1.Enabled = False
            GroupBox14.Enabled = False
            GroupBox27.Enabled = False
            GroupBox34.Enabled = False
            GroupBox35.Enabled = False
            GroupBox36.Enabled = False
            Button48.Enabled = False
            Button73.Enabled = False
            Button71.Visible = False
            TextBox34.Visible = False

        End If

        ' The calibration flag gates its own groups, independently of the supervisor flag above.
        If Password_Calibration_check = True Then
            GroupBox13.Enabled = True
            GroupBox15.Enabled = True
            GroupBox70.Visible = True
        Else
            GroupBox13.Enabled = False
            GroupBox15.Enabled = False
            GroupBox70.Visible = False
        End If

        ' These two registers are stored in shared fields but are not displayed by this method.
        EMU_Phase_Status = Read_Holding_Register(52)
        Power_Direction_Flag = Read_Holding_Register(53)
        Label70.Text = CStr(Read_Holding_Register(9))
        ' Registers 10 and 11 are turned into display text by helper functions rather than shown
        ' as numbers.
        Label67.Text = Baudrate_detect(Read_Holding_Register(10))
        Label125.Text = Parity_Stop_detect(Read_Holding_Register(11))
        ' The wiring code is decoded once per call and shown on two labels.
        Wiring_code = Read_Holding_Register(12)
        Label66.Text = Wiring_detect(Wiring_code)
        Label219.Text = Wiring_detect(Wiring_code)


        Nominal_Frequency = Read_Holding_Register(13)
        ' The nominal frequency register holds hundredths, and VB's "/" always divides in floating
        ' point. For example, 5000 is shown as 50.
        Label161.Text = CStr(Nominal_Frequency / 100)
        Mode_AO = Read_Holding_Register(18)
        Label1.Text = CStr(Mode_AO)
        Mode_LED_ON_OFF(Mode_AO)
        ' When Mode_AO is 85, Show_CT_PT_Ratio handles the display. Any other value shows
        ' registers 14–17 directly and makes the related buttons, text boxes and LEDs visible.
        If Mode_AO = 85 Then
            Show_CT_PT_Ratio()

        Else
            Label2.Visible = True
            Label3.Visible = True
            Label4.Visible = True
            Label5.Visible = True

            Label2.Text = CStr(Read_Holding_Register(14))
            Label3.Text = CStr(Read_Holding_Register(15))
            Label4.Text = CStr(Read_Holding_Register(16))
            Label5.Text = CStr(Read_Holding_Register(17))
            Button23.Visible = True
            Button24.Visible = True
            Button25.Visible = True
            Button26.Visible = True
            Button46.Visible = True

            TextBox1.Visible = True
            TextBox6.Visible = True
            TextBox8.Visible = True
            TextBox9.Visible = True
            TextBox10.Visible = True


            Button80.Visible = True
            Button81.Visible = True
            Button82.Visible = True
            Button83.Visible = True

            Led16.Visible = True
            Led17.Visible = True
            Led18.Visible = True
            Led19.Visible = True

        End If

        ' Registers 19–22 each hold the assignment of one of the four outputs, decoded into text.
        Lab_PA_1.Text = output_Assign_detect(Read_Holding_Register(19))
        Lab_PA_2.Text = output_Assign_detect(Read_Holding_Register(20))
        Lab_PA_3.Text = output_Assign_detect(Read_Holding_Register(21))
        Lab_PA_4.Text = output_Assign_detect(Read_Holding_Register(22))
        '**************************************
        Analog_Output_setting_Read_MODBUS_Register()
        CNT = 0
        ' The loop runs with CNT = 0, 1, 2 and 3, which makes four passes, one per analog output.
        Do Until CNT > 3 ' AO 1 to 4
            Analog_Output_X_Calculation_R(CNT)
            CNT = CNT + 1 ' next AO channel
        Loop
        Analog_Output_setting_show()
        '*************** Measurement Value update ********************************
        Voltage_Ratio_Scale = Read_Holding_Register(54)
        Current_Ratio_Scale = Read_Holding_Register(55)
        Power_Ratio_Scale = Read_Holding_Register(56)
        ' The frequency register is in hundredths; for example, 5012 becomes 50.12.
        Frequency = Read_Holding_Register(57) / 100
        Label90.Text = CStr(Frequency)

        ' The gauge is updated only when the value lies within its range. Otherwise only the
        ' caption changes, and the needle keeps the previous tick's value.
        If (Frequency >= Meter7.Range.Minimum) And (Frequency <= Meter7.Range.Maximum) Then
            Meter7.Caption = ""
            Meter7.Value = Frequency
        Else
            Meter7.Caption = "Out of range"
        End If

        'Voltage Calculation
        For CNT = 0 To 2
            VRMS_Phase(CNT) = Read_Holding_Register(58 + CNT) / Voltage_Ratio_Scale
            VRMS_Line_H1(CNT) = Read_Holding_Register(95 + CNT) / Voltage_Ratio_Scale
            VRMS_Phase_H1(CNT) = Read_Holding_Register(92 + CNT) / Voltage_Ratio_Scale
            IRMS_Phase_H1(CNT) = Read_Holding_Register(98 + CNT) / Current_Ratio_Scale
            Phase_Angle(CNT) = Read_Holding_Register(86 + CNT) / 10
            Voltage_Phase_Angle(CNT) = Read_Holding_Register(89 + CNT) / 10

            THD_VRMS_Phase(CNT) = Read_Holding_Register(105 + CNT) / 10
            THD_VRMS_Line(CNT) = Read_Holding_Register(108 + CNT) / 10
            THD_IRMS_Phase(CNT) = Read_Holding_Register(111 + CNT) / 10
            DPF(CNT) = Read_Holding_Register(118 + CNT) / 10
        Next
        'current calculation
        For CNT = 0 To 3
            VRMS_Line(CNT) = Read_Holding_Register(61 + CNT) / Voltage_Ratio_Scale
            IRMS_Phase(CNT) = Read_Holding_Register(65 + CNT) / Current_Ratio_Scale

            'Power
            Power_P(CNT) = Read_Holding_Register(70 + CNT) / Power_Ratio_Scale
            Power_P_H1(CNT) = Read_Holding_Register(101 + CNT) / Power_Ratio_Scale
            Power_Q(CNT) = Read_Holding_Register(74 + CNT) / Power_Ratio_Scale
            Power_S(CNT) = Read_Holding_Register(78 + CNT) / Power_Ratio_Scale
            ' The power factor is in hundredths, unlike DPF in tenths; for example, 95 becomes
            ' 0.95.
            Power_Factor(CNT) = Read_Holding_Register(82 + CNT) / 100


            THD_P_Power(CNT) = Read_Holding_Register(114 + CNT) / 10
        Next
        ' The neutral current comes from register 69, the register just after the four IRMS_Phase
        ' registers, and uses the same current scale.
        IRMS_Null = Read_Holding_Register(69) / Current_Ratio_Scale


        Label71.Text = CStr(VRMS_Phase(L1))
        Label75.Text = CStr(VRMS_Phase(L2))
        Label78.Text = CStr(VRMS_Phase(L3))
        ' A value outside the range, whether above the maximum or below the minimum, gets the
        ' caption "Over flow" and leaves the needle untouched.
        If (VRMS_Phase(L1) <= Meter1.Range.Maximum) And (VRMS_Phase(L1) >= Meter1.Range.Minimum) Then
            Meter1.Caption = ""
            Meter1.Value = VRMS_Phase(L1)
        Else
            Meter1.Caption = "Over flow"
        End If

        If (VRMS_Phase(L2) <= Meter2.Range.Maximum) And (VRMS_Phase(L2) >= Meter2.Range.Minimum) Then
            Meter2.Caption = ""
            Meter2.Value = VRMS_Phase(L2)
        Else
            Meter2.Caption = "Over flow"
        End If

        If (VRMS_Phase(L3) <= Meter3.Range.Maximum) And (VRMS_Phase(L3) >= Meter3.Range.Minimum) Then
            Meter3.Caption = ""
            Meter3.Value = VRMS_Phase(L3)
        Else
            Meter3.Caption = "Over flow"
        End If

        Label81.Text = CStr(IRMS_Phase(L1))
        Label86.Text = CStr(IRMS_Phase(L2))
        Label82.Text = CStr(IRMS_Phase(L3))
        ' The current gauges are not numbered in phase order: L1 goes to Meter5, L2 to Meter4 and
        ' L3 to Meter6.
        If (IRMS_Phase(L1) <= Meter5.Range.Maximum) And (IRMS_Phase(L1) >= Meter5.Range.Minimum) Then
            Meter5.Caption = ""
            Meter5.Value = IRMS_Phase(L1)
        Else
            Meter5.Caption = "Over flow"
        End If


        If (IRMS_Phase(L2) <= Meter4.Range.Maximum) And (IRMS_Phase(L2) >= Meter4.Range.Minimum) Then
            Meter4.Caption = ""
            Meter4.Value = IRMS_Phase(L2)
        Else
            Meter4.Caption = "Over flow"
        End If

        If (IRMS_Phase(L3) <= Meter6.Range.Maximum) And (IRMS_Phase(L3) >= Meter6.Range.Minimum) Then
            Meter6.Caption = ""
            Meter6.Value = IRMS_Phase(L3)
        Else
            Meter6.Caption = "Over flow"
        End If

        Label93.Text = CStr(Power_P(L1))
        Label98.Text = CStr(Power_P(L2))
        Label94.Text = CStr(Power_P(L3))
        Label102.Text = CStr(Power_P(Total))
        ' Active power gauges: L1 goes to Meter9, L2 to Meter8, L3 to Meter10 and the total to
        ' Meter11.
        If (Power_P(L1) <= Meter9.Range.Maximum) And (Power_P(L1) >= Meter9.Range.Minimum) Then
            Meter9.Caption = ""
            Meter9.Value = Power_P(L1)
        Else
            Meter9.Caption = "Over flow"
        End If
        If (Power_P(L2) <= Meter8.Range.Maximum) And (Power_P(L2) >= Meter8.Range.Minimum) Then
            Meter8.Caption = ""
            Meter8.Value = Power_P(L2)
        Else
            Meter8.Caption = "Over flow"
        End If
        If (Power_P(L3) <= Meter10.Range.Maximum) And (Power_P(L3) >= Meter10.Range.Minimum) Then
            Meter10.Caption = ""
            Meter10.Value = Power_P(L3)
        Else
            Meter10.Caption = "Over flow"
        End If
        If (Power_P(Total) <= Meter11.Range.Maximum) And (Power_P(Total) >= Meter11.Range.Minimum) Then
            Meter11.Caption = ""
            Meter11.Value = Power_P(Total)
        Else
            Meter11.Caption = "Over flow"
        End If

        Label108.Text = CStr(Power_Q(L1))
        Label113.Text = CStr(Power_Q(L2))
        Label109.Text = CStr(Power_Q(L3))
        Label105.Text = CStr(Power_Q(Total))
        ' Reactive power gauges: L1 goes to Meter14, L2 to Meter13, L3 to Meter15 and the total to
        ' Meter12.
        If (Power_Q(L1) <= Meter14.Range.Maximum) And (Power_Q(L1) >= Meter14.Range.Minimum) Then
            Meter14.Caption = ""
            Meter14.Value = Power_Q(L1)
        Else
            Meter14.Caption = "Over flow"
        End If
        If (Power_Q(L2) <= Meter13.Range.Maximum) And (Power_Q(L2) >= Meter13.Range.Minimum) Then
            Meter13.Caption = ""
            Meter13.Value = Power_Q(L2)
        Else
            Meter13.Caption = "Over flow"
        End If
        If (Power_Q(L3) <= Meter15.Range.Maximum) And (Power_Q(L3) >= Meter15.Range.Minimum) Then
            Meter15.Caption = ""
            Meter15.Value = Power_Q(L3)
        Else
            Meter15.Caption = "Over flow"
        End If
        If (Power_Q(Total) <= Meter12.Range.Maximum) And (Power_Q(Total) >= Meter12.Range.Minimum) Then
            Meter12.Caption = ""
            Meter12.Value = Power_Q(Total)
        Else
            Meter12.Caption = "Over flow"
        End If

        Label117.Text = CStr(Power_Factor(Total))
        If (Power_Factor(Total) <= Meter16.Range.Maximum) And (Power_Factor(Total) >= Meter16.Range.Minimum) Then
            Meter16.Caption = ""
            Meter16.Value = Power_Factor(Total)
        Else
            Meter16.Caption = "Out of range"
        End If


        'Power direction detect
        If Power_P(Total) >= 0 Then
            If Math.Abs(Power_Factor(Total)) = 1 Then
                Label126.Text = "Import / Resistive"
            ElseIf Power_Q(Total) > 0 Then
                Label126.Text = "Import / Lag"
            ElseIf Power_Q(Total) < 0 Then
                Label126.Text = "Import / Lead"
            End If
        Else
            If Math.Abs(Power_Factor(Total)) = 1 Then
                Label126.Text = "Export / Resistive"
            ElseIf Power_Q(Total) > 0 Then
                Label126.Text = "Export / Lead"
            ElseIf Power_Q(Total) < 0 Then
                Label126.Text = "Export / Lag"
            End If

        End If

        ' Values for display are multiplied by V_ratio, I_ratio or P_ratio, which this method
        ' never sets. "N2" rounds to two decimals with group separators; for example, 230.456 with
        ' a ratio of 1 is shown as "230.46".
        Label232.Text = (VRMS_Phase(L1) * V_ratio).ToString("N2")
        Label233.Text = (VRMS_Phase(L2) * V_ratio).ToString("N2")
        Label234.Text = (VRMS_Phase(L3) * V_ratio).ToString("N2")

        ' Currents are shown with three decimals; all other scaled values use two.
        Label245.Text = (IRMS_Phase(L1) * I_ratio).ToString("N3")
        Label246.Text = (IRMS_Phase(L2) * I_ratio).ToString("N3")
        Label247.Text = (IRMS_Phase(L3) * I_ratio).ToString("N3")
        Label901.Text = (IRMS_Null * I_ratio).ToString("N3")

        Label324.Text = (Power_P(L1) * P_ratio).ToString("N2")
        Label325.Text = (Power_P(L2) * P_ratio).ToString("N2")
        Label326.Text = (Power_P(L3) * P_ratio).ToString("N2")

        'Phase Power and angle
        Label315.Text = (VRMS_Phase(L1) * V_ratio - VRMS_Phase(L2) * V_ratio).ToString("N2")
        Label317.Text = (VRMS_Phase(L2) * V_ratio - VRMS_Phase(L3) * V_ratio).ToString("N2")
        Label327.Text = (VRMS_Phase(L1) * V_ratio - VRMS_Phase(L3) * V_ratio).ToString("N2")
        Label328.Text = (IRMS_Phase(L1) * I_ratio - IRMS_Phase(L2) * I_ratio).ToString("N2")
        Label329.Text = (IRMS_Phase(L2) * I_ratio - IRMS_Phase(L3) * I_ratio).ToString("N2")
        Label330.Text = (IRMS_Phase(L1) * I_ratio - IRMS_Phase(L3) * I_ratio).ToString("N2")

        Label331.Text = (Power_P(L1) * P_ratio - Power_P(L2) * P_ratio).ToString("N2")
        Label332.Text = (Power_P(L2) * P_ratio - Power_P(L3) * P_ratio).ToString("N2")
        Label333.Text = (Power_P(L1) * P_ratio - Power_P(L3) * P_ratio).ToString("N2")


        ' Reactive power is scaled by P_ratio, as apparent power is further down.
        Label334.Text = (Power_Q(L1) * P_ratio).ToString("N2")

        Label335.Text = (Power_Q(L2) * P_ratio).ToString("N2")
        Label336.Text = (Power_Q(L3) * P_ratio).ToString("N2")
        Label337.Text = Power_Factor(L1).ToString("N2")
        Label338.Text = Power_Factor(L2).ToString("N2")
        Label339.Text = Power_Factor(L3).ToString("N2")

        Label340.Text = Phase_Angle(L1).ToString("N1")
        Label341.Text = Phase_Angle(L2).ToString("N1")
        Label342.Text = Phase_Angle(L3).ToString("N1")

        ' The values at the indexes P_phase, V_phase and I_phase are shown unscaled and
        ' unformatted via CStr.
        Label120.Text = CStr(Power_P(P_phase))
        Label121.Text = CStr(VRMS_Phase(V_phase))
        Label122.Text = CStr(IRMS_Phase(I_phase))

        Label287.Text = Frequency.ToString("N2")

        Label170.Text = (VRMS_Phase(L1) * V_ratio).ToString("N2")
        Label180.Text = (VRMS_Phase(L2) * V_ratio).ToString("N2")
        Label190.Text = (VRMS_Phase(L3) * V_ratio).ToString("N2")
        ' The VRMS_Line entry at index L1L2L3 is shown alongside the three phase voltages.
        Label200.Text = (VRMS_Line(L1L2L3) * V_ratio).ToString("N2")

        Label293.Text = (VRMS_Phase_H1(L1) * V_ratio).ToString("N2")
        Label294.Text = (VRMS_Phase_H1(L2) * V_ratio).ToString("N2")
        Label295.Text = (VRMS_Phase_H1(L3) * V_ratio).ToString("N2")


        Label171.Text = (IRMS_Phase(L1) * I_ratio).ToString("N3")
        Label181.Text = (IRMS_Phase(L2) * I_ratio).ToString("N3")
        Label191.Text = (IRMS_Phase(L3) * I_ratio).ToString("N3")
        Label201.Text = (IRMS_Phase(Total) * I_ratio).ToString("N3")

        Label296.Text = (IRMS_Phase_H1(L1) * I_ratio).ToString("N3")
        Label297.Text = (IRMS_Phase_H1(L2) * I_ratio).ToString("N3")
        Label298.Text = (IRMS_Phase_H1(L3) * I_ratio).ToString("N3")

        Label172.Text = (Power_P(L1) * P_ratio).ToString("N2")
        Label182.Text = (Power_P(L2) * P_ratio).ToString("N2")
        Label192.Text = (Power_P(L3) * P_ratio).ToString("N2")
        Label202.Text = (Power_P(Total) * P_ratio).ToString("N2")

        Label299.Text = (Power_P_H1(L1) * P_ratio).ToString("N2")
        Label300.Text = (Power_P_H1(L2) * P_ratio).ToString("N2")
        Label301.Text = (Power_P_H1(L3) * P_ratio).ToString("N2")
        Label302.Text = (Power_P_H1(Total) * P_ratio).ToString("N2")

        Label173.Text = (Power_Q(L1) * P_ratio).ToString("N2")
        Label183.Text = (Power_Q(L2) * P_ratio).ToString("N2")
        Label193.Text = (Power_Q(L3) * P_ratio).ToString("N2")
        Label203.Text = (Power_Q(Total) * P_ratio).ToString("N2")

        Label174.Text = (Power_S(L1) * P_ratio).ToString("N2")
        Label184.Text = (Power_S(L2) * P_ratio).ToString("N2")
        Label194.Text = (Power_S(L3) * P_ratio).ToString("N2")
        Label204.Text = (Power_S(Total) * P_ratio).ToString("N2")

        Label175.Text = Power_Factor(L1).ToString("N2")
        Label185.Text = Power_Factor(L2).ToString("N2")
        Label195.Text = Power_Factor(L3).ToString("N2")
        Label205.Text = Power_Factor(Total).ToString("N2")

        ' Load type and direction are computed from the unscaled P and Q values, so the ratio has
        ' no effect on these results.
        Label176.Text = Load_Type_Detection(Power_P(L1), Power_Q(L1))
        Label186.Text = Load_Type_Detection(Power_P(L2), Power_Q(L2))
        Label196.Text = Load_Type_Detection(Power_P(L3), Power_Q(L3))
        Label206.Text = Load_Type_Detection(Power_P(Total), Power_Q(Total))

        Label177.Text = Active_Power_Direction(Power_P(L1))
        Label187.Text = Active_Power_Direction(Power_P(L2))
        Label197.Text = Active_Power_Direction(Power_P(L3))
        Label207.Text = Active_Power_Direction(Power_P(Total))

        Label178.Text = Phase_Angle(L1).ToString("N1")
        Label188.Text = Phase_Angle(L2).ToString("N1")
        Label198.Text = Phase_Angle(L3).ToString("N1")

        ' The line-to-line voltages use the L1L2, L1L3 and L2L3 indexes into VRMS_Line and
        ' VRMS_Line_H1.
        Label179.Text = (VRMS_Line(L1L2) * V_ratio).ToString("N2")
        Label189.Text = (VRMS_Line(L1L3) * V_ratio).ToString("N2")
        Label199.Text = (VRMS_Line(L2L3) * V_ratio).ToString("N2")

        Label303.Text = (VRMS_Line_H1(L1L2) * V_ratio).ToString("N2")
        Label304.Text = (VRMS_Line_H1(L1L3) * V_ratio).ToString("N2")
        Label305.Text = (VRMS_Line_H1(L2L3) * V_ratio).ToString("N2")

        Label208.Text = Voltage_Phase_Angle(L1).ToString("N1")
        Label209.Text = Voltage_Phase_Angle(L2).ToString("N1")
        Label210.Text = Voltage_Phase_Angle(L3).ToString("N1")

        ' The unit strings come from shared fields and are copied onto their labels again on every
        ' tick.
        Label211.Text = Voltage_unit
        Label145.Text = Voltage_unit
        Label212.Text = Current_unit
        Label144.Text = Current_unit
        Label218.Text = Voltage_unit
        Label166.Text = Voltage_unit

        Label213.Text = P_unit
        Label142.Text = P_unit
        Label214.Text = Q_unit
        Label215.Text = S_unit

        ' CNT2 selects one of the three per-phase THD columns, 0 to 2. The fourth label in each
        ' column is hidden again on every tick.
        Dim CNT2 As Byte

        CNT2 = 0
        Label240.Text = THD_VRMS_Phase(CNT2).ToString("N1")
        Label241.Text = THD_IRMS_Phase(CNT2).ToString("N1")
        Label242.Text = THD_P_Power(CNT2).ToString("N1")
        Label243.Visible = False
        Label244.Text = THD_VRMS_Line(CNT2).ToString("N1")

        CNT2 = 1
        Label309.Text = THD_VRMS_Phase(CNT2).ToString("N1")
        Label308.Text = THD_IRMS_Phase(CNT2).ToString("N1")
        Label307.Text = THD_P_Power(CNT2).ToString("N1")
        Label292.Visible = False
        Label286.Text = THD_VRMS_Line(CNT2).ToString("N1")

        CNT2 = 2
        Label314.Text = THD_VRMS_Phase(CNT2).ToString("N1")
        Label313.Text = THD_IRMS_Phase(CNT2).ToString("N1")
        Label312.Text = THD_P_Power(CNT2).ToString("N1")
        Label311.Visible = False
        Label310.Text = THD_VRMS_Line(CNT2).ToString("N1")

        ' THD_P_Power was filled for indexes 0–3 above, whereas the other THD arrays were filled
        ' only for indexes 0–2.
        Label316.Text = THD_P_Power(Total).ToString("N1")
    End Sub

End Class
