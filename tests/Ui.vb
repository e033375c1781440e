Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs each test on one thread, where the program's default form instances live, answers the
''' program's message and input boxes, and closes every window the test left open.
''' </summary>
Friend Module Ui
    ''' <summary>The program's default form instances, as Form1 and the others reach them.</summary>
    Public ReadOnly Property Forms As PROBE_GATEWAY.My.MyProject.MyForms
        Get
            Return PROBE_GATEWAY.My.MyProject.Forms
        End Get
    End Property

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each a As Action In work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ' The shared module's values as the program starts.
    Private ReadOnly moduleFields() As Reflection.FieldInfo = GetType(PROBE_GATEWAY.Module1).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
    Private ReadOnly startValues() As Object = moduleFields.Select(Function(f) f.GetValue(Nothing)).ToArray()

    Private Function Copy(ByVal value As Object) As Object
        If TypeOf value Is Array Then Return CType(value, Array).Clone()
        Return value
    End Function

    ''' <summary>Runs a test from the program's starting values, on the forms' thread.</summary>
    Public Sub Run(ByVal body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             For i As Integer = 0 To moduleFields.Length - 1
                                 moduleFields(i).SetValue(Nothing, Copy(startValues(i)))
                             Next
                             ' No probe answers until the test writes one.
                             ProbeFolder = IO.Path.Combine(IO.Path.GetTempPath(), "probes-" & Guid.NewGuid().ToString("N"))
                             IO.Directory.CreateDirectory(ProbeFolder)
                             Environment.SetEnvironmentVariable("PROBE_LINE", ProbeFolder)
                             body()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                 f.Close()
                             Next
                             ' The default instances that were made but never shown go too.
                             For Each p As Reflection.PropertyInfo In GetType(PROBE_GATEWAY.My.MyProject.MyForms).GetProperties()
                                 p.SetValue(Forms, Nothing)
                             Next
                             Application.DoEvents()
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>The folder of the probe stand-in for the running test.</summary>
    Public ProbeFolder As String

    ''' <summary>Writes probe id's record, NAME=VALUE lines.</summary>
    Public Sub Probe(ByVal id As Integer, ByVal ParamArray record() As String)
        IO.File.WriteAllLines(IO.Path.Combine(ProbeFolder, "SENSOR_" & id & ".txt"), record)
    End Sub

    ''' <summary>The commands the probes were sent, a line each.</summary>
    Public Function Commands() As String()
        Dim log As String = IO.Path.Combine(ProbeFolder, "COMMANDS.LOG")
        If Not IO.File.Exists(log) Then Return {}
        Return IO.File.ReadAllLines(log).Select(Function(l) l.Substring(l.IndexOf("ID="))).ToArray()
    End Function

    ''' <summary>Shows the main window with its data link ticking fast, reading sensor id.</summary>
    Public Function Link(ByVal id As Integer) As PROBE_GATEWAY.Form1
        Dim w As PROBE_GATEWAY.Form1 = Forms.Form1
        w.Timer1.Interval = 20
        w.Show()
        w.SensorSelect.Value = id
        Pump(80)
        Return w
    End Function

    ''' <summary>Lets the window messages and timers run for the given time.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>
    ''' Runs body and answers each dialog it opens: a message box with OK, an input box with the
    ''' next of replies. Returns what the message boxes said and the input boxes' titles.
    ''' </summary>
    Public Function Answering(ByVal body As Action, ByVal ParamArray replies() As String) As List(Of String)
        Dim said As New List(Of String)
        Dim queue As New Queue(Of String)(replies)
        Dim textField As Reflection.FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic).GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using t As New System.Windows.Forms.Timer With {.Interval = 30}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.DialogResult = DialogResult.None).ToList()
                                       If f.GetType().DeclaringType Is GetType(MessageBox) Then
                                           said.Add(CStr(textField.GetValue(f)))
                                       Else
                                           said.Add(f.Text)
                                           f.Controls.OfType(Of TextBox)().First().Text = queue.Dequeue()
                                       End If
                                       f.DialogResult = DialogResult.OK
                                   Next
                               End Sub
            t.Start()
            body()
        End Using
        Return said
    End Function

    ''' <summary>Points the program at a fresh copy of the data folder it ships with; returns the copy.</summary>
    Public Function FreshData() As String
        Dim shipped As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(PROBE_GATEWAY.Form1).Assembly.Location), "um_PROBE", "GatewayPC_NET")
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "probegateway-" & Guid.NewGuid().ToString("N"))
        Dim data As String = IO.Path.Combine(root, "um_PROBE", "GatewayPC_NET")
        IO.Directory.CreateDirectory(data)
        For Each f As String In IO.Directory.GetFiles(shipped)
            IO.File.Copy(f, IO.Path.Combine(data, IO.Path.GetFileName(f)))
        Next
        locpath = root
        Return data
    End Function

    ''' <summary>Raises a control's event the way a user's action does, through its On method.</summary>
    Public Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(c, {e})
    End Sub

    ''' <summary>The default instance of the program's window of that name (TANK_1, tanks...).</summary>
    Public Function Window(ByVal name As String) As Form
        Return CType(GetType(PROBE_GATEWAY.My.MyProject.MyForms).GetProperty(name).GetValue(Forms), Form)
    End Function

    ''' <summary>The control or component of that name on a window.</summary>
    Public Function Find(Of T)(ByVal w As Form, ByVal name As String) As T
        Return CType(w.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(w), T)
    End Function
End Module
