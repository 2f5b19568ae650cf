' Drives a calibration and password panel that talks to a device over Modbus through m_svr1. Every
' write works the same way: a handler puts one value in m_svr1.Register(0), then sends it with
' PresetSingleRegister to station ID_MODBUS at a fixed register address, and keeps the outcome in
' status_1. Three numeric controls keep V_phase, I_phase and P_phase. The command buttons pack one
' of these into the high byte of a word sent to address 100, with a fixed code in the low byte.
' Button47_Click checks typed text against three stored passwords and sets access flags, while the
' password change path shows Change_Password and then writes the new value to address 8.
Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stored passwords that Button47_Click compares against the text in MaskedTextBox1; each holds
    ''' at most 65535.
    ''' </summary>
    Public Password As UInt16
    Public Password_Supervisor As UInt16
    Public Password_Calibration As UInt16
    ''' <summary>
    ''' Each holds its numeric control's value minus one and becomes the high byte of a command word
    ''' sent to address 100.
    ''' </summary>
    Public V_phase As UInt16
    Public I_phase As UInt16
    Public P_phase As UInt16
    ''' <summary>
    ''' Access flags set by Button47_Click. Because a correct entry never clears the other flags,
    ''' several can be True at the same time until a wrong entry clears them.
    ''' </summary>
    Public Password_check As Boolean
    Public Password_Supervisor_check As Boolean
    Public Password_Calibration_check As Boolean

    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents NumericEdit10 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents NumericEdit9 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents NumericEdit11 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        ' A beep on success is the only feedback here; a failed write leaves status_1 False and
        ' shows nothing.
        m_svr1.Register(0) = TextBox10.Text
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(53))
        If status_1 Then
            Beep()
        End If
    End Sub

    Private Sub Button46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button46.Click
        ' Same pattern as Button26_Click, but sends TextBox1 to address 54 instead of TextBox10 to
        ' address 53.
        m_svr1.Register(0) = TextBox1.Text
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(54))
        If status_1 Then
            Beep()
        End If
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click

        ' The phase goes in the high byte and the code in the low byte. With V_phase 2, 2*256 =
        ' 512, and 512 Or 241 = 753 (hex 02F1). The low byte of V_phase*256 is always zero, so Or
        ' acts as addition. The product is computed as Integer, so it cannot overflow UInt16
        ' arithmetic.
        m_svr1.Register(0) = ((V_phase * 256) Or 241)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        m_svr1.Register(0) = ((V_phase * 256) Or 250)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        m_svr1.Register(0) = ((V_phase * 256) Or 209)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        m_svr1.Register(0) = ((V_phase * 256) Or 218)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        ' Same packing as the V_phase buttons, with I_phase in the high byte; with I_phase 0 only
        ' the low code, here 225, is sent.
        m_svr1.Register(0) = ((I_phase * 256) Or 225)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click
        m_svr1.Register(0) = ((I_phase * 256) Or 234)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        m_svr1.Register(0) = ((I_phase * 256) Or 193)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        m_svr1.Register(0) = ((I_phase * 256) Or 202)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub NumericEdit9_AfterChangeValue(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles NumericEdit9.AfterChangeValue
        ' The shown value is reduced by one, so a shown 1 gives 0 and a shown 3 gives 2. The
        ' Double result is converted to UInt16 on assignment, so a shown value of 0 or less raises
        ' an overflow error.
        V_phase = NumericEdit9.Value - 1
    End Sub

    Private Sub NumericEdit10_AfterChangeValue(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles NumericEdit10.AfterChangeValue
        I_phase = NumericEdit10.Value - 1
    End Sub

    Private Sub NumericEdit11_AfterChangeValue(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles NumericEdit11.AfterChangeValue
        P_phase = NumericEdit11.Value - 1
    End Sub

    Private Sub Button45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button45.Click
        ' Same packing again, with P_phase in the high byte; for example, P_phase 1 gives 256 Or
        ' 177 = 433.
        m_svr1.Register(0) = (P_phase * 256) Or 177
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button44.Click
        m_svr1.Register(0) = (P_phase * 256) Or 186
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click
        m_svr1.Register(0) = (P_phase * 256) Or 161
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        m_svr1.Register(0) = ((P_phase * 256) Or 170)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        ' These buttons send a bare code to address 100 with a zero high byte, so no phase
        ' selection is included, unlike the packed commands above.
        m_svr1.Register(0) = CUShort(7)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        m_svr1.Register(0) = CUShort(17)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        m_svr1.Register(0) = CUShort(0)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        m_svr1.Register(0) = CUShort(10)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        m_svr1.Register(0) = CUShort(5)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        m_svr1.Register(0) = CUShort(15)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        m_svr1.Register(0) = CUShort(6)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        m_svr1.Register(0) = CUShort(16)
        status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(100))
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Convert.ToUInt16 rounds the decimal value and throws if it lies outside 0 to 65535. The
        ' new ID is mirrored into NumericUpDown2 and is already in place when poll_define runs.
        ID_MODBUS = Convert.ToUInt16(NumericUpDown1.Value)
        NumericUpDown2.Value = ID_MODBUS
        poll_define()
    End Sub

    Private Sub Button47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button47.Click
        ' The text is compared numerically with each stored password, so "0012" matches 12. The
        ' order matters: if two passwords are equal, the first match wins. A match sets only its
        ' own flag and leaves the other flags as they were, while a miss clears all three. The
        ' mask takes digits only, and an empty box is a miss.
        If MaskedTextBox1.Text <> "" AndAlso MaskedTextBox1.Text = Password_Supervisor Then
            Password_Supervisor_check = True
            MsgBox(" Now you can edit Parameter Setting ", MsgBoxStyle.OkOnly)
        ElseIf MaskedTextBox1.Text <> "" AndAlso MaskedTextBox1.Text = Password_Calibration Then
            Password_Calibration_check = True
            MsgBox(" Now you can edit calibration ", MsgBoxStyle.OkOnly)
        ElseIf MaskedTextBox1.Text <> "" AndAlso MaskedTextBox1.Text = Password Then
            Password_check = True
            MsgBox("Now you can edit Analog Output SPAN setting ", MsgBoxStyle.OkOnly)
        Else
            Password_check = False
            Password_Calibration_check = False
            Password_Supervisor_check = False
            MsgBox(" Wrong Password ", vbCritical)

        End If
    End Sub

    Private Sub Button48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button48.Click
        ' Show is modeless, so this handler returns at once. The new password is later read from
        ' that form's two text boxes by Change_Password_Function.
        Change_Password.Show()
    End Sub
    ''' <summary>
    ''' Returns True only when both boxes hold the same number from 0 to 9999 and the write to
    ''' address 8 succeeds. A mismatch, an out-of-range value or a failed write leaves the default
    ''' False, and a failed write shows no message. On each of these paths the dialog is hidden at
    ''' the end.
    ''' </summary>
    Public Function Change_Password_Function() As Boolean
        Dim new_password As UInteger
        Dim retype_new As UInteger

        ' CUInt throws on empty, non-numeric or negative text, so the exception leaves the
        ' function before any check and the dialog stays visible.
        new_password = CUInt(Change_Password.TextBox1.Text)
        retype_new = CUInt(Change_Password.TextBox2.Text)


        If new_password = retype_new Then
            ' Accepts at most four digits: 9999 passes and 10000 is rejected with a message.
            If new_password >= 0 And new_password <= 9999 Then
                m_svr1.Register(0) = new_password
                ' Beep, the success message and the True result all depend on status_1 from this
                ' write.
                status_1 = m_svr1.PresetSingleRegister(ID_MODBUS, CUShort(8))
                If status_1 Then
                    MsgBox("Password Change Successfuly ", MsgBoxStyle.OkOnly)
                    Beep()
                    Change_Password_Function = True
                End If
            Else
                MsgBox("The new password is out of range,Please type new password range between 0000 to 9999, password does'nt change", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("The new password diffrent with retype new password, password does'nt change ", MsgBoxStyle.Critical)
        End If
        Change_Password.Visible = False
    End Function
End Class
