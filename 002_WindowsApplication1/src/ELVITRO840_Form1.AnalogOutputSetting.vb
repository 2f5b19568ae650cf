' Configures the meter's analog outputs and a few single-register settings from the form, and
' writes them over Modbus through m_svr1. For an analog output, the X breakpoints X-0, X-1 (used
' only when CheckBox101 is checked) and X-2 are read from text boxes and scaled against a nominal
' value chosen by the channel's assigned quantity code, then stored in
' Electrical_Parameter_X_Setting_W. The Y breakpoints are scaled by the output type into
' Analog_Output_Y_Setting_W. Button101 runs both conversions for the selected channel, checks
' ranges and the order of the X points, then fills m_svr1.Register and sends eight registers in
' one call. The remaining handlers lay out group boxes per channel, resize a picture, compute a
' cosine, and write the pulse rate and fixed values to single registers.
Imports System.Math

Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moved by Analog_Output_Select_Channel to one of four vertical slots (10, 180, 350, 520),
    ''' depending on the selected channel.
    ''' </summary>
    Friend WithEvents GroupBox_AO1 As System.Windows.Forms.GroupBox

#Region "Public_Variable"
    ''' <summary>
    ''' Normalized X limits checked in Button101_Click_1. With a unit coefficient of 1, an X equal
    ''' to the nominal value normalizes to 10000, so ±20000 allows up to twice nominal in either
    ''' direction.
    ''' </summary>
    Public Const MIN_X_PARAMETER As Integer = -20000
    Public Const MAX_X_PARAMETER As Integer = 20000
    ''' <summary>
    ''' Normalized Y points must lie in 0..12000. The value 32000 is also accepted, as the marker
    ''' for an unused middle point.
    ''' </summary>
    Public Const MAX_Y_PARAMETER As Integer = 12000
    ''' <summary>
    ''' Only status_svr1 is assigned in this file; it receives the result of the multi-register
    ''' write in Button101_Click_1.
    ''' </summary>
    Private status_svr1 As Int16
    Private status_svr2 As Int16
    Private status_svr3 As Int16
    Private status_svr4 As Int16
    Private status_svr5 As Int16
    Private status_svr7 As Int16
    Private status_svr8 As Int16


#Region "Basic_Setting_INFO"

    ''' <summary>
    ''' Read by Button71_Click: a value below 2 raises the minimum allowed pulse rate from 700 to
    ''' 3000.
    ''' </summary>
    Public CT_Secondary As Single
    Public CT_Primary As Single
    Public PT_Primary As Single
    Public PT_Secondary As Single
    Public Voltage_Ratio_Scale As Single
    Public Current_Ratio_Scale As Single
    Public Power_Ratio_Scale As Single
    Public IRMS_Null As Single
    Public Maximum_voltage As Integer
    Public Maximum_Current As Integer
    Public Maximum_Power As Integer
    Public Mode_AO As UShort
    Public SW_Version As Single
    Public Serial_Number As Integer
    Public Year_Month As Integer
    Public EMU_Phase_Status As Short
    Public Power_Direction_Flag As Short
    Public Energy_Counter As Integer
    Public Energy_Counter_Calibration_Cte As Integer
#End Region

#Region "Analog_Output_INFO"


#End Region

#Region "4Q_Demand"
#End Region
#End Region
#Region "scale angle X to Y"

    ''' <summary>
    ''' Converts the three X text-box values for channel AO_ch into normalized points. It first sets
    ''' the channel's unit text, unit coefficient and nominal value from its assigned quantity code,
    ''' then hands the values to Electrical_Parameter_X_Calculation_W. Codes not listed in the
    ''' Select leave the channel's earlier unit, coefficient and nominal unchanged.
    ''' </summary>
    Public Sub Analog_Output_X_Quantity_Real_to_Normalize_W(ByVal AO_ch As Int16)
        Dim Analog_Output_Setting_X_Quantity_Real(3) As Single
        Dim X_for_cal_Y(3) As Single
        Dim angle_radian(3) As Single
        Dim j As UInt16

        ' Implicit String-to-Single conversion; a non-numeric text box throws here, before
        ' anything is stored.
        Analog_Output_Setting_X_Quantity_Real(0) = TextBox110.Text
        If CheckBox101.Checked = True Then
            Analog_Output_Setting_X_Quantity_Real(1) = TextBox111.Text
        Else
            ' With the middle point disabled, X-1 is set to 0 here, but it is replaced by the
            ' 32000 marker later, so this 0 is never stored.
            Analog_Output_Setting_X_Quantity_Real(1) = 0
        End If
        Analog_Output_Setting_X_Quantity_Real(2) = TextBox112.Text

        Select Case Analog_Output_Assign_Qty_W(AO_ch)
            Case 1
                ' Frequency
                Electrical_Parameter_X_Nominal_W(AO_ch) = Nominal_Frequency
                Unit_W(AO_ch) = "Hz"
                Coefficient_unit_W(AO_ch) = 100
            Case 17 To 19, 23, 24
                ' Voltage
                Unit_W(AO_ch) = Voltage_unit
                Coefficient_unit_W(AO_ch) = Voltage_Coefficient_unit
                ' Pri_Sec_Measurment chooses the primary-side or secondary-side nominal. The same
                ' switch is repeated for every quantity group below.
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Voltage
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Voltage
                End If

            Case 20 To 22, 25
                ' Voltage L-L
                Unit_W(AO_ch) = Voltage_unit
                Coefficient_unit_W(AO_ch) = Voltage_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Voltage_Line
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Voltage_Line
                End If
            Case 33 To 38
                ' Current
                Unit_W(AO_ch) = Current_unit
                Coefficient_unit_W(AO_ch) = Current_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Current
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Current
                End If
            Case 49 To 51
                ' Real power per phase
                Unit_W(AO_ch) = P_unit
                Coefficient_unit_W(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Power_Phase
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Power_Phase
                End If
            Case 52
                Unit_W(AO_ch) = P_unit
                Coefficient_unit_W(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Power
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Power
                End If
            Case 65 To 67
                ' Reactive power per phase
                Unit_W(AO_ch) = Q_unit
                Coefficient_unit_W(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Power_Phase
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Power_Phase
                End If
            Case 68
                Unit_W(AO_ch) = Q_unit
                Coefficient_unit_W(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Power
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Power
                End If
            Case 81 To 83
                ' Apparent power per phase
                Unit_W(AO_ch) = S_unit
                Coefficient_unit_W(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Power_Phase
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Power_Phase
                End If
            Case 84
                Unit_W(AO_ch) = S_unit
                Coefficient_unit_W(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment = True Then
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Pri_Nominal_Power
                Else
                    Electrical_Parameter_X_Nominal_W(AO_ch) = Sec_Nominal_Power
                End If
            Case 97 To 100
                ' power factor
                Electrical_Parameter_X_Nominal_W(AO_ch) = 400 'Change(Add) 2013_08_14
                Unit_W(AO_ch) = "Deg"
                Coefficient_unit_W(AO_ch) = 1

                ' Power-factor points are entered as angles in degrees and mapped onto a 0..400
                ' scale. A negative angle gives 100 + 100·cos, and a zero or positive angle gives
                ' 300 − 100·cos. For example, −60° gives 150, 0° gives 200, 60° gives 250 and 90°
                ' gives about 300. Divided by the nominal of 400, 250 then normalizes to
                ' 250·10000/400 = 6250. X-1 is converted too, even when disabled, but is not used
                ' in that case.
                For j = 0 To 2
                    angle_radian(j) = (Analog_Output_Setting_X_Quantity_Real(j) * Math.PI) / 180
                    X_for_cal_Y(j) = Cos(angle_radian(j))
                    X_for_cal_Y(j) = X_for_cal_Y(j) * 100
                    If Analog_Output_Setting_X_Quantity_Real(j) < 0 Then
                        Analog_Output_Setting_X_Quantity_Real(j) = 100 + X_for_cal_Y(j)
                    Else
                        Analog_Output_Setting_X_Quantity_Real(j) = 300 - X_for_cal_Y(j)
                    End If
                Next
            ' Angle quantities use a nominal of 1800 with a coefficient of 10, so 180° normalizes
            ' to 180·10000·10/1800 = 10000, and 360° to 20000.
            Case 113 To 115
                Electrical_Parameter_X_Nominal_W(AO_ch) = 1800 'Change(Add) 2013_08_14
                Unit_W(AO_ch) = "Deg"
                Coefficient_unit_W(AO_ch) = 10
                ' Frequency changer to 360*5 add in ELVITRO Setup File

        End Select


        ' A second pass over the quantity code. It shows the degree-entry note and GroupBox68 only
        ' for the power-factor codes, and hides them for any other code.
        Select Case Analog_Output_Assign_Qty_W(AO_ch)

            Case 97 To 100
                ' power factor
                Label_Note.Visible = True
                Label_Note.Text = "Please enter X-0 to X-2 base on angel (degree) equal to power factor"
                GroupBox68.Visible = True

            Case Else

                Label_Note.Visible = False
                GroupBox68.Visible = False

        End Select

        ' Passes the real values, already angle-mapped for power factor. The X setting array is
        ' written only inside the called method.
        Call Electrical_Parameter_X_Calculation_W(AO_ch, Analog_Output_Setting_X_Quantity_Real(0), _
                                                  Analog_Output_Setting_X_Quantity_Real(1), Analog_Output_Setting_X_Quantity_Real(2))

    End Sub


    ''' <summary>
    ''' Normalizes each X point as x · 10000 · coefficient / nominal. For example, with a
    ''' coefficient of 1 and a nominal of 230, an input of 230 gives 10000, and 460 gives 20000. A
    ''' zero nominal gives an infinite or NaN quotient, which fails the range test.
    ''' </summary>
    Public Sub Electrical_Parameter_X_Calculation_W(ByVal ch As Int16, ByVal x0 As Single, ByVal x1 As Single, ByVal x2 As Single)

        Dim x_cal As Single
        Dim check As Boolean
        x_cal = x0 * 10000
        x_cal = x_cal * Coefficient_unit_W(ch) / Electrical_Parameter_X_Nominal_W(ch)
        ' A point is stored only if it lies within -32000 to 32000. Otherwise a message is shown
        ' and Integer.MaxValue is stored, which Button101_Click_1 refuses as out of range.
        check = Check_Single_to_Integer(x_cal)
        If check = True Then
            Electrical_Parameter_X_Setting_W(ch, 0) = x_cal
        Else
            Electrical_Parameter_X_Setting_W(ch, 0) = Integer.MaxValue
        End If

        ' When the middle point is disabled, X-1 is stored as 32000. Button101_Click_1 treats that
        ' value as "not used": it accepts it as in range and skips the ordering check.
        If CheckBox101.Checked = True Then
            x_cal = x1 * 10000
            x_cal = x_cal * Coefficient_unit_W(ch) / Electrical_Parameter_X_Nominal_W(ch)
            check = Check_Single_to_Integer(x_cal)
            If check = True Then
                Electrical_Parameter_X_Setting_W(ch, 1) = x_cal
            Else
                Electrical_Parameter_X_Setting_W(ch, 1) = Integer.MaxValue
            End If
        Else
            Electrical_Parameter_X_Setting_W(ch, 1) = 32000
        End If
        x_cal = x2 * 10000
        x_cal = x_cal * Coefficient_unit_W(ch) / Electrical_Parameter_X_Nominal_W(ch)
        check = Check_Single_to_Integer(x_cal)
        If check = True Then
            Electrical_Parameter_X_Setting_W(ch, 2) = x_cal
        Else
            Electrical_Parameter_X_Setting_W(ch, 2) = Integer.MaxValue
        End If
    End Sub
    ''' <summary>
    ''' Tests the inclusive range −32000..32000. Each failing point pops its own message box, so one
    ''' conversion can show up to three messages. A NaN input fails both comparisons and is
    ''' rejected.
    ''' </summary>
    Public Function Check_Single_to_Integer(ByVal sin As Single) As Boolean

        If sin >= -32000 And sin <= 32000 Then
            Check_Single_to_Integer = True
        Else
            Check_Single_to_Integer = False
            MsgBox("Parameter is too large !", MsgBoxStyle.Exclamation)
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Normalizes the Y points as y · 10000 / Con_Type. Type code 85 divides by 20 and type code
    ''' 170 divides by 10, so an input of 20 for type 85, or 10 for type 170, becomes 10000, and 12
    ''' for type 85 becomes 6000. Unlike X, no range check happens here; range is checked only in
    ''' Button101_Click_1.
    ''' </summary>
    Public Sub Analog_Output_Y_Setting_Real_to_Normalize_W(ByVal AO_ch As Int16)
        Dim Analog_Output_Setting_Y_Energy_Real(3) As Single
        Dim Con_Type As Single
        Analog_Output_Setting_Y_Energy_Real(0) = TextBox115.Text
        Analog_Output_Setting_Y_Energy_Real(2) = TextBox117.Text
        If Analog_Output_Type_W(AO_ch) = 85 Then 'Change(Add) 2013_08_13
            Con_Type = 20
        ElseIf Analog_Output_Type_W(AO_ch) = 170 Then
            Con_Type = 10
        End If
        Analog_Output_Y_Setting_W(AO_ch, 0) = Analog_Output_Setting_Y_Energy_Real(0) * 10000 / Con_Type
        If CheckBox101.Checked = True Then
            Analog_Output_Setting_Y_Energy_Real(1) = TextBox116.Text
            Analog_Output_Y_Setting_W(AO_ch, 1) = Analog_Output_Setting_Y_Energy_Real(1) * 10000 / Con_Type
        Else
            ' Uses the same 32000 "middle point unused" marker as the X side, so both halves of
            ' point 1 carry it together.
            Analog_Output_Y_Setting_W(AO_ch, 1) = 32000
        End If

        Analog_Output_Y_Setting_W(AO_ch, 2) = Analog_Output_Setting_Y_Energy_Real(2) * 10000 / Con_Type

    End Sub

    ''' <summary>
    ''' Sends the analog output setup for the selected channel (0..3). It checks, in order: a
    ''' channel is selected, a quantity is selected, a type is selected. It then converts X and Y,
    ''' validates them, and writes to the device only if every check passes; otherwise it shows the
    ''' first matching message.
    ''' </summary>
    Private Sub Button101_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button101.Click
        Dim i As UInt16
        Dim X_Set(3) As Integer
        Dim Y_Set(3) As Integer

        If Analog_Output_channel_select >= 0 And Analog_Output_channel_select <= 3 Then
            If Analog_Output_Quantity_select() = True Then
                If Analog_Output_type_select() = True Then

                    Dim X_Y_Check As Boolean
                    Dim X_compare_Check As Boolean
                    Analog_Output_X_Quantity_Real_to_Normalize_W(Analog_Output_channel_select)
                    Analog_Output_Y_Setting_Real_to_Normalize_W(Analog_Output_channel_select)
                    Analog_Output_Middel_define_need()

                    ' Copies the per-channel settings into local arrays so the checks below work
                    ' on the values just computed.
                    For i = 0 To 2
                        X_Set(i) = Electrical_Parameter_X_Setting_W(Analog_Output_channel_select, i)
                        Y_Set(i) = Analog_Output_Y_Setting_W(Analog_Output_channel_select, i)
                    Next

                    ' Stops at the first X or Y value outside its limits and not equal to 32000.
                    ' Integer.MaxValue, stored for an overflowing X, always lands here and gives
                    ' "Out of range Parameter".
                    For i = 0 To 2
                        If X_Set(i) <= MAX_X_PARAMETER And X_Set(i) >= MIN_X_PARAMETER Then

                            X_Y_Check = False

                        ElseIf X_Set(i) = 32000 Then
                            X_Y_Check = False
                        Else
                            X_Y_Check = True
                            Exit For
                        End If

                        If Y_Set(i) <= MAX_Y_PARAMETER And Y_Set(i) >= 0 Then
                            X_Y_Check = False
                        ElseIf Y_Set(i) = 32000 Then
                            X_Y_Check = False
                        Else
                            X_Y_Check = True
                            Exit For
                        End If
                    Next

                    ' X-1 must lie between X-0 and X-2 in either direction. For example,
                    ' 0/5000/10000 and 10000/5000/0 pass, but 0/12000/10000 fails.
                    If X_Set(1) = 32000 Then
                        X_compare_Check = False
                    Else
                        If ((X_Set(2) >= X_Set(1)) And (X_Set(0) <= X_Set(1))) Or ((X_Set(2) <= X_Set(1)) And (X_Set(0) >= X_Set(1))) Then
                            X_compare_Check = False
                        Else
                            X_compare_Check = True
                        End If
                    End If

                    If X_Y_Check = False Then
                        If X_compare_Check = False Then

                            ' Register layout: 0 holds the quantity code, 1 the output type, then
                            ' X and Y pairs for points 0..2 in registers 2..7, giving the eight
                            ' registers sent.
                            m_svr1.Register(0) = Analog_Output_Assign_Qty_W(Analog_Output_channel_select)
                            m_svr1.Register(1) = Analog_Output_Type_W(Analog_Output_channel_select)
                            For i = 0 To 2
                                m_svr1.Register(i * 2 + 2) = Electrical_Parameter_X_Setting_W(Analog_Output_channel_select, i)
                                m_svr1.Register(i * 2 + 3) = Analog_Output_Y_Setting_W(Analog_Output_channel_select, i)
                            Next
                            ' Channel select + 1 is passed as the second argument, together with
                            ' the count of 8. The call's result is kept in status_svr1.
                            status_svr1 = m_svr1.PresetMultipleRegisters(ID_MODBUS, Analog_Output_channel_select + 1, 8UI)
                        Else
                            MsgBox("X-1 must be between X-0 & X-2 !", MsgBoxStyle.Exclamation)
                        End If

                    Else
                        MsgBox("Out of range Parameter !", MsgBoxStyle.Exclamation)
                    End If

                Else

                    MsgBox("Please Select type of Analog Output !", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Please Select Electrical Quantity assign to Analog Output !", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Please Select Analog Output Channel !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Maps the ComboBox102 item to a channel index through Analog_Output_Channel_Assign_Command.
    ''' It then swaps the vertical positions of GroupBox_AO1, GroupBox_S1 and GroupBox68 among four
    ''' fixed slots. An index outside 0..3 leaves the layout unchanged.
    ''' </summary>
    Private Sub Analog_Output_Select_Channel()
        Analog_Output_channel_select = Analog_Output_Channel_Assign_Command(ComboBox102.SelectedItem)
        Select Case Analog_Output_channel_select
            Case 0
                ' Analog Output 1
                GroupBox_AO1.Location = New Point(10, 10)
                GroupBox_S1.Location = New Point(10, 350)
                GroupBox68.Location = New Point(10, 180)
            Case 1
                ' Analog Output 2
                GroupBox_AO1.Location = New Point(10, 180)
                GroupBox_S1.Location = New Point(10, 350)
                GroupBox68.Location = New Point(10, 10)

            Case 2
                ' Analog Output 3
                GroupBox_AO1.Location = New Point(10, 350)
                GroupBox_S1.Location = New Point(10, 10)
                GroupBox68.Location = New Point(10, 520)
            Case 3
                ' Analog Output 4
                GroupBox_AO1.Location = New Point(10, 520)
                GroupBox_S1.Location = New Point(10, 10)
                GroupBox68.Location = New Point(10, 350)
        End Select

    End Sub


    ''' <summary>
    ''' Re-evaluates the middle-point handling and refreshes the displayed settings whenever the
    ''' X-1/Y-1 checkbox is toggled.
    ''' </summary>
    Private Sub CheckBox101_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox101.CheckedChanged
        Analog_Output_Middel_define_need()
        Analog_Output_setting_show()

    End Sub


    Private Sub ComboBox101_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox101.SelectedIndexChanged

        Analog_Output_Quantity_select()
    End Sub

    Private Sub ComboBox100_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox100.SelectedIndexChanged
        Analog_Output_type_select()

    End Sub

    Private Sub ComboBox102_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox102.SelectedIndexChanged
        Analog_Output_Select_Channel()

    End Sub

    ''' <summary>
    ''' Toggles PictureBox32 between 465×160 and 930×480, based only on its current width. Shrinking
    ''' it back also re-applies the channel layout.
    ''' </summary>
    Private Sub PictureBox32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox32.Click
        Dim picture_size As Size
        picture_size = PictureBox32.Size
        If picture_size.Width = 465 Then
            PictureBox32.Size = New Size(930, 480)
        Else
            PictureBox32.Size = New Size(465, 160)
            Call Analog_Output_Select_Channel()
        End If

    End Sub

    ''' <summary>
    ''' Accepts a pulse rate in the range minimum..65000 and writes it to register 131. The minimum
    ''' is 3000 when CT_Secondary is below 2, otherwise 700. A negative or non-numeric entry throws
    ''' during the UInt32 conversion, before any check.
    ''' </summary>
    Private Sub Button71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button71.Click
        Dim Pulse_Rate As UInt32
        Dim Mini_Pulse_Rate As UInt32
        Pulse_Rate = TextBox34.Text
        If CT_Secondary < 2 Then
            Mini_Pulse_Rate = 3000
        Else
            Mini_Pulse_Rate = 700
        End If
        If Pulse_Rate >= Mini_Pulse_Rate And Pulse_Rate <= 65000 Then
            ' UInt_to_Int converts the unsigned value before it goes into the register buffer. The
            ' device write happens only after the range test passes, and a successful write beeps.
            m_svr1.Register(0) = UInt_to_Int(Pulse_Rate)
            status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 131US)
            If status_1 = True Then
                Beep()
            End If
        ElseIf Mini_Pulse_Rate = 3000 Then
            MsgBox("Energy Pulse Rate Must be between 3000 to 65000 imp/KWH !", MsgBoxStyle.Exclamation)
        ElseIf Mini_Pulse_Rate = 700 Then
            MsgBox("Energy Pulse Rate Must be between 700 to 65000 imp/KWH !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Writes the TextBox35 value to register 130 with no range check of its own, and beeps on
    ''' success.
    ''' </summary>
    Private Sub Button72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button72.Click
        m_svr1.Register(0) = UInt_to_Int(TextBox35.Text)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 130US)
        If status_1 = True Then
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Shows the cosine of the angle entered in degrees; for example, 60 shows about 0.5.
    ''' </summary>
    Private Sub Button70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button70.Click

        Label131.Text = Cos(TextBox33.Text * Math.PI / 180)

    End Sub
    Private Sub Button73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button73.Click


        My.Forms.Time_Date_Tariff_Setting.Show()

    End Sub

    ''' <summary>
    ''' Buttons 80 to 83 write 0, 2000, 6000 or 10000 to register 54. On success each lights only
    ''' its own LED (16 to 19 in order) and clears the other three, so the LEDs show the last value
    ''' that was written successfully.
    ''' </summary>
    Private Sub Button80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button80.Click
        m_svr1.Register(0) = 0
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 54US)
        If status_1 = True Then
            Led16.Value = True
            Led17.Value = False
            Led18.Value = False
            Led19.Value = False
            Beep()
        End If

    End Sub

    Private Sub Button81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button81.Click
        m_svr1.Register(0) = 2000
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 54US)
        If status_1 = True Then
            Led16.Value = False
            Led17.Value = True
            Led18.Value = False
            Led19.Value = False
            Beep()
        End If

    End Sub

    Private Sub Button82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button82.Click
        m_svr1.Register(0) = 6000
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 54US)
        If status_1 = True Then
            Led16.Value = False
            Led17.Value = False
            Led18.Value = True
            Led19.Value = False
            Beep()
        End If

    End Sub

    Private Sub Button83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button83.Click
        m_svr1.Register(0) = 10000
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 54US)
        If status_1 = True Then
            Led16.Value = False
            Led17.Value = False
            Led18.Value = False
            Led19.Value = True
            Beep()
        End If
    End Sub
#End Region

End Class
