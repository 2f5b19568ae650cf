' Sets up the form's start state and its Modbus polling, and holds two number helpers for the
' partial class. On load, poll_define creates the poll objects first. The password flags are then
' cleared, and the CT/PT selection routine runs with Pri_Sec_Measurment already False.
' Meter_Range_define scales the gauge ranges from PT_Secondary, CT_Secondary and
' Sec_Nominal_Power, so its ranges are meaningful only once those fields hold the meter's ratings.
' The two conversion functions map between signed integers and 16-bit two's-complement register
' values, and each undoes the other.
Option Strict Off
Option Explicit On
Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses in the class can attach to
    ''' their events. The Led items come from the National Instruments UI library.
    ''' </summary>
    Friend WithEvents PictureBox29 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox30 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox31 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Note As System.Windows.Forms.Label
    Friend WithEvents GroupBox68 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox32 As System.Windows.Forms.PictureBox
    Friend WithEvents Button70 As System.Windows.Forms.Button
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox69 As System.Windows.Forms.GroupBox
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Button71 As System.Windows.Forms.Button
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents GroupBox70 As System.Windows.Forms.GroupBox
    Friend WithEvents Button72 As System.Windows.Forms.Button
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label355 As System.Windows.Forms.Label
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label357 As System.Windows.Forms.Label
    Friend WithEvents Label400 As System.Windows.Forms.Label
    Friend WithEvents Button73 As System.Windows.Forms.Button
    Friend WithEvents Led9 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led15 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led14 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led11 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led12 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led13 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led10 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Label646 As System.Windows.Forms.Label
    Friend WithEvents Led19 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led18 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led17 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Led16 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button80 As System.Windows.Forms.Button
    Friend WithEvents Button81 As System.Windows.Forms.Button
    Friend WithEvents Button82 As System.Windows.Forms.Button
    Friend WithEvents Button83 As System.Windows.Forms.Button
    Friend WithEvents Label897 As System.Windows.Forms.Label
    Friend WithEvents Label898 As System.Windows.Forms.Label
    Friend WithEvents Label900 As System.Windows.Forms.Label
    Friend WithEvents Label902 As System.Windows.Forms.Label
    Friend WithEvents Label901 As System.Windows.Forms.Label

#Region "Convert number "
    ''' <summary>
    ''' Returns the 16-bit two's-complement pattern of a negative input by negating it, subtracting
    ''' one and flipping the low 16 bits. For example, -5 becomes 5, then 4, then 65531
    ''' (&amp;HFFFB). Non-negative inputs pass through unchanged, so the result fits 16 bits only
    ''' for inputs from -32768 to 65535.
    ''' </summary>
    Function Int_to_UInt(ByVal input As Integer) As UInt32
        If (input < 0) Then
            input = -1 * input 'convert to Positive
            Dim Uinput As UInt32 = CType(input, UInt32)
            Uinput = Uinput - 1 'take 1
            ' The mask is a ULong, so the Xor widens the value and Option Strict Off narrows it
            ' back to UInt32 on assignment. Only the low 16 bits flip.
            Uinput = Uinput Xor &HFFFFUL 'invert all bits
            Return Uinput
        Else
            Return CType(input, UInt32)
        End If
    End Function
    ''' <summary>
    ''' This is the inverse of Int_to_UInt. Values of 32768 and above have the 16-bit sign bit set,
    ''' so they are read as negative: for example, 65531 flips to 4, negates to -4 and drops to -5.
    ''' Values below 32768 come back as positive integers.
    ''' </summary>
    Function UInt_to_Int(ByVal Uinput As UInt32) As Integer
        If (Uinput >= 32768) Then
            Uinput = Uinput Xor (&HFFFFUL) 'invert all bits
            Dim Ioutput As Int32 = CType(Uinput, Int32)
            Ioutput = -1 * Ioutput 'convert to negative
            Ioutput = Ioutput - 1 'take 1
            Return Ioutput
        Else
            Return CType(Uinput, Int32)
        End If
    End Function
#End Region

    ''' <summary>
    ''' Runs when the form loads. The polls are created before anything else, every password flag
    ''' starts False, and the combo boxes show prompt text rather than a selection.
    ''' </summary>
    Private Sub ELVITRO840_Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'modbus define
        poll_define()
        Password_check = False
        Password_Supervisor_check = False
        Password_Calibration_check = False
        'preventing meassage box point texbox
        Pri_Sec_Measurment = False
        ' Called only after Pri_Sec_Measurment has been set to False, so the selection routine
        ' runs in the non-measurement state.
        CT_PT_Primary_Secondary_Select_Action()

        ComboBox102.Text = "Analog Output Channel Select"
        ComboBox101.Text = "Quantity Select"
        ComboBox100.Text = "Analog Output Source Select"
        ' CheckBox101 starts unchecked, so its two text boxes are disabled and show None, and its
        ' label reads Not require in red.
        CheckBox101.Checked = False
        TextBox111.Enabled = False
        TextBox116.Enabled = False
        TextBox111.Text = "None"
        TextBox116.Text = "None"
        CheckBox101.Text = "Not require"
        CheckBox101.ForeColor = Color.Red

    End Sub
    Private Sub Meter_Range_define()
        ' Headroom is 30% over the PT secondary for voltage, 50% over the CT secondary for current
        ' and 1.5 × 1.3 over nominal power. CInt rounds half to even, so a CT secondary of 5 gives
        ' 7.5 and then 8, and a PT secondary of 100 gives 130.
        Maximum_voltage = CInt(PT_Secondary * 1.3)
        Maximum_Current = CInt(CT_Secondary * 1.5)
        Maximum_Power = CInt(Sec_Nominal_Power * 1.5 * 1.3)
        ' Each meter group keeps its old range while its computed maximum is zero or less.
        If Maximum_voltage > 0 Then
            Meter1.Range = New NationalInstruments.UI.Range(0.0, Maximum_voltage)
            Meter2.Range = New NationalInstruments.UI.Range(0.0, Maximum_voltage)
            Meter3.Range = New NationalInstruments.UI.Range(0.0, Maximum_voltage)
        End If
        If Maximum_Current > 0 Then
            ' Current and power meters get ranges symmetric around zero so they can show negative
            ' readings, while the voltage meters start at 0.
            Meter5.Range = New NationalInstruments.UI.Range(-Maximum_Current, Maximum_Current)
            Meter4.Range = New NationalInstruments.UI.Range(-Maximum_Current, Maximum_Current)
            Meter6.Range = New NationalInstruments.UI.Range(-Maximum_Current, Maximum_Current)
        End If
        If Maximum_Power > 0 Then
            Meter9.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
            Meter8.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
            Meter10.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
            Meter11.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
            Meter14.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
            Meter13.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
            Meter15.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
            Meter12.Range = New NationalInstruments.UI.Range(-Maximum_Power, Maximum_Power)
        End If
    End Sub
    ''' <summary>
    ''' Each poll reads 30 holding registers, in blocks starting at 0, 30, 60, 90, 120, 180 and 210, so
    ''' registers 150 to 179 are never read.
    ''' </summary>
    Private Sub poll_define()
        ' CreateObject binds late to the mbpoll.Document COM class, so every member call on these
        ' objects is resolved at run time.
        m_svr1 = CreateObject("mbpoll.Document")
        m_svr2 = CreateObject("mbpoll.Document")
        m_svr3 = CreateObject("mbpoll.Document")
        m_svr4 = CreateObject("mbpoll.Document")
        m_svr5 = CreateObject("mbpoll.Document")
        m_svr7 = CreateObject("mbpoll.Document")
        m_svr8 = CreateObject("mbpoll.Document")

        ' All seven requests share the slave ID, the function code and the block length of 30, and
        ' differ only in start address. The status that CreateRequest returns is kept for each
        ' poll in its own status_svr field.
        status_svr1 = m_svr1.CreateRequest(ID_MODBUS, FunctionCode.rfHoldingRegisters, 0, 30, CUShort(50))
        status_svr2 = m_svr2.CreateRequest(ID_MODBUS, FunctionCode.rfHoldingRegisters, 30, 30, CUShort(50))
        status_svr3 = m_svr3.CreateRequest(ID_MODBUS, FunctionCode.rfHoldingRegisters, 60, 30, CUShort(50))
        status_svr4 = m_svr4.CreateRequest(ID_MODBUS, FunctionCode.rfHoldingRegisters, 90, 30, CUShort(50))
        status_svr5 = m_svr5.CreateRequest(ID_MODBUS, FunctionCode.rfHoldingRegisters, 120, 30, CUShort(50))
        status_svr7 = m_svr7.CreateRequest(ID_MODBUS, FunctionCode.rfHoldingRegisters, 180, 30, CUShort(50))
        status_svr8 = m_svr8.CreateRequest(ID_MODBUS, FunctionCode.rfHoldingRegisters, 210, 30, CUShort(50))
    End Sub
End Class
