' Converts analog output settings between the device's raw register values and the form's display
' values. Analog_Output_setting_Read_MODBUS_Register copies the holding registers for the four
' output channels into the _R arrays and then builds each channel's output-type label, divisor and
' unit. Analog_Output_setting_show scales those raw values into the shown ranges and fills the
' labels. The primary/secondary choice, mirrored between ComboBox7 and ComboBox17, sets the shared
' ratio, unit and coefficient fields. Analog_Output_X_Calculation_R, Analog_Output_Quantity_select
' and the rest of the form read those fields afterwards.
Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nominal ratings and transformer ratios. CT_Ratio and PT_Ratio feed the unit choice in
    ''' CT_PT_Primary_Secondary_Select_Action. The Pri_ and Sec_ nominal values become the
    ''' full-scale value Analog_Output_X(ch, 4), picked by the quantity code and by
    ''' Pri_Sec_Measurment.
    ''' </summary>
    Public Nominal_Frequency As Single
    Public CT_Ratio As Single
    Public PT_Ratio As Single
    Public Sec_Nominal_Voltage As Single
    Public Sec_Nominal_Voltage_Line As Single
    Public Sec_Nominal_Current As Single
    Public Sec_Nominal_Power As Single
    Public Sec_Nominal_Power_Phase As Single
    Public Pri_Nominal_Voltage As Single
    Public Pri_Nominal_Voltage_Line As Single
    Public Pri_Nominal_Current As Single
    Public Pri_Nominal_Power As Single
    Public Pri_Nominal_Power_Phase As Single
    ''' <summary>
    ''' Display units chosen together with V_ratio, I_ratio and P_ratio. They stay fixed at V, A, W,
    ''' Var and VA in secondary mode.
    ''' </summary>
    Public Voltage_unit As String
    Public Current_unit As String
    Public P_unit As String
    Public Q_unit As String
    Public S_unit As String
    Public PT_Pri_Phase_str As String
    Public PT_Pri_Line_str As String
    Public PT_Pri_unit_str As String
    Public PT_Sec_Phase_str As String
    Public PT_Sec_Line_str As String
    Public PT_Sec_unit_str As String
    Public CT_Pri_str As String
    Public CT_Pri_unit_str As String
    Public CT_Sec_str As String
    Public CT_Sec_unit_str As String
    Public PT_Ratio_Line_str As String
    Public PT_Ratio_Phase_str As String
    Public CT_Ratio_str As String
    ''' <summary>
    ''' Scale factors that go into Ratio() in Analog_Output_X_Calculation_R. In secondary mode all
    ''' three are 1. In primary mode they are the transformer ratios already scaled to the chosen
    ''' unit.
    ''' </summary>
    Public V_ratio As Single
    Public I_ratio As Single
    Public P_ratio As Single
    ''' <summary>
    ''' Index into the _W arrays for the channel currently being edited. Used by
    ''' Analog_Output_Quantity_select and Analog_Output_type_select.
    ''' </summary>
    Public Analog_Output_channel_select As Integer
    ''' <summary>
    ''' True selects primary-side quantities and False selects secondary. Written only from the two
    ''' measurement combo boxes.
    ''' </summary>
    Public Pri_Sec_Measurment As Boolean

    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Sets the units and ratios for the current Pri_Sec_Measurment and keeps both combo boxes
    ''' showing the same choice. Setting SelectedItem can fire the other box's handler, which calls
    ''' this method again. The second pass assigns the same items, so no index changes and the calls
    ''' stop.
    ''' </summary>
    Private Sub CT_PT_Primary_Secondary_Select_Action()
        If Pri_Sec_Measurment = True Then
            ComboBox7.SelectedItem = "Primary Measurment"
            ComboBox17.SelectedItem = "Primary Measurment"
            ' Found before the current branch rescales I_ratio. It is the raw product of the PT
            ' and CT ratios, which the power thresholds below compare against.
            P_ratio = PT_Ratio * CT_Ratio
            ' Worked example: CT_Ratio 2000 gives I_ratio 2 in KA. CT_Ratio 400 gives I_ratio 400
            ' in A. The coefficient records the scaling applied.
            If CT_Ratio >= 1000 Then
                I_ratio = CT_Ratio / 1000
                Current_unit = "KA"
                Current_Coefficient_unit = 1000
            Else
                I_ratio = CT_Ratio
                Current_unit = "A"
                Current_Coefficient_unit = 1
            End If
            ' The threshold is 50, not 1000. For example, PT_Ratio 100 gives V_ratio 0.1 in KV,
            ' and PT_Ratio 20 gives V_ratio 20 in V.
            If PT_Ratio >= 50 Then
                V_ratio = PT_Ratio / 1000
                Voltage_unit = "KV"
                Voltage_Coefficient_unit = 1000
            Else
                V_ratio = PT_Ratio
                Voltage_unit = "V"
                Voltage_Coefficient_unit = 1
            End If
            ' Worked example: PT 100 × CT 2000 gives P_ratio 200000, which is at least 10000, so
            ' it becomes 0.2 in MW, MVar and MVA. A product of 500 becomes 0.5 in KW. A product
            ' below 100 stays unscaled in W.
            If P_ratio >= 10000 Then
                P_ratio = P_ratio / 1000000
                P_unit = "MW"
                Q_unit = "MVar"
                S_unit = "MVA"
                Power_Coefficient_unit = 1000000
            ElseIf P_ratio >= 100 Then
                P_ratio = P_ratio / 1000
                P_unit = "KW"
                Q_unit = "KVar"
                S_unit = "KVA"
                Power_Coefficient_unit = 1000
            Else
                P_unit = "W"
                Q_unit = "Var"
                S_unit = "VA"
                Power_Coefficient_unit = 1
            End If
        Else
            ComboBox7.SelectedItem = "Secondary Measurment"
            ComboBox17.SelectedItem = "Secondary Measurment"
            V_ratio = 1
            I_ratio = 1
            P_ratio = 1
            Voltage_unit = "V"
            Current_unit = "A"
            P_unit = "W"
            Q_unit = "Var"
            S_unit = "VA"
            Current_Coefficient_unit = 1
            Voltage_Coefficient_unit = 1
            Power_Coefficient_unit = 1
        End If
        ' Called last so that the selected quantity for the edited channel is rewritten with the
        ' units that were just chosen.
        Analog_Output_Quantity_select()


    End Sub
    ''' <summary>
    ''' Maps the combo text onto Pri_Sec_Measurment. Any other item leaves the flag as it was, and
    ''' the method still recomputes the units.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        If ComboBox7.SelectedItem = "Primary Measurment" Then
            Pri_Sec_Measurment = True
        ElseIf ComboBox7.SelectedItem = "Secondary Measurment" Then
            Pri_Sec_Measurment = False
        End If
        CT_PT_Primary_Secondary_Select_Action()
    End Sub


    ''' <summary>
    ''' Same mapping as ComboBox7. The two boxes are kept in step through
    ''' CT_PT_Primary_Secondary_Select_Action.
    ''' </summary>
    Private Sub ComboBox17_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox17.SelectedIndexChanged
        If ComboBox17.SelectedItem = "Primary Measurment" Then
            Pri_Sec_Measurment = True
        ElseIf ComboBox17.SelectedItem = "Secondary Measurment" Then
            Pri_Sec_Measurment = False
        End If
        CT_PT_Primary_Secondary_Select_Action()
    End Sub
    ''' <summary>
    ''' Picks the full-scale value, unit, ratio and unit coefficient for channel AO_ch from the
    ''' quantity code in register 19 + AO_ch. Voltage, current and power codes take the units and
    ''' ratios last set by CT_PT_Primary_Secondary_Select_Action. A code not listed leaves the
    ''' channel's previous entries unchanged.
    ''' </summary>
    Sub Analog_Output_X_Calculation_R(ByVal AO_ch As Int16)
        Select Case Read_Holding_Register(19 + AO_ch)
            ' Frequency is independent of the measurement side. It uses Ratio and coefficient 100
            ' instead of the voltage, current or power fields.
            Case 1
                Analog_Output_X(AO_ch, 4) = Nominal_Frequency
                Unit(AO_ch) = "Hz"
                Ratio(AO_ch) = 100
                Coefficient_unit_R(AO_ch) = 100
            Case 17, 18, 19, 23, 24
                Unit(AO_ch) = Voltage_unit
                Ratio(AO_ch) = V_ratio
                Coefficient_unit_R(AO_ch) = Voltage_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Voltage
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Voltage
                End If
            Case 20, 21, 22, 25
                Unit(AO_ch) = Voltage_unit
                Ratio(AO_ch) = V_ratio
                Coefficient_unit_R(AO_ch) = Voltage_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Voltage_Line
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Voltage_Line
                End If
            ' Current codes use the current unit and I_ratio, with the primary or secondary
            ' nominal current as full scale.
            Case 33, 34, 35, 36, 37, 38
                Unit(AO_ch) = Current_unit
                Ratio(AO_ch) = I_ratio
                Coefficient_unit_R(AO_ch) = Current_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Current
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Current
                End If
            ' Per-phase power codes share the same full scale with codes 65–67 and 81–83. Only the
            ' unit text differs (P_unit, Q_unit or S_unit), and the ratio is always P_ratio.
            Case 49, 50, 51
                Unit(AO_ch) = P_unit
                Ratio(AO_ch) = P_ratio
                Coefficient_unit_R(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Power_Phase
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Power_Phase
                End If
            ' Total power codes (52, 68, 84) use the whole nominal power rather than the per-phase
            ' value.
            Case 52
                Unit(AO_ch) = P_unit
                Ratio(AO_ch) = P_ratio
                Coefficient_unit_R(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Power
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Power
                End If
            Case 65, 66, 67
                Unit(AO_ch) = Q_unit
                Ratio(AO_ch) = P_ratio
                Coefficient_unit_R(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Power_Phase
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Power_Phase
                End If
            Case 68
                Unit(AO_ch) = Q_unit
                Ratio(AO_ch) = P_ratio
                Coefficient_unit_R(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Power
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Power
                End If
            Case 81, 82, 83
                Unit(AO_ch) = S_unit
                Ratio(AO_ch) = P_ratio
                Coefficient_unit_R(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Power_Phase
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Power_Phase
                End If
            Case 84
                Unit(AO_ch) = S_unit
                Ratio(AO_ch) = P_ratio
                Coefficient_unit_R(AO_ch) = Power_Coefficient_unit
                If Pri_Sec_Measurment Then
                    Analog_Output_X(AO_ch, 4) = Pri_Nominal_Power
                Else
                    Analog_Output_X(AO_ch, 4) = Sec_Nominal_Power
                End If
            ' Full scale 400 with coefficient 1 sets up the 0–400 value band that
            ' Analog_Output_setting_show folds into a signed value with a direction label.
            Case 97, 98, 99, 100
                Analog_Output_X(AO_ch, 4) = 400
                Unit(AO_ch) = ""
                Ratio(AO_ch) = 1
                Coefficient_unit_R(AO_ch) = 1
            ' Angle codes use full scale 1800 with coefficient 10.
            Case 113, 114, 115
                Analog_Output_X(AO_ch, 4) = 1800
                Unit(AO_ch) = "Deg"
                Ratio(AO_ch) = 1
                Coefficient_unit_R(AO_ch) = 10
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Builds the min, mid and max texts for all four channels. Each raw X setting is scaled to Z =
    ''' X × full scale ÷ coefficient ÷ 10000. Each raw Y setting is divided by the channel's output
    ''' divisor. The Read, String_and_Ratio and X_Calculation_R arrays for each channel must already
    ''' be filled.
    ''' </summary>
    Private Sub Analog_Output_setting_show()

        Dim AO_ch As UInt16
        Dim ph As UInt16
        Dim Z(4, 4) As Single
        Dim x As Single
        Dim lead_lag(4, 4) As String
        For AO_ch = 0 To 3 Step 1
            For ph = 0 To 2 Step 1
                ' Uses the same quantity code register as Analog_Output_X_Calculation_R, so
                ' channels with codes 97–100 get the folded signed display below.
                Select Case Read_Holding_Register(19 + AO_ch)
                    Case 97, 98, 99, 100
                        ' With full scale 400 and coefficient 1, a raw X of 10000 gives Z = 400.
                        ' The chain below maps Z onto −1…+1 in steps of 100.
                        Z(AO_ch, ph) = Electrical_Parameter_X_Setting_R(AO_ch, ph) * Analog_Output_X(AO_ch, 4) / Coefficient_unit_R(AO_ch) / 10000
                        If Z(AO_ch, ph) = 0 Then
                            x = Z(AO_ch, ph) - 100
                            lead_lag(AO_ch, ph) = ""
                        ElseIf Z(AO_ch, ph) > 0 And Z(AO_ch, ph) < 100 Then
                            x = Z(AO_ch, ph) - 100
                            lead_lag(AO_ch, ph) = " Export/Lag "
                        ElseIf Z(AO_ch, ph) = 100 Then
                            x = Z(AO_ch, ph) - 100
                            lead_lag(AO_ch, ph) = ""
                        ElseIf Z(AO_ch, ph) > 100 And Z(AO_ch, ph) < 200 Then
                            x = Z(AO_ch, ph) - 100
                            lead_lag(AO_ch, ph) = " Import/Lead"
                        ElseIf Z(AO_ch, ph) = 200 Then
                            x = Z(AO_ch, ph) - 100
                            lead_lag(AO_ch, ph) = ""
                        ElseIf Z(AO_ch, ph) > 200 And Z(AO_ch, ph) < 300 Then
                            x = 300 - Z(AO_ch, ph)
                            lead_lag(AO_ch, ph) = " Import/Lag "
                        ElseIf Z(AO_ch, ph) = 300 Then
                            x = 300 - Z(AO_ch, ph)
                            lead_lag(AO_ch, ph) = ""
                        ElseIf Z(AO_ch, ph) > 300 And Z(AO_ch, ph) < 400 Then
                            x = 300 - Z(AO_ch, ph)
                            lead_lag(AO_ch, ph) = " Export/Lead"
                        ElseIf Z(AO_ch, ph) = 400 Then
                            x = 300 - Z(AO_ch, ph)
                            lead_lag(AO_ch, ph) = ""
                        Else
                            x = 1000
                        End If
                        ' The division by 100 turns the folded 0–100 span into the −1…+1 value
                        ' that is displayed.
                        Z(AO_ch, ph) = x / 100
                    Case Else
                        Z(AO_ch, ph) = Electrical_Parameter_X_Setting_R(AO_ch, ph) * Analog_Output_X(AO_ch, 4) / Coefficient_unit_R(AO_ch) / 10000
                        lead_lag(AO_ch, ph) = ""
                End Select
            Next
        Next
        ' The four channel blocks below are identical except for the controls they fill.
        AO_ch = 0
        L_PA_min_1.Text = Z(AO_ch, 0).ToString("N2") & lead_lag(AO_ch, 0)
        L_PA_max_1.Text = Z(AO_ch, 2).ToString("N2") & lead_lag(AO_ch, 2)
        Lab_AO_1.Text = Analog_Output_Type_string_R(AO_ch)
        ' The Y setting is divided by the divisor from Analog_Output_setting_String_and_Ratio. For
        ' example, 10000 with divisor 500 shows 20.00 mA.
        L_AO_min_1.Text = (Analog_Output_Y_Setting_R(AO_ch, 0) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        L_AO_max_1.Text = (Analog_Output_Y_Setting_R(AO_ch, 2) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        Umin1.Text = Unit(AO_ch)
        Umax1.Text = Unit(AO_ch)
        ' A middle X setting of 32000 blanks all three middle-point labels. Any other value shows
        ' the middle point like min and max.
        If (Electrical_Parameter_X_Setting_R(AO_ch, 1) = 32000) Then
            L_PA_mid_1.Text = ""
            L_AO_mid_1.Text = ""
            Umid1.Text = ""
        Else
            L_PA_mid_1.Text = Z(AO_ch, 1).ToString("N2") & lead_lag(AO_ch, 1)
            L_AO_mid_1.Text = (Analog_Output_Y_Setting_R(AO_ch, 1) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
            Umid1.Text = Unit(AO_ch)
        End If

        AO_ch = 1
        L_PA_min_2.Text = Z(AO_ch, 0).ToString("N2") & lead_lag(AO_ch, 0)
        L_PA_max_2.Text = Z(AO_ch, 2).ToString("N2") & lead_lag(AO_ch, 2)
        Lab_AO_2.Text = Analog_Output_Type_string_R(AO_ch)
        L_AO_min_2.Text = (Analog_Output_Y_Setting_R(AO_ch, 0) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        L_AO_max_2.Text = (Analog_Output_Y_Setting_R(AO_ch, 2) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        Umin2.Text = Unit(AO_ch)
        Umax2.Text = Unit(AO_ch)
        If (Electrical_Parameter_X_Setting_R(AO_ch, 1) = 32000) Then
            L_PA_mid_2.Text = ""
            L_AO_mid_2.Text = ""
            Umid2.Text = ""
        Else
            L_PA_mid_2.Text = Z(AO_ch, 1).ToString("N2") & lead_lag(AO_ch, 1)
            L_AO_mid_2.Text = (Analog_Output_Y_Setting_R(AO_ch, 1) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
            Umid2.Text = Unit(AO_ch)
        End If

        AO_ch = 2
        L_PA_min_3.Text = Z(AO_ch, 0).ToString("N2") & lead_lag(AO_ch, 0)
        L_PA_max_3.Text = Z(AO_ch, 2).ToString("N2") & lead_lag(AO_ch, 2)
        Lab_AO_3.Text = Analog_Output_Type_string_R(AO_ch)
        L_AO_min_3.Text = (Analog_Output_Y_Setting_R(AO_ch, 0) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        L_AO_max_3.Text = (Analog_Output_Y_Setting_R(AO_ch, 2) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        Umin3.Text = Unit(AO_ch)
        Umax3.Text = Unit(AO_ch)
        If (Electrical_Parameter_X_Setting_R(AO_ch, 1) = 32000) Then
            L_PA_mid_3.Text = ""
            L_AO_mid_3.Text = ""
            Umid3.Text = ""
        Else
            L_PA_mid_3.Text = Z(AO_ch, 1).ToString("N2") & lead_lag(AO_ch, 1)
            L_AO_mid_3.Text = (Analog_Output_Y_Setting_R(AO_ch, 1) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
            Umid3.Text = Unit(AO_ch)
        End If

        AO_ch = 3
        L_PA_min_4.Text = Z(AO_ch, 0).ToString("N2") & lead_lag(AO_ch, 0)
        L_PA_max_4.Text = Z(AO_ch, 2).ToString("N2") & lead_lag(AO_ch, 2)
        Lab_AO_4.Text = Analog_Output_Type_string_R(AO_ch)
        L_AO_min_4.Text = (Analog_Output_Y_Setting_R(AO_ch, 0) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        L_AO_max_4.Text = (Analog_Output_Y_Setting_R(AO_ch, 2) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
        Umin4.Text = Unit(AO_ch)
        Umax4.Text = Unit(AO_ch)
        If (Electrical_Parameter_X_Setting_R(AO_ch, 1) = 32000) Then
            L_PA_mid_4.Text = ""
            L_AO_mid_4.Text = ""
            Umid4.Text = ""
        Else
            L_PA_mid_4.Text = Z(AO_ch, 1).ToString("N2") & lead_lag(AO_ch, 1)
            L_AO_mid_4.Text = (Analog_Output_Y_Setting_R(AO_ch, 1) / Analog_Output_ratio_R(AO_ch)).ToString("N2") & Analog_Output_Unit_R(AO_ch)
            Umid4.Text = Unit(AO_ch)
        End If
    End Sub
    ''' <summary>
    ''' Writes the quantity code for the ComboBox101 selection into the edited channel and refreshes
    ''' the three unit labels from Unit_W. A looked-up code of 0 returns False and writes nothing.
    ''' </summary>
    Function Analog_Output_Quantity_select() As Boolean
        If output_Assign_Command(ComboBox101.SelectedItem) = 0 Then
            Analog_Output_Quantity_select = False
        Else
            Analog_Output_Quantity_select = True
            ' Analog_Output_X_Quantity_Real_to_Normalize_W runs after the code is stored, so it
            ' sees the new quantity for this channel.
            Analog_Output_Assign_Qty_W(Analog_Output_channel_select) = output_Assign_Command(ComboBox101.SelectedItem)
            Analog_Output_X_Quantity_Real_to_Normalize_W(Analog_Output_channel_select)
            Lab_UM1.Text = Unit_W(Analog_Output_channel_select)
            Lab_UM2.Text = Unit_W(Analog_Output_channel_select)
            Lab_UM3.Text = Unit_W(Analog_Output_channel_select)
        End If
    End Function

    ''' <summary>
    ''' Turns each channel's raw output type into a label, a divisor for the Y settings, and a unit.
    ''' 85 gives current output (divisor 500, mA) and 170 gives voltage output (divisor 1000, V).
    ''' Any other type keeps the channel's earlier entries.
    ''' </summary>
    Private Sub Analog_Output_setting_String_and_Ratio()
        Dim AO_ch As UInt16
        For AO_ch = 0 To 3 Step 1
            Select Case Analog_Output_Type_R(AO_ch)
                Case 85
                    Analog_Output_Type_string_R(AO_ch) = "I Ouput"
                    Analog_Output_ratio_R(AO_ch) = 500
                    Analog_Output_Unit_R(AO_ch) = "mA"
                Case 170
                    Analog_Output_Type_string_R(AO_ch) = "V Ouput"
                    Analog_Output_ratio_R(AO_ch) = 1000
                    Analog_Output_Unit_R(AO_ch) = "V"
                Case Else
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Writes the edit-side counterpart of the same 85/170 type codes for the selected channel and
    ''' sets the Y unit labels to match. Any other combo text returns False and writes no type.
    ''' </summary>
    Function Analog_Output_type_select() As Boolean
        Analog_Output_type_select = True
        If ComboBox100.SelectedItem = "Current Source" Then
            Analog_Output_Type_W(Analog_Output_channel_select) = 85
            Lab_YU1.Text = "mA"
            Lab_YU2.Text = "mA"
            Lab_YU3.Text = "mA"
        ElseIf ComboBox100.SelectedItem = "Voltage Source" Then
            Analog_Output_Type_W(Analog_Output_channel_select) = 170
            Lab_YU1.Text = "V"
            Lab_YU2.Text = "V"
            Lab_YU3.Text = "V"
        Else
            Analog_Output_type_select = False
        End If

    End Function
    ''' <summary>
    ''' Turns the optional middle point on or off through CheckBox101. When disabled, both middle
    ''' text boxes are locked and show "None". When enabled, any "None" is replaced by 0, so the
    ''' boxes hold a number again before editing.
    ''' </summary>
    Private Sub Analog_Output_Middel_define_need()
        If CheckBox101.Checked = True Then
            TextBox111.Enabled = True
            TextBox116.Enabled = True
            CheckBox101.Text = "Require"
            CheckBox101.ForeColor = Color.Black
            If TextBox111.Text = "None" Then
                TextBox111.Text = 0
            End If
            If TextBox116.Text = "None" Then
                TextBox116.Text = 0
            End If
        Else
            TextBox111.Enabled = False
            TextBox116.Enabled = False
            TextBox111.Text = "None"
            TextBox116.Text = "None"
            CheckBox101.Text = "Not require"
            CheckBox101.ForeColor = Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Reads the fixed register layout for each channel ch: 19+ch quantity, 23+ch output type,
    ''' 27/31 min X/Y, 35/39 mid X/Y, 43/47 max X/Y. The four channels are interleaved within each
    ''' block of four.
    ''' </summary>
    Private Sub Analog_Output_setting_Read_MODBUS_Register()
        Dim AO_ch As UInt16
        For AO_ch = 0 To 3 Step 1
            Analog_Output_Assign_Qty_R(AO_ch) = Read_Holding_Register(19 + AO_ch)
            Analog_Output_Type_R(AO_ch) = Read_Holding_Register(23 + AO_ch)

            Electrical_Parameter_X_Setting_R(AO_ch, 0) = Read_Holding_Register(27 + AO_ch)
            Analog_Output_Y_Setting_R(AO_ch, 0) = Read_Holding_Register(31 + AO_ch)
            Electrical_Parameter_X_Setting_R(AO_ch, 1) = Read_Holding_Register(35 + AO_ch)
            Analog_Output_Y_Setting_R(AO_ch, 1) = Read_Holding_Register(39 + AO_ch)
            Electrical_Parameter_X_Setting_R(AO_ch, 2) = Read_Holding_Register(43 + AO_ch)
            Analog_Output_Y_Setting_R(AO_ch, 2) = Read_Holding_Register(47 + AO_ch)
        Next
        ' Runs after the loop because the divisors and labels depend on the freshly read types.
        Analog_Output_setting_String_and_Ratio()
    End Sub
End Class
