<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own window (its default instance) on one thread of its own, as a user
''' would, and reads what the simulated meter of mbpoll holds. Each test starts from the meter's
''' shipped registers, slave ID 1, nothing unlocked and the secondary display. Message boxes are
''' closed as they open and their texts kept in Boxes.
''' </summary>
Public MustInherit Class WindowTest

    Private Shared ReadOnly Work As New BlockingCollection(Of Action)()
    Private Shared Stuck As Boolean
    Private Shared Shipped(239) As Integer
    Protected Shared ReadOnly Boxes As New List(Of String)()

    Protected Shared ReadOnly Property W As ELVITRO840_Form1
        Get
            Return My.MyProject.Forms.ELVITRO840_Form1
        End Get
    End Property

    Protected Sub New()
        Run(AddressOf Setup)
    End Sub

    Private Shared Sub Setup()
        If Not W.Visible Then
            For a As Integer = 0 To 239
                Shipped(a) = Reg(a)
            Next
            Dim closer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler closer.Tick, AddressOf CloseBoxes
            closer.Start()
            W.Show()
        End If
        Dim d As New mbpoll.Document()
        For a As Integer = 0 To 239
            d.Register(a) = Shipped(a)
        Next
        d.PresetMultipleRegisters(250, 0, 240)
        W.NumericUpDown1.Value = 1
        W.Password_check = False
        W.Password_Supervisor_check = False
        W.Password_Calibration_check = False
        W.ComboBox7.SelectedItem = "Secondary Measurment"
        Tick()
        Boxes.Clear()
    End Sub

    ''' <summary>Runs the action on the window's thread; fails rather than hang.</summary>
    Protected Shared Sub Run(ByVal action As Action)
        If Stuck Then Throw New TimeoutException("the window's thread is stuck")
        If UiThread Is Nothing Then Start()
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Try
                         action()
                     Catch ex As TargetInvocationException
                         failure = ex.InnerException
                     Catch ex As Exception
                         failure = ex
                     End Try
                     done.Set()
                 End Sub)
        Stuck = Not done.Wait(60000)
        If Stuck Then Throw New TimeoutException("the window did not answer in 60 s")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared UiThread As Thread

    Private Shared Sub Start()
        UiThread = New Thread(Sub()
                                Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
                                For Each a As Action In Work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub) With {.IsBackground = True}
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
    End Sub

    Private Shared Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Boxes.Add(CStr(text.GetValue(f)).Trim())
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>What Timer1 does each second.</summary>
    Protected Shared Sub Tick()
        GetType(System.Windows.Forms.Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(W.Timer1, {EventArgs.Empty})
    End Sub

    ''' <summary>Brings the control's tab pages to the front and checks a user can reach it.</summary>
    Protected Shared Sub Reach(ByVal c As Control)
        Dim p As Control = c
        Do While p IsNot Nothing
            If TypeOf p Is TabPage Then CType(p.Parent, TabControl).SelectedTab = CType(p, TabPage)
            p = p.Parent
        Loop
        Assert.True(c.CanSelect, c.Name & " is out of reach")
    End Sub

    Protected Shared Sub Click(ByVal b As Button)
        Reach(b)
        b.PerformClick()
    End Sub

    Protected Shared Sub Type(ByVal box As Control, ByVal text As String)
        Reach(box)
        box.Text = text
    End Sub

    Protected Shared Sub Pick(ByVal box As ComboBox, ByVal item As String)
        Reach(box)
        box.SelectedItem = item
        Assert.Equal(item, box.SelectedItem)
    End Sub

    ''' <summary>Types the password, clicks the key button and waits a tick; gives the text of the box it shows.</summary>
    Protected Shared Function LogIn(ByVal password As String) As String
        Boxes.Clear()
        Type(W.MaskedTextBox1, password)
        Click(W.Button47)
        Tick()
        LogIn = String.Join("|", Boxes)
        Boxes.Clear()
    End Function

    ''' <summary>A holding register of the meter, asked through the unit that always answers.</summary>
    Protected Shared Function Reg(ByVal address As Integer) As Integer
        Dim d As New mbpoll.Document()
        d.CreateRequest(250, mbpoll.FunctionCode.rfHoldingRegisters, address, 1, 50)
        Return CInt(d.Register(0))
    End Function

    ''' <summary>Clicks each button and checks the value the meter then holds at the address.</summary>
    Protected Shared Sub Writes(ByVal address As Integer, ByVal ParamArray clicks() As (b As Button, value As Integer))
        For Each c In clicks
            Click(c.b)
            Assert.Equal(c.b.Name & " " & c.value, c.b.Name & " " & Reg(address))
        Next
    End Sub

End Class
