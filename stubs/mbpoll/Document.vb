' Stand-in for the "mbpoll.Document" automation object and for the ELVITRO840 meter on its
' serial line, neither of which is to be had: one simulated meter of 240 holding registers per
' process, loaded from the file named by ELVITRO840_REGISTERS, else from ELVITRO840_registers.txt
' next to this assembly (lines "address value", '#' starts a comment line, other registers 0).

Namespace mbpoll

    Public Enum FunctionCode
        rfHoldingRegisters = 3
    End Enum

    <ComVisible(True), ProgId("mbpoll.Document")>
    Public Class Document

        Private Shared ReadOnly Meter(239) As Short
        Private m_slave, m_start, m_count As Integer
        Private ReadOnly m_write(239) As Short

        Shared Sub New()
            Dim file As String = Environment.GetEnvironmentVariable("ELVITRO840_REGISTERS")
            If String.IsNullOrEmpty(file) Then
                ' CodeBase, not Location: a test runner may run a shadow copy of this assembly.
                file = Path.Combine(Path.GetDirectoryName(New Uri(GetType(Document).Assembly.CodeBase).LocalPath), "ELVITRO840_registers.txt")
            End If
            For Each line As String In System.IO.File.ReadAllLines(file)
                Dim f() As String = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length >= 2 AndAlso Not f(0).StartsWith("#") Then Meter(CInt(f(0))) = ToShort(f(1))
            Next
        End Sub

        ''' <summary>Keeps the low 16 bits of a number or numeric text, as a signed value.</summary>
        Private Shared Function ToShort(ByVal value As Object) As Short
            Dim v As Long = CLng(CDbl(value)) And &HFFFF
            Return CShort(If(v > 32767, v - 65536, v))
        End Function

        ''' <summary>The meter answers the ID in its register 9 and unit 250.</summary>
        Private Shared Function Answers(ByVal slave As Integer) As Boolean
            Return slave = 250 OrElse slave = Meter(9)
        End Function

        ''' <summary>Sets the poll window: slave ID, first register and count. Returns 0.</summary>
        Public Function CreateRequest(ByVal slave As Integer, ByVal func As FunctionCode, ByVal start As Integer, ByVal count As Integer, ByVal scanRate As Integer) As Integer
            m_slave = slave
            m_start = start
            m_count = count
            Return 0
        End Function

        ''' <summary>Reading gives the meter's register start + index (0 while the meter does not answer
        ''' the slave ID); writing puts the value into the write buffer.</summary>
        Public Property Register(ByVal index As Integer) As Object
            Get
                SyncLock Meter
                    Return If(Answers(m_slave), Meter(m_start + index), 0S)
                End SyncLock
            End Get
            Set(ByVal value As Object)
                m_write(index) = ToShort(value)
            End Set
        End Property

        ''' <summary>Writes Register(0) to the address. True when the meter answers the slave ID.</summary>
        Public Function PresetSingleRegister(ByVal slave As Integer, ByVal address As Integer) As Boolean
            Return PresetMultipleRegisters(slave, address, 1)
        End Function

        ''' <summary>Writes Register(0) to Register(count - 1) from the address on. The analog output block,
        ''' 8 values at address channel + 1, lands where it is read back: value k at 19 + 4 k + channel.</summary>
        Public Function PresetMultipleRegisters(ByVal slave As Integer, ByVal address As Integer, ByVal count As Integer) As Boolean
            SyncLock Meter
                If Not Answers(slave) Then Return False
                For k As Integer = 0 To count - 1
                    If address >= 1 AndAlso address <= 4 AndAlso count = 8 Then
                        Meter(19 + 4 * k + address - 1) = m_write(k)
                    Else
                        Meter(address + k) = m_write(k)
                    End If
                Next
            End SyncLock
            Return True
        End Function
    End Class

End Namespace
