' Turns meter settings entered on the form into single Modbus register writes, and maps
' serial-port codes and a mode value to display text and LEDs. Each write handler checks or scales
' a user value, puts it in m_svr1.Register(0) and then calls PresetSingleRegister with a unit ID
' and register address, so the value must be set before the call. The outcome is kept in the
' shared status_1 field. Writes go to the unit in ID_MODBUS, except the address change, which goes
' to unit 250 and then replaces ID_MODBUS. Primary voltages are sent in units of 10 V, secondary
' values in hundredths, and star-connection inputs are divided by √3.
Imports System

Partial Public Class ELVITRO840_Form1
Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps baud-rate text to a code from 0 to 7 in ascending rate order. Any other text returns
    ''' &amp;HFF as a not-found marker, so the text must match one listed rate exactly.
    ''' </summary>
    Function Baudrate_Command(ByVal output As String) As UInt16
        Select Case output
            Case "300"
                Return 0
            Case "600"
                Return 1
            Case "1200"
                Return 2
            Case "2400"
                Return 3
            Case "4800"
                Return 4
            Case "9600"
                Return 5
            Case "14400"
                Return 6
            Case "19200"
                Return 7
            Case Else
                Return &HFF
        End Select
    End Function
    ''' <summary>
    ''' Reverse of Baudrate_Command for codes 0 to 7. The &amp;HFF marker and any other code give
    ''' empty text, so a round trip holds only for the eight listed rates.
    ''' </summary>
    Function Baudrate_detect(ByVal output_Command As UInt16) As String
        Select Case output_Command
            Case 0
                Return "300"
            Case 1
                Return "600"
            Case 2
                Return "1200"
            Case 3
                Return "2400"
            Case 4
                Return "4800"
            Case 5
                Return "9600"
            Case 6
                Return "14400"
            Case 7
                Return "19200"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Uses the same scheme for parity and stop bits. Codes 0 to 5 pair none, odd and even parity,
    ''' each with one and then two stop bits. Text must match exactly, including case, or &amp;HFF
    ''' is returned.
    ''' </summary>
    Function Parity_Stop_Command(ByVal output As String) As UInt16
        Select Case output
            Case "None parity 1 Stop bit"
                Return 0
            Case "None parity 2 Stop bit"
                Return 1
            Case "Odd parity 1 Stop bit"
                Return 2
            Case "Odd parity 2 Stop bit"
                Return 3
            Case "Even parity 1 Stop bit"
                Return 4
            Case "Even parity 2 Stop bit"
                Return 5
            Case Else
                Return &HFF
        End Select
    End Function
    ''' <summary>
    ''' Reverse of Parity_Stop_Command. Codes above 5 return empty text.
    ''' </summary>
    Function Parity_Stop_detect(ByVal output_Command As UInt16) As String
        Select Case output_Command
            Case 0
                Return "None parity 1 Stop bit"
            Case 1
                Return "None parity 2 Stop bit"
            Case 2
                Return "Odd parity 1 Stop bit"
            Case 3
                Return "Odd parity 2 Stop bit"
            Case 4
                Return "Even parity 1 Stop bit"
            Case 5
                Return "Even parity 2 Stop bit"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Lights at most one of the eight LEDs. &amp;H55 selects Led1, &amp;H5A selects Led8, and 0 to
    ''' 5 select Led2 to Led7 in turn. Every LED is set on each call, which clears the previous
    ''' indication; any other value leaves all of them off.
    ''' </summary>
    Private Sub Mode_LED_ON_OFF(ByVal mode As UInt16)


        If mode = &H55 Then
            Led1.Value = True
        Else
            Led1.Value = False
        End If
        If mode = &H5A Then
            Led8.Value = True
        Else
            Led8.Value = False
        End If

        If mode = 0 Then
            Led2.Value = True
        Else
            Led2.Value = False
        End If
        If mode = 1 Then
            Led3.Value = True
        Else
            Led3.Value = False
        End If
        If mode = 2 Then
            Led4.Value = True
        Else
            Led4.Value = False
        End If
        If mode = 3 Then
            Led5.Value = True
        Else
            Led5.Value = False
        End If
        If mode = 4 Then
            Led6.Value = True
        Else
            Led6.Value = False
        End If
        If mode = 5 Then
            Led7.Value = True
        Else
            Led7.Value = False
        End If


    End Sub


    ''' <summary>
    ''' With RadioButton1 checked, the volts in TextBox2 are sent to register 14 (&amp;HE) in units
    ''' of 10 V. For example, 11000 V becomes 1100, and 11004 V also gives 1100 after rounding to
    ''' UInt32. Nothing is sent when RadioButton1 is unchecked.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim PT_Primary As UInt32
        If (RadioButton1.Checked = True) Then
            PT_Primary = TextBox2.Text / 10
            ' &HA to &HC350 is 10 to 50000 units, which is 100 to 500000 V.
            If ((PT_Primary >= &HA) And (PT_Primary <= &HC350)) Then
                m_svr1.Register(0) = PT_Primary
                status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&HE))
            Else
                MsgBox("Please Select PT primary range between 100 to 500000v")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Star counterpart of Button17, using TextBox11 with RadioButton2. The accepted range is
    ''' widened by √3 to about 17.3 to 86602.5 units, and the value is divided by √3 before it goes
    ''' to the same register 14. For example, 33000 V gives 3300, then 1905.26, which is stored as
    ''' 1905.
    ''' </summary>
    Private Sub Button65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button65.Click
        Dim PT_Primary As UInt32
        If (RadioButton2.Checked = True) Then
            PT_Primary = TextBox11.Text / 10
            If ((PT_Primary >= &HA * Math.Sqrt(3)) And (PT_Primary <= &HC350 * Math.Sqrt(3))) Then
                PT_Primary = PT_Primary / Math.Sqrt(3)
                m_svr1.Register(0) = PT_Primary
                status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&HE))
            Else
                MsgBox("Please Select PT primary range between 173 to 866000v")
            End If
        End If
    End Sub

    ''' <summary>
    ''' With RadioButton1 checked, the secondary volts from TextBox3 go to register 15 (&amp;HF) in
    ''' hundredths. The range 100 to 40000 covers 1.00 to 400.00 V. For example, 110 V is sent as
    ''' 11000, and any third decimal is rounded away by the UInt32 conversion.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim PT_Secondary As UInt32
        If (RadioButton1.Checked = True) Then
            PT_Secondary = TextBox3.Text * 100
            If ((PT_Secondary >= &H64) And (PT_Secondary <= &H9C40)) Then
                m_svr1.Register(0) = PT_Secondary
                status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&HF))
            Else
                MsgBox("Please Select PT Secondary range between 1 to 400v (2 decimal digits )")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Star-connection secondary: limits and write are scaled by √3 as in Button65. Example: 190.5
    ''' V becomes 19050, then 10998.5, then 10999.
    ''' </summary>
    Private Sub Button66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button66.Click
        Dim PT_Secondary As UInt32
        If (RadioButton2.Checked = True) Then
            PT_Secondary = TextBox12.Text * 100
            If ((PT_Secondary >= &H64 * Math.Sqrt(3)) And (PT_Secondary <= &H9C40 * Math.Sqrt(3))) Then
                PT_Secondary = PT_Secondary / Math.Sqrt(3)
                m_svr1.Register(0) = PT_Secondary
                status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&HF))
            Else
                MsgBox("Please Select PT Secondary range between 1.73 to 692v (2 decimal digits )")
            End If
        End If
    End Sub

    ''' <summary>
    ''' CT primary is sent as whole amps, from 1 to 50000, to register 16 (&amp;H10). No radio
    ''' button is checked first, and fractional text is rounded by the conversion.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim CT_Primary As UInt32
        CT_Primary = TextBox5.Text
        If ((CT_Primary >= &H1) And (CT_Primary <= &HC350)) Then
            m_svr1.Register(0) = CT_Primary
            status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&H10))
        Else
            MsgBox("Please Select CT primary range between 1 to 50000 A ")
        End If
    End Sub
    ''' <summary>
    ''' CT secondary from TextBox4 goes to register 17 (&amp;H11) in hundredths. The range 1 to 600
    ''' covers 0.01 to 6.00 A, so 5 A is sent as 500.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim CT_Secondary As UInt32
        CT_Secondary = TextBox4.Text * 100
        If ((CT_Secondary >= &H1) And (CT_Secondary <= &H258)) Then
            m_svr1.Register(0) = CT_Secondary
            status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&H11))
        Else
            MsgBox("Please Select CT secondary range between 0.01 to 6.00 A ")
        End If
    End Sub

    ''' <summary>
    ''' Writes the selected list entry times 100 to register 17, the same register Button19 uses.
    ''' There is no range check, and it runs on every selection change, including changes made from
    ''' code.
    ''' </summary>
    Private Sub ComboBox16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox16.SelectedIndexChanged
        m_svr1.Register(0) = ComboBox16.SelectedItem * 100
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&H11))
    End Sub

    ''' <summary>
    ''' The new address is sent to unit 250, not the current ID_MODBUS. Once the meter has taken
    ''' it, the local ID, both up/down boxes and the poll setup take the new address, so later
    ''' commands go there.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim ID_MODBUS_NEW As UInt16
        ID_MODBUS_NEW = TextBox7.Text
        ' &HF7 is 247, the top of the accepted address range. The check runs before anything is
        ' sent.
        If ((ID_MODBUS_NEW >= 1) And (ID_MODBUS_NEW <= &HF7)) Then
            m_svr1.Register(0) = ID_MODBUS_NEW
            status_1 = m_svr1.PresetSingleRegister(CUShort(&HFA), CUShort(9))
            If status_1 Then
                ID_MODBUS = ID_MODBUS_NEW
                NumericUpDown1.Value = ID_MODBUS
                NumericUpDown2.Value = ID_MODBUS
                poll_define()
            End If



        Else
            MsgBox("Please Select ID MODBUS address between 1 to 247 ")
        End If
    End Sub

    ''' <summary>
    ''' Buttons 8 through 15 each write one fixed code to register 48 of the current unit and differ
    ''' only in that value. None of them checks status_1.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        m_svr1.Register(0) = CUShort(426)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        m_svr1.Register(0) = CUShort(341)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        m_svr1.Register(0) = CUShort(682)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        m_svr1.Register(0) = CUShort(597)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        m_svr1.Register(0) = CUShort(938)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        m_svr1.Register(0) = CUShort(853)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' &H4AA is 1194, written in hex unlike the neighbouring values.
        m_svr1.Register(0) = CUShort(&H4AA)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        m_svr1.Register(0) = CUShort(1109)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(48))

    End Sub

    ''' <summary>
    ''' The text in TextBox6 is written to register 50 as it stands, with no scaling or range check.
    ''' A beep confirms a successful write; a failure is silent.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        m_svr1.Register(0) = TextBox6.Text
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(50))
        If status_1 = True Then
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as Button23, for TextBox8 and register 51.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        m_svr1.Register(0) = TextBox8.Text
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(51))
        If status_1 = True Then
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern again, for TextBox9 and register 52.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        m_svr1.Register(0) = TextBox9.Text
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(52))
        If status_1 = True Then
            Beep()
        End If
    End Sub

End Class
