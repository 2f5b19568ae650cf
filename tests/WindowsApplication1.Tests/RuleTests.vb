''' <summary>
''' The rules the window's jobs rest on: 16-bit conversions, the maps between the meter's codes
''' and the texts the window offers and shows, power direction and load type, and the analog
''' output normalisation with its 32000 marker for an unused middle point.
''' </summary>
Public Class RuleTests
    Inherits WindowTest

    <Theory>
    <InlineData(32767, 32767UI)>
    <InlineData(-32768, 32768UI)>
    Public Sub Int_to_UInt_AndBack_AreTwosComplementOn16Bits(ByVal signed As Integer, ByVal unsigned As UInteger)
        Run(Sub()
                Assert.Equal(unsigned, W.Int_to_UInt(signed))
                Assert.Equal(signed, W.UInt_to_Int(unsigned))
            End Sub)
    End Sub

    ''' <summary>Every code the detect map names comes back from the command map; other text gives the unknown code.</summary>
    <Theory>
    <InlineData("Baudrate", 8, 255)>
    <InlineData("Parity_Stop", 6, 255)>
    <InlineData("Wiring", 6, 0)>
    <InlineData("output_Assign", 35, 0)>
    Public Sub CommandMap_IsTheInverseOfDetectMap(ByVal map As String, ByVal named As Integer, ByVal unknown As Integer)
        Run(Sub()
                Dim names = Enumerable.Range(0, 256).Select(Function(c) CStr(CallByName(W, map & "_detect", CallType.Method, CUShort(c)))).ToArray()
                Assert.Equal(named, names.Count(Function(n) n <> ""))
                For code As Integer = 0 To 255
                    If names(code) <> "" Then Assert.Equal(names(code) & " " & code, names(code) & " " & CInt(CallByName(W, map & "_Command", CallType.Method, names(code))))
                Next
                Assert.Equal(unknown, CInt(CallByName(W, map & "_Command", CallType.Method, "9601")))
            End Sub)
    End Sub

    <Theory>
    <InlineData(5.0F, 2.0F, "Lag", "Import +")>
    <InlineData(5.0F, -2.0F, "Lead", "Import +")>
    <InlineData(5.0F, 0.0F, "Resistive", "Import +")>
    <InlineData(-5.0F, -2.0F, "Lag", "Export -")>
    <InlineData(-5.0F, 2.0F, "Lead", "Export -")>
    <InlineData(-5.0F, 0.0F, "Resistive", "Export -")>
    <InlineData(0.0F, 3.0F, "No Load", "No Load")>
    Public Sub LoadTypeAndPowerDirection_FollowTheSignsOfPAndQ(ByVal p As Single, ByVal q As Single, ByVal load As String, ByVal direction As String)
        Run(Sub()
                Assert.Equal(load, W.Load_Type_Detection(p, q))
                Assert.Equal(direction, W.Active_Power_Direction(p))
            End Sub)
    End Sub

    ''' <summary>
    ''' On the shipped meter (secondary display: 110 V, 5 A, 1650 W, nominal frequency register
    ''' 5000) a point is real × 10000 × coefficient / nominal; power factor points are angles put
    ''' on the 0-400 scale first. Without a middle point X-1 and Y-1 hold 32000.
    ''' </summary>
    <Theory>
    <InlineData(1, "50", 10000)>
    <InlineData(17, "55", 5000)>
    <InlineData(33, "2.5", 5000)>
    <InlineData(52, "-825", -5000)>
    <InlineData(100, "-60", 3750)>
    <InlineData(100, "60", 6250)>
    <InlineData(113, "90", 5000)>
    Public Sub AnalogOutputPoints_AreNormalisedTo10000AtNominal(ByVal quantity As Integer, ByVal x As String, ByVal normalised As Integer)
        Run(Sub()
                W.CheckBox101.Checked = False
                W.TextBox110.Text = x
                W.TextBox112.Text = "0"
                W.TextBox115.Text = "4"
                W.TextBox117.Text = "20"
                W.Analog_Output_Assign_Qty_W(3) = CUShort(quantity)
                W.Analog_Output_Type_W(3) = 85
                W.Analog_Output_X_Quantity_Real_to_Normalize_W(3)
                W.Analog_Output_Y_Setting_Real_to_Normalize_W(3)
                Assert.Equal({normalised, 32000}, {W.Electrical_Parameter_X_Setting_W(3, 0), W.Electrical_Parameter_X_Setting_W(3, 1)})
                Assert.Equal({2000, 32000, 10000}, {W.Analog_Output_Y_Setting_W(3, 0), W.Analog_Output_Y_Setting_W(3, 1), W.Analog_Output_Y_Setting_W(3, 2)})
                Assert.Equal({"", "", ""}, {W.L_PA_mid_1.Text, W.L_AO_mid_1.Text, W.Umid1.Text})
                Assert.Empty(Boxes)
            End Sub)
    End Sub

End Class
