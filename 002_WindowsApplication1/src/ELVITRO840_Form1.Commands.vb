' Configures a power-measurement device over Modbus from a form. Button and combo-box handlers put
' one value in m_svr1.Register(0) and call PresetSingleRegister with ID_MODBUS and a register
' address; the result is stored in status_1 or passed to Communication_error_chk. String lookups
' convert combo-box text to the numeric codes written to the device, and output_Assign_Command
' with output_Assign_detect, and Wiring_Command with Wiring_detect, form matching forward and
' reverse pairs. Sign-based helpers turn power readings into direction and load-type text.
' Measurment_Display_Enable switches measurement panels on or off from Wiring_code. Every write
' reads m_svr1 and ID_MODBUS, so both must be set before any handler runs.
Imports Microsoft.VisualBasic
Imports System.Drawing

Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are declared WithEvents so the Handles clauses below can attach to the ComboBox13, 14
    ''' and 15 selection events. The labels and group boxes are the controls that
    ''' Measurment_Display_Enable switches on and off.
    ''' </summary>
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents Label173 As System.Windows.Forms.Label
    Friend WithEvents Label172 As System.Windows.Forms.Label
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents Label177 As System.Windows.Forms.Label
    Friend WithEvents Label176 As System.Windows.Forms.Label
    Friend WithEvents Label175 As System.Windows.Forms.Label
    Friend WithEvents Label174 As System.Windows.Forms.Label
    Friend WithEvents Label178 As System.Windows.Forms.Label
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox

#Region "Public Constant"
    'Pannel Measurement
    Public Const L1 As UShort = 0
    Public Const L2 As UShort = 1
    Public Const L3 As UShort = 2

    ''' <summary>
    ''' Pair indices restart at 0, so L1L2 has the same value as L1. Total and L1L2L3 are both 3, so
    ''' a switch on these values cannot tell them apart.
    ''' </summary>
    Public Const L1L2 As UShort = 0
    Public Const L1L3 As UShort = 1
    Public Const L2L3 As UShort = 2
    Public Const L1L2L3 As UShort = 3

    Public Const Total As UShort = 3

#End Region


#Region "Public Variable"

    ''' <summary>
    ''' These are typed as Object, so calls such as Register and PresetSingleRegister are bound at
    ''' run time; a wrong member name only fails when the line runs. In this file only m_svr1 is
    ''' used.
    ''' </summary>
    Public m_svr1 As Object
    Public m_svr2 As Object
    Public m_svr3 As Object
    Public m_svr4 As Object
    Public m_svr5 As Object
    Public m_svr7 As Object
    Public m_svr8 As Object
    ''' <summary>
    ''' This holds the Boolean returned by the most recent write from a handler that does not pass
    ''' the result to Communication_error_chk. Each such write overwrites it.
    ''' </summary>
    Public status_1 As Boolean
    ''' <summary>
    ''' This is the slave address passed as the first argument to every PresetSingleRegister call in
    ''' this file.
    ''' </summary>
    Public ID_MODBUS As UShort
    ''' <summary>
    ''' Measurment_Display_Enable reads this field to choose which panels to enable.
    ''' </summary>
    Public Wiring_code As UShort
    Public Frequency As Single
#End Region

#Region "Public UI display config"
    ''' <summary>
    ''' The branch is chosen from the Wiring_code field. Some cases only disable controls, so going
    ''' back to a full view depends on case 0 or case 2 re-enabling everything. GroupBox17 and
    ''' GroupBox20 are never disabled here; they are only set to enabled.
    ''' </summary>
    Private Sub Measurment_Display_Enable(ByVal wiring As UShort)

        Select Case (Wiring_code)
            ' Codes 0 and 2 enable every panel and label. Only code 0 also repaints Label170 dim
            ' gray, and that colour is not reset by any other case.
            Case 0
                GroupBox17.Enabled = True
                GroupBox18.Enabled = True
                GroupBox19.Enabled = True
                GroupBox20.Enabled = True
                GroupBox21.Enabled = True
                GroupBox22.Enabled = True
                GroupBox23.Enabled = True
                Label170.BackColor = Color.DimGray
                Label170.Enabled = True
                Label171.Enabled = True
                Label172.Enabled = True
                Label173.Enabled = True
                Label174.Enabled = True
                Label175.Enabled = True
                Label176.Enabled = True
                Label177.Enabled = True
                Label178.Enabled = True
            ' Codes 1 and 5 run the same steps. They disable five group boxes and enable all
            ' labels. GroupBox17 and GroupBox20 stay as they were.
            Case 1
                GroupBox18.Enabled = False
                GroupBox19.Enabled = False
                GroupBox21.Enabled = False
                GroupBox22.Enabled = False
                GroupBox23.Enabled = False
                Label170.Enabled = True
                Label171.Enabled = True
                Label172.Enabled = True
                Label173.Enabled = True
                Label174.Enabled = True
                Label175.Enabled = True
                Label176.Enabled = True
                Label177.Enabled = True
                Label178.Enabled = True
            Case 2
                GroupBox17.Enabled = True
                GroupBox18.Enabled = True
                GroupBox19.Enabled = True
                GroupBox20.Enabled = True
                GroupBox21.Enabled = True
                GroupBox22.Enabled = True
                GroupBox23.Enabled = True
                Label170.Enabled = True
                Label171.Enabled = True
                Label172.Enabled = True
                Label173.Enabled = True
                Label174.Enabled = True
                Label175.Enabled = True
                Label176.Enabled = True
                Label177.Enabled = True
                Label178.Enabled = True
            ' Because GroupBox18 is set to True and then straight to False, the end state for code
            ' 3 is that GroupBox23 and Label171 are the only listed controls left enabled.
            Case 3
                GroupBox18.Enabled = True
                GroupBox18.Enabled = False
                GroupBox19.Enabled = False
                GroupBox21.Enabled = False
                GroupBox22.Enabled = False
                GroupBox23.Enabled = True
                Label170.Enabled = False
                Label171.Enabled = True
                Label172.Enabled = False
                Label173.Enabled = False
                Label174.Enabled = False
                Label175.Enabled = False
                Label176.Enabled = False
                Label177.Enabled = False
                Label178.Enabled = False
            ' For code 4, and for any value matched by Case Else, no control is changed, so the
            ' form keeps whatever state the previous call left.
            Case 4
            Case 5
                GroupBox18.Enabled = False
                GroupBox19.Enabled = False
                GroupBox21.Enabled = False
                GroupBox22.Enabled = False
                GroupBox23.Enabled = False
                Label170.Enabled = True
                Label171.Enabled = True
                Label172.Enabled = True
                Label173.Enabled = True
                Label174.Enabled = True
                Label175.Enabled = True
                Label176.Enabled = True
                Label177.Enabled = True
                Label178.Enabled = True

            Case Else

        End Select
    End Sub
#End Region

#Region "Get Active power direction detect"
    ''' <summary>
    ''' The result depends only on the sign of the argument. For example, 12.5 gives "Import +" and
    ''' -3 gives "Export -".
    ''' </summary>
    Public Function Active_Power_Direction(ByVal active_power As Single) As String

        Select Case (active_power)
            Case Is > 0
                Return "Import +"
            Case Is < 0
                Return "Export -"
            ' Zero falls through to here. So does NaN, because both comparisons are false for it.
            Case Else
                Return "No Load"
        End Select
    End Function
#End Region

#Region "Get Load Type detect"
    ''' <summary>
    ''' The outer select tests the sign of active power and the inner select tests the sign of
    ''' reactive power. A zero reactive value gives "Resistive" whenever active power is non-zero.
    ''' </summary>
    Public Function Load_Type_Detection(ByVal active_power As Single, ByVal reactive_power As Single) As String
        Select Case (active_power)
            Case Is > 0
                Select Case (reactive_power)
                    Case Is > 0
                        Return "Lag"
                    Case Is < 0
                        Return "Lead"
                    Case Else
                        Return "Resistive"
                End Select
            ' When active power is negative, the reactive-sign mapping is reversed. For example, P
            ' = -5 with Q = -2 gives "Lag", while P = 5 with Q = -2 gives "Lead".
            Case Is < 0
                Select Case (reactive_power)
                    Case Is < 0
                        Return "Lag"
                    Case Is > 0
                        Return "Lead"
                    Case Else
                        Return "Resistive"
                End Select
            ' Zero or NaN active power gives "No Load" whatever the reactive value is.
            Case Else
                Return "No Load"
        End Select

    End Function
#End Region

#Region "Load Default Button"
    ''' <summary>
    ''' This writes &amp;H55 to register address 18, the same address the digital output buttons use
    ''' with other values.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        m_svr1.Register(0) = &H55
        ' Unlike the digital output buttons, this handler reports a failed write to the user
        ' through a message box instead of only storing the result.
        Call Communication_error_chk(m_svr1.PresetSingleRegister(ID_MODBUS, 18US))
    End Sub
#End Region

#Region "Digital output button"
    ''' <summary>
    ''' Each digital output button uses the same pattern: set Register(0), then write it to address
    ''' 18. Only the value differs: &amp;H5A, &amp;H0, &amp;H1, &amp;H2, &amp;H3, &amp;H4 or
    ''' &amp;H5. A failed write is kept in status_1 and is not shown to the user.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        m_svr1.Register(0) = &H5A
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 18US)

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        m_svr1.Register(0) = &H0
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 18US)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        m_svr1.Register(0) = &H1
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 18US)

    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        m_svr1.Register(0) = &H2
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 18US)

    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        m_svr1.Register(0) = &H3
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 18US)

    End Sub


    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        m_svr1.Register(0) = &H4
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 18US)

    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        m_svr1.Register(0) = &H5
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, 18US)

    End Sub
#End Region

#Region "MODBUS Setting"

    ''' <summary>
    ''' Each combo box writes to its own address: baud rate to &amp;HA (10), parity and stop bits to
    ''' &amp;HB (11), and wiring to &amp;HC (12). Register(0) is filled before each call.
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged

        ' If nothing is selected, SelectedItem is Nothing and CStr turns it into an empty string,
        ' so the lookup receives "".
        m_svr1.Register(0) = Baudrate_Command(CStr(ComboBox14.SelectedItem))
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&HA))

    End Sub

    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged


        m_svr1.Register(0) = Parity_Stop_Command(CStr(ComboBox15.SelectedItem))
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&HB))

    End Sub

    ''' <summary>
    ''' For example, choosing "1 Phase" gives 5 from Wiring_Command, and 5 is written to address 12.
    ''' An unrecognised item writes 0.
    ''' </summary>
    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        m_svr1.Register(0) = Wiring_Command(CStr(ComboBox13.SelectedItem))
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(&HC))


    End Sub

    ''' <summary>
    ''' A message box appears only when the status is False; True returns without doing anything.
    ''' </summary>
    Public Sub Communication_error_chk(ByVal status As Boolean)

        If status = False Then
            MsgBox("Communication Error please rechek Slave ID adrress or COM port", MsgBoxStyle.Exclamation)

        End If
    End Sub
#End Region

#Region "Analog Output Commands Assign"
    ''' <summary>
    ''' The codes come in blocks of 16, one block per quantity: 1 is frequency, 17 to 25 voltage, 33
    ''' to 38 current, 49 to 52 active power, 65 to 68 reactive, 81 to 84 apparent, 97 to 100 power
    ''' factor and 113 to 115 phase angle. Strings must match exactly, including case and spacing.
    ''' </summary>
    Public Function output_Assign_Command(ByVal output As String) As UShort
        Select Case (output)
            Case "Frequency"
                Return 1
            Case "Voltage Phase L1"
                Return 17
            Case "Voltage Phase L2"
                Return 18
            Case "Voltage Phase L3"
                Return 19
            Case "Voltage Line L1L2"
                Return 20
            Case "Voltage Line L1L3"
                Return 21
            Case "Voltage Line L2L3"
                Return 22
            Case "Voltage vector sum L1L2L3"
                Return 23
            Case "Voltage Phase Average"
                Return 24
            Case "Voltage Line Average"
                Return 25
            Case "Current Phase L1"
                Return 33
            Case "Current Phase L2"
                Return 34
            Case "Current Phase L3"
                Return 35
            Case "Current vector sum L1L2L3"
                Return 36
            Case "Current Null"
                Return 37
            Case "Current Phase Average"
                Return 38
            Case "Active power Phase L1"
                Return 49
            Case "Active power Phase L2"
                Return 50
            Case "Active power Phase L3"
                Return 51
            Case "Active power Total"
                Return 52
            Case "Reactive power Phase L1"
                Return 65
            Case "Reactive power Phase L2"
                Return 66
            Case "Reactive power Phase L3"
                Return 67
            Case "Reactive power Total"
                Return 68
            Case "Apparent Power Phase L1"
                Return 81
            Case "Apparent Power Phase L2"
                Return 82
            Case "Apparent Power Phase L3"
                Return 83
            Case "Apparent Power Total"
                Return 84
            Case "Power Factor Phase L1"
                Return 97
            Case "Power Factor Phase L2"
                Return 98
            Case "Power Factor Phase L3"
                Return 99
            Case "Power Factor Total"
                Return 100
            Case "Phase Angle Phase L1"
                Return 113
            Case "Phase Angle Phase L2"
                Return 114
            Case "Phase Angle Phase L3"
                Return 115
            ' Unknown text gives 0, a value that no named entry uses. output_Assign_detect turns 0
            ' back into "".
            Case Else
                Return 0
        End Select
    End Function
#End Region

    ''' <summary>
    ''' output_command starts at 0 because UShort defaults to 0, so text that matches no channel
    ''' gives the same result as "Analog Output Channel 1".
    ''' </summary>
    Public Function Analog_Output_Channel_Assign_Command(ByVal output As String) As UShort
        Dim output_command As UShort
        Select Case (output)
            Case "Analog Output Channel 1"

                output_command = 0
            Case "Analog Output Channel 2"
                output_command = 1
            Case "Analog Output Channel 3"
                output_command = 2
            Case "Analog Output Channel 4"
                output_command = 3
        End Select
        Return output_command
    End Function

#Region "Analog Output Commands detect"
    ''' <summary>
    ''' This is the reverse of output_Assign_Command. For example, "Current Null" gives 37 and 37
    ''' gives back "Current Null". Any code outside the listed set returns an empty string.
    ''' </summary>
    Public Function output_Assign_detect(ByVal output_Command As UShort) As String
        Select Case (output_Command)
            Case 1
                Return "Frequency"
            Case 17
                Return "Voltage Phase L1"
            Case 18
                Return "Voltage Phase L2"
            Case 19
                Return "Voltage Phase L3"
            Case 20
                Return "Voltage Line L1L2"
            Case 21
                Return "Voltage Line L1L3"
            Case 22
                Return "Voltage Line L2L3"
            Case 23
                Return "Voltage vector sum L1L2L3"
            Case 24
                Return "Voltage Phase Average"
            Case 25
                Return "Voltage Line Average"
            Case 33
                Return "Current Phase L1"
            Case 34
                Return "Current Phase L2"
            Case 35
                Return "Current Phase L3"
            Case 36
                Return "Current vector sum L1L2L3"
            Case 37
                Return "Current Null"
            Case 38
                Return "Current Phase Average"
            Case 49
                Return "Active power Phase L1"
            Case 50
                Return "Active power Phase L2"
            Case 51
                Return "Active power Phase L3"
            Case 52
                Return "Active power Total"
            Case 65
                Return "Reactive power Phase L1"
            Case 66
                Return "Reactive power Phase L2"
            Case 67
                Return "Reactive power Phase L3"
            Case 68
                Return "Reactive power Total"
            Case 81
                Return "Apparent Power Phase L1"
            Case 82
                Return "Apparent Power Phase L2"
            Case 83
                Return "Apparent Power Phase L3"
            Case 84
                Return "Apparent Power Total"
            Case 97
                Return "Power Factor Phase L1"
            Case 98
                Return "Power Factor Phase L2"
            Case 99
                Return "Power Factor Phase L3"
            Case 100
                Return "Power Factor Total"
            Case 113
                Return "Phase Angle Phase L1"
            Case 114
                Return "Phase Angle Phase L2"
            Case 115
                Return "Phase Angle Phase L3"
            Case Else
                Return ""
        End Select
    End Function
#End Region

    ''' <summary>
    ''' The returned code is what the ComboBox13 handler writes to address 12, and Wiring_detect
    ''' turns a code back into this same text.
    ''' </summary>
    Public Function Wiring_Command(ByVal output As String) As UShort
        Select Case (output)

            Case "3 Phase 4 wire Unbalance"
                Return 0
            Case "3 Phase 4 wire Balance"
                Return 1
            Case "3 Phase 3 wire Unbalance"
                Return 2
            Case "3 Phase 3 wire Balance Type 1"
                Return 3
            Case "3 Phase 3 wire Balance Type 2"
                Return 4
            Case "1 Phase"
                Return 5

            ' Unmatched text, including an empty string, returns 0. That is also the code for "3
            ' Phase 4 wire Unbalance", so the two cannot be told apart afterwards.
            Case Else
                Return 0
        End Select


    End Function
    ''' <summary>
    ''' Besides returning the text, this method changes PictureBox18. Only codes 0, 1 and 2 load a
    ''' diagram from My.Resources.
    ''' </summary>
    Public Function Wiring_detect(ByVal output_Command As UShort) As String
        Dim output As String
        Select Case (output_Command)

            Case 0
                output = "3 Phase 4 wire Unbalance"
                PictureBox18.Image = My.Resources.TM3P4WU3
            Case 1
                output = "3 Phase 4 wire Balance"
                PictureBox18.Image = My.Resources.tm3p4wb3

            Case 2
                output = "3 Phase 3 wire Unbalance"
                PictureBox18.Image = My.Resources.tm3p3wu3
            ' For codes 3, 4 and 5 and unknown codes, PictureBox18 keeps whatever image it showed
            ' before.
            Case 3
                output = "3 Phase 3 wire Balance Type 1"

            Case 4
                output = "3 Phase 3 wire Balance Type 2"
            Case 5
                output = "1 Phase"
            Case Else
                output = ""
        End Select

        Return output
    End Function

End Class
