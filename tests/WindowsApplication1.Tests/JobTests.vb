''' <summary>
''' One test for each job of the window, done as a user does it, checked by what the meter
''' received or what the window shows. The meter starts from stubs/mbpoll/ELVITRO840_registers.txt.
''' </summary>
Public Class JobTests
    Inherits WindowTest

    ''' <summary>
    ''' The supervisor code unlocks the parameter groups and the calibration code also unlocks the
    ''' calibration groups, as the password test checks.
    ''' </summary>
    Private Const Supervisor As String = "1234", Calibration As String = "1238"

    <Fact>
    Public Sub Start_ShowsTheMetersValuesAfterATick()
        Run(Sub()
                ' Form load calls poll_define, which creates the poll documents, so they exist
                ' before any tick.
                Assert.All({W.m_svr1, W.m_svr2, W.m_svr3, W.m_svr4, W.m_svr7, W.m_svr8}, Sub(d) Assert.NotNull(d))
                Dim shown = {W.Label90, W.Label71, W.Label78, W.Label179, W.Label81, W.Label201, W.Label102, W.Label108, W.Label204,
                             W.Label117, W.Label126, W.Label176, W.Label207, W.Label141, W.Label168, W.Label70, W.Label67,
                             W.Label125, W.Label66, W.Label161, W.Lab_PT_P_ratio, W.Lab_CT_ratio, W.Lab_PA_2}.Select(Function(l) l.Text)
                ' These texts come from the register file that the stub Document loads once per
                ' process, so editing that file changes them.
                Assert.Equal({"50", "63.5", "63.58", "110.00", "4", "4.000", "723.9", "79.3", "762.00",
                              "0.95", "Import / Lag", "Lag", "Import +", "2403", "1001", "1", "9600",
                              "None parity 1 Stop bit", "3 Phase 4 wire Unbalance", "50", "11.00 KV / 110.00 V", "100.00 A / 5.00 A", "Current Phase L1"}, shown)
                Assert.Equal(63.5, W.Meter1.Value, 3)
                Assert.True(W.Led1.Value)
                Assert.False(W.Led8.Value)
                ' A new Document shares the stub's static register array with the form's polls, so
                ' its writes are what the next Tick reads back. Unit 250 always answers in the
                ' stub.
                Dim meter As New mbpoll.Document()
                ' Writing the same value 3 to register 4 and ticking twice checks that Led10 holds
                ' steady while the register does not change.
                meter.Register(0) = 3 : meter.PresetSingleRegister(250, 4) : Tick()
                Dim lit As Boolean = W.Led10.Value
                Tick()
                Assert.Equal(lit, W.Led10.Value)
                ' Changing register 4 from 3 to 5 must flip Led10, so the lamp follows that
                ' register and not the tick count.
                meter.Register(0) = 5 : meter.PresetSingleRegister(250, 4) : Tick()
                Assert.NotEqual(lit, W.Led10.Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub PrimaryDisplay_ScalesValuesAndUnitsByThePtAndCtRatios()
        Run(Sub()
                Pick(W.ComboBox7, "Primary Measurment")
                Tick()
                Assert.Equal("Primary Measurment", W.ComboBox17.SelectedItem)
                ' With PT 11 kV / 110 V (ratio 100) and CT 100 A / 5 A (ratio 20), 63.5 V shows as
                ' 6.35 KV and 4 A as 80 A. 241.3 W times 100 times 20 gives 482600 W, shown as
                ' 482.60 KW.
                Assert.Equal({"KV", "6.35", "A", "80.000", "KW", "482.60"}, {W.Label211, W.Label170, W.Label212, W.Label171, W.Label213, W.Label172}.Select(Function(l) l.Text))
                ' Picking in either combo must mirror into the other, as the two SelectedItem
                ' checks show.
                Pick(W.ComboBox17, "Secondary Measurment")
                Tick()
                Assert.Equal("Secondary Measurment", W.ComboBox7.SelectedItem)
                Assert.Equal({"V", "63.50", "W", "241.30"}, {W.Label211, W.Label170, W.Label213, W.Label172}.Select(Function(l) l.Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub Password_UnlocksItsLevel_WrongOneOrLockIconLocksAll()
        Run(Sub()
                Assert.Equal("Now you can edit Parameter Setting", LogIn(Supervisor))
                Assert.True(W.GroupBox8.Enabled AndAlso W.Button48.Enabled)
                Assert.False(W.GroupBox13.Enabled)
                Assert.Equal("Now you can edit calibration", LogIn(Calibration))
                Assert.True(W.GroupBox13.Enabled AndAlso W.GroupBox15.Enabled AndAlso W.GroupBox8.Enabled)
                ' An empty entry and a wrong code both count as wrong, and a wrong entry locks
                ' every level, including the calibration level just opened.
                Assert.Equal("Wrong Password", LogIn(""))
                Assert.Equal("Wrong Password", LogIn("1111"))
                Assert.False(W.GroupBox8.Enabled OrElse W.GroupBox13.Enabled OrElse W.Button48.Enabled)
                LogIn(Calibration)
                ' PictureBox has no PerformClick, so the protected OnClick is invoked by
                ' reflection to raise Click as a user click would.
                GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(W.PictureBox9, {EventArgs.Empty})
                Tick()
                Assert.False(W.GroupBox13.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChangePassword_WritesRegister8_UnlessMismatchedOrOver9999()
        Run(Sub()
                LogIn(Supervisor)
                ' Only the first pair matches and is within 9999. The mismatched pair and 10000
                ' must leave register 8 at 4321.
                For Each entry In {({"4321", "4321"}), ({"1111", "2222"}), ({"10000", "10000"})}
                    Click(W.Button48)
                    Type(My.MyProject.Forms.Change_Password.TextBox1, entry(0))
                    Type(My.MyProject.Forms.Change_Password.TextBox2, entry(1))
                    Click(My.MyProject.Forms.Change_Password.Button1)
                    Assert.Equal(4321, Reg(8))
                    ' The password window hides after each attempt, accepted or refused.
                    Assert.False(My.MyProject.Forms.Change_Password.Visible)
                Next
                Assert.Equal(3, Boxes.Count)
                Assert.StartsWith("Password Change Successfuly", Boxes(0))
                Assert.StartsWith("The new password diffrent", Boxes(1))
                Assert.StartsWith("The new password is out of range", Boxes(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub SlaveId_UpDownsChangeThePolledId_Button22GivesTheMeterANewOne()
        Run(Sub()
                Reach(W.NumericUpDown1)
                W.NumericUpDown1.Value = 2
                Tick()
                ' The stub answers only unit 250 or the ID held in register 9. Polling ID 2
                ' therefore reads zeros, so Label70 shows 0, and NumericUpDown2 mirrors the new
                ' ID.
                Assert.Equal({"2", "0"}, {CStr(W.NumericUpDown2.Value), W.Label70.Text})
                Reach(W.NumericUpDown2)
                W.NumericUpDown2.Value = 1
                Tick()
                ' Going back to ID 1, the value register 9 holds, brings the meter's answers back.
                Assert.Equal({"1", "1"}, {CStr(W.NumericUpDown1.Value), W.Label70.Text})
                LogIn(Supervisor)
                Type(W.TextBox7, "7")
                Click(W.Button22)
                Tick()
                ' Button22 writes the typed ID into register 9. The form then polls that ID, so
                ' the up-down and Label70 both follow to 7.
                Assert.Equal({7, 7, 7}, {Reg(9), CInt(W.NumericUpDown1.Value), CInt(W.Label70.Text)})
            End Sub)
    End Sub

    <Fact>
    Public Sub SerialLineWiringAndFrequency_WriteTheirCodes()
        Run(Sub()
                LogIn(Supervisor)
                Pick(W.ComboBox14, "19200")
                Pick(W.ComboBox15, "Even parity 2 Stop bit")
                Pick(W.ComboBox13, "1 Phase")
                Pick(W.ComboBox18, "60")
                ' Frequency is written in hundredths, 60 as 6000. The other three are codes for
                ' the picked items.
                Assert.Equal({7, 5, 5, 6000}, {Reg(10), Reg(11), Reg(12), Reg(13)})
                Tick()
                Assert.Equal({"19200", "Even parity 2 Stop bit", "1 Phase", "60"}, {W.Label67.Text, W.Label125.Text, W.Label66.Text, W.Label161.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub PtAndCt_DeltaStarPrimarySecondary_OutOfRangeWritesNothing()
        Run(Sub()
                LogIn(Supervisor)
                Reach(W.RadioButton1)
                W.RadioButton1.Checked = True
                Type(W.TextBox2, "22000") : Click(W.Button17)
                Type(W.TextBox3, "100") : Click(W.Button18)
                ' In delta mode the PT primary is written divided by 10, 22000 as 2200, and the
                ' secondary times 100, 100 as 10000.
                Assert.Equal({2200, 10000}, {Reg(14), Reg(15)})
                Reach(W.RadioButton2)
                W.RadioButton2.Checked = True
                ' Star mode takes the PT entry from TextBox11 and TextBox12, and the delta button
                ' can no longer be selected.
                Assert.False(W.Button17.CanSelect)
                Type(W.TextBox11, "11000") : Click(W.Button65)
                Type(W.TextBox12, "190.5") : Click(W.Button66)
                ' Star entries are line values divided by the square root of 3: 11000 gives
                ' 6350.85, written as 635 after dividing by 10; 190.5 gives 109.99, written as
                ' 10999.
                Assert.Equal({635, 10999}, {Reg(14), Reg(15)})
                Type(W.TextBox5, "400") : Click(W.Button20)
                Type(W.TextBox4, "1") : Click(W.Button19)
                ' The CT primary is written as typed and the secondary times 100, so 1 A becomes
                ' 100.
                Assert.Equal({400, 100}, {Reg(16), Reg(17)})
                Pick(W.ComboBox16, "5")
                ' Picking 5 from ComboBox16 writes the CT secondary as 500, just as typing it
                ' would.
                Assert.Equal(500, Reg(17))
                Type(W.TextBox11, "100") : Click(W.Button65)
                Type(W.TextBox5, "60000") : Click(W.Button20)
                Type(W.TextBox4, "7") : Click(W.Button19)
                ' 100 in star gives 57.7, which is below 173. 60000 is above 50000 and 7 is above
                ' 6.00. All three are refused, so the registers keep their last values.
                Assert.Equal({635, 400, 500}, {Reg(14), Reg(16), Reg(17)})
                Assert.Equal({"Please Select PT primary range between 173 to 866000v", "Please Select CT primary range between 1 to 50000 A",
                              "Please Select CT secondary range between 0.01 to 6.00 A"}, Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadDefaultAndModes_WriteRegister18AndLightTheirLamp()
        Run(Sub()
                LogIn(Supervisor)
                Dim modes = {(W.Button2, 0, W.Led2), (W.Button3, 1, W.Led3), (W.Button5, 2, W.Led4), (W.Button4, 3, W.Led5),
                             (W.Button7, 4, W.Led6), (W.Button6, 5, W.Led7), (W.Button21, &H5A, W.Led8), (W.Button1, &H55, W.Led1)}
                For Each m In modes
                    ' Each button writes its code to register 18. After a tick only its own lamp
                    ' may be lit, checked against all eight lamps.
                    Writes(18, (m.Item1, m.Item2))
                    Tick()
                    Assert.Equal({m.Item3}, modes.Select(Function(o) o.Item3).Where(Function(l) l.Value))
                Next
                Assert.Empty(Boxes)
                ' With ID 2 the stub does not answer, so the write fails and the form must show a
                ' communication error box.
                W.NumericUpDown1.Value = 2
                Click(W.Button1)
                Assert.Equal({"Communication Error please rechek Slave ID adrress or COM port"}, Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub Calibration_WritesRegister48AndRegister100WithThePhase()
        Run(Sub()
                LogIn(Supervisor)
                LogIn(Calibration)
                ' The calibration login comes after the supervisor one; each button writes its
                ' fixed code to register 48.
                Writes(48, (W.Button8, &H1AA), (W.Button9, &H155), (W.Button11, &H2AA), (W.Button10, &H255),
                       (W.Button13, &H3AA), (W.Button12, &H355), (W.Button15, &H4AA), (W.Button14, &H455))
                ' The register 100 codes below are expected with NumericEdit9 at 2 and
                ' NumericEdit10 and 11 at 3, all set before the clicks.
                Reach(W.NumericEdit9) : W.NumericEdit9.Value = 2
                Reach(W.NumericEdit10) : W.NumericEdit10.Value = 3
                Reach(W.NumericEdit11) : W.NumericEdit11.Value = 3
                Writes(100, (W.Button34, &H1F1), (W.Button35, &H1FA), (W.Button37, &H1D1), (W.Button36, &H1DA),
                       (W.Button41, &H2E1), (W.Button40, &H2EA), (W.Button39, &H2C1), (W.Button38, &H2CA),
                       (W.Button45, &H2B1), (W.Button44, &H2BA), (W.Button43, &H2A1), (W.Button42, &H2AA),
                       (W.Button31, 7), (W.Button30, 17), (W.Button33, 0), (W.Button32, 10),
                       (W.Button16, 5), (W.Button27, 15), (W.Button29, 6), (W.Button28, 16))
            End Sub)
    End Sub

    <Fact>
    Public Sub TestMode_WritesRegisters50To54AndLightsTheOutputLamps()
        Run(Sub()
                LogIn(Supervisor)
                ' Button2 writes 0 to register 18 (see the modes test) before the test values are
                ' sent.
                Click(W.Button2)
                Tick()
                For Each t In {(W.TextBox6, W.Button23, 50), (W.TextBox8, W.Button24, 51), (W.TextBox9, W.Button25, 52),
                               (W.TextBox10, W.Button26, 53), (W.TextBox1, W.Button46, 54)}
                    ' Each box gets its register number plus 1000, e.g. 1050 for register 50, so
                    ' every write can be told apart.
                    Type(t.Item1, CStr(t.Item3 + 1000))
                    Writes(t.Item3, (t.Item2, t.Item3 + 1000))
                Next
                Dim lamps = {W.Led16, W.Led17, W.Led18, W.Led19}
                ' Each output button writes its value to register 54 and must leave exactly its
                ' own lamp lit.
                For Each o In {(W.Button80, 0, W.Led16), (W.Button81, 2000, W.Led17), (W.Button82, 6000, W.Led18), (W.Button83, 10000, W.Led19)}
                    Writes(54, (o.Item1, o.Item2))
                    Assert.Equal({o.Item3}, lamps.Where(Function(l) l.Value))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub DateCodeAndSerial_WriteWithinTheirRanges()
        Run(Sub()
                LogIn(Supervisor)
                Type(W.TextBox13, "2512") : Click(W.Button63)
                Type(W.TextBox14, "4321") : Click(W.Button64)
                Type(W.TextBox13, "9913") : Click(W.Button63)
                Type(W.TextBox14, "0") : Click(W.Button64)
                ' Empty, non-numeric and negative entries are refused for both fields, together
                ' with 9913 (above 9912) and 0 (below 0001).
                For Each entry In {"", "x", "-5"}
                    Type(W.TextBox13, entry) : Click(W.Button63)
                    Type(W.TextBox14, entry) : Click(W.Button64)
                Next
                Assert.Equal({2512, 4321}, {Reg(6), Reg(7)})
                Dim ranges = {"Please Type Date Code Between 0001 to 9912", "Please Type Seial Number Between 0001 to 9999"}
                ' Each refused pair clicks Button63 and then Button64, so the 8 boxes alternate
                ' between the date message and the serial message.
                Assert.Equal(Enumerable.Range(0, 8).Select(Function(k) ranges(k Mod 2)), Boxes)
                Tick()
                Assert.Equal({"2512", "4321"}, {W.Label141.Text, W.Label168.Text})
            End Sub)
    End Sub

    ''' <summary>Chooses channel, source and quantity and types X-0..X-2 and Y-0..Y-2 (Nothing: no middle point).</summary>
    Private Shared Sub SetUpOutput(ByVal channel As Integer, ByVal source As String, ByVal quantity As String, ByVal x() As String, ByVal y() As String)
        Pick(W.ComboBox102, "Analog Output Channel " & channel)
        Pick(W.ComboBox100, source)
        Reach(W.CheckBox101)
        ' Form load leaves TextBox111 and TextBox116 disabled and showing None, so the check box
        ' is set before any middle point is typed.
        W.CheckBox101.Checked = x(1) IsNot Nothing
        Type(W.TextBox110, x(0)) : Type(W.TextBox112, x(2))
        Type(W.TextBox115, y(0)) : Type(W.TextBox117, y(2))
        If x(1) IsNot Nothing Then Type(W.TextBox111, x(1)) : Type(W.TextBox116, y(1))
        Pick(W.ComboBox101, quantity)
    End Sub

    Private Shared Function OutputBlock(ByVal channel As Integer) As Integer()
        ' Value k of a channel is read at 18 + 4k + channel, the same cell as the stub's 19 + 4k +
        ' channel - 1 for an 8-value write. Channel 2 reads 20, 24, up to 48.
        Return Enumerable.Range(0, 8).Select(Function(k) Reg(18 + 4 * k + channel)).ToArray()
    End Function

    <Fact>
    Public Sub AnalogOutput_Button101WritesTheBlockTheTableShows()
        Run(Sub()
                LogIn(Supervisor)
                SetUpOutput(2, "Current Source", "Current Phase L3", {"1", "2.5", "4"}, {"0", "12", "16"})
                Click(W.Button101)
                ' After two leading values the block reads X-0, Y-0, X-1, Y-1, X-2, Y-2: X 1, 2.5
                ' and 4 A as 2000, 5000 and 8000, and Y 0, 12 and 16 mA as 0, 6000 and 8000.
                Assert.Equal({35, 85, 2000, 0, 5000, 6000, 8000, 8000}, OutputBlock(2))
                Tick()
                Assert.Equal({"Current Phase L3", "I Ouput", "1.00", "2.50", "4.00", "0.00mA", "12.00mA", "16.00mA", "A"},
                             {W.Lab_PA_2, W.Lab_AO_2, W.L_PA_min_2, W.L_PA_mid_2, W.L_PA_max_2, W.L_AO_min_2, W.L_AO_mid_2, W.L_AO_max_2, W.Umid2}.Select(Function(l) l.Text))
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnalogOutput_PowerFactorTakesAnglesWithTheirHelper()
        Run(Sub()
                LogIn(Supervisor)
                SetUpOutput(4, "Voltage Source", "Power Factor Total", {"-60", Nothing, "60"}, {"0", Nothing, "10"})
                Type(W.TextBox33, "60") : Click(W.Button70)
                ' The helper turns an angle into its cosine, so 60 degrees shows 0.5.
                Assert.Equal(0.5, CDbl(W.Label131.Text), 6)
                Click(W.Button101)
                ' With no middle point both middle values are 32000. The X ends of -60 and 60
                ' degrees become 3750 and 6250, and 10 V becomes 10000.
                Assert.Equal({100, 170, 3750, 0, 32000, 32000, 6250, 10000}, OutputBlock(4))
                Tick()
                ' The negative angle shows as Lead and the positive as Lag. The blank middle label
                ' matches the missing middle point.
                Assert.Equal({"Power Factor Total", "V Ouput", "0.50 Import/Lead", "", "0.50 Import/Lag", "10.00V"},
                             {W.Lab_PA_4, W.Lab_AO_4, W.L_PA_min_4, W.L_PA_mid_4, W.L_PA_max_4, W.L_AO_max_4}.Select(Function(l) l.Text.Trim()))
            End Sub)
    End Sub

    <Fact>
    Public Sub AnalogOutput_RefusesPointsOutOfRangeOrOrder()
        Run(Sub()
                LogIn(Supervisor)
                ' The block is captured before any click, so an unchanged block proves that none
                ' of the three attempts wrote.
                Dim before = OutputBlock(3)
                SetUpOutput(3, "Current Source", "Current Phase L2", {"0", Nothing, "15"}, {"4", Nothing, "20"})
                Click(W.Button101)
                ' X-2 of 5 with Y-2 of 30 is refused as out of range.
                Type(W.TextBox112, "5") : Type(W.TextBox117, "30") : Click(W.Button101)
                W.CheckBox101.Checked = True
                ' X-1 of 6 lies outside X-0 0 to X-2 5, so this attempt gets the order message
                ' instead.
                Type(W.TextBox117, "20") : Type(W.TextBox111, "6") : Type(W.TextBox116, "12") : Click(W.Button101)
                Assert.Equal(before, OutputBlock(3))
                Assert.Equal({"Out of range Parameter !", "Out of range Parameter !", "X-1 must be between X-0 & X-2 !"}, Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub EnergyPulseRateAndConstant_WriteRegisters131And130()
        Run(Sub()
                LogIn(Supervisor)
                LogIn(Calibration)
                Type(W.TextBox34, "65000") : Click(W.Button71)
                ' 500 is below the 700 minimum. It is refused and register 131 keeps 65000.
                Type(W.TextBox34, "500") : Click(W.Button71)
                Type(W.TextBox35, "40000") : Click(W.Button72)
                ' The stub stores signed 16-bit values, so 65000 comes back as -536 and 40000 as
                ' -25536. The mask restores the typed numbers.
                Assert.Equal({65000, 40000}, {Reg(131) And &HFFFF, Reg(130) And &HFFFF})
                Assert.Equal({"Energy Pulse Rate Must be between 700 to 65000 imp/KWH !"}, Boxes)
                Tick()
                Assert.Equal({"65000", "40000"}, {W.Label132.Text, W.Label355.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub Button73_OpensTheTimeDateAndTariffWindow()
        Run(Sub()
                LogIn(Supervisor)
                Click(W.Button73)
                ' Single also fails if the click opened more than one such window.
                Dim shown As Form = Application.OpenForms.OfType(Of Time_Date_Tariff_Setting)().Single()
                Assert.True(shown.Visible)
                shown.Close()
            End Sub)
    End Sub

End Class
