<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows frmUI as the program does, with the settings at their defaults, and feeds it from the
''' meter stand-in, stubs/meter.sh, on a pseudo-terminal. Forms and meters are ended after each
''' test.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Const MeterPort As String = "/dev/ttyUSB90"
    Private ReadOnly m_objForms As New List(Of frmUI)
    Private ReadOnly m_objMeters As New List(Of Process)

    Protected Sub New()
        Dim objSettings = Global.SRM.My.MySettings.Default
        objSettings.cbbCOMPortRT = ""
        objSettings.cbbReloadDisk = "1"
        objSettings.cbbReloadGraph = "1"
        objSettings.cbbPICversion = "1.2"
        objSettings.cbbLoggingSeperator = "comma"
        objSettings.strTargetOhms = ""
    End Sub

    Protected Function ShowForm() As frmUI
        Dim objForm As New frmUI
        m_objForms.Add(objForm)
        objForm.Show()
        Application.DoEvents()
        Return objForm
    End Function

    Protected Sub CloseForm(objForm As frmUI)
        objForm.Close()
        m_objForms.Remove(objForm)
    End Sub

    ''' <summary>Starts the meter stand-in with its arguments and waits for its port.</summary>
    Protected Sub StartMeter(strArguments As String)
        Dim strMeter = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/meter.sh"))
        m_objMeters.Add(Process.Start("bash", strMeter & " -p " & MeterPort & " " & strArguments))
        WaitFor(Function() File.Exists(MeterPort))
    End Sub

    Protected Sub StopMeters()
        For Each objMeter In m_objMeters
            Process.Start("kill", objMeter.Id.ToString).WaitForExit()
            objMeter.WaitForExit()
        Next
        m_objMeters.Clear()
    End Sub

    ''' <summary>Finds the meter's port and connects to it, as a user would.</summary>
    Protected Sub Connect(objForm As frmUI)
        objForm.btnPortNames.PerformClick()
        objForm.cbbCOMPortsRT.Text = MeterPort
        objForm.btnConnect.PerformClick()
        Assert.Equal(MeterPort & " ready.", objForm.lblMessage.Text)
    End Sub

    ''' <summary>Lets the form run until the condition holds, and fails after the time-out.</summary>
    Protected Shared Sub WaitFor(fncCondition As Func(Of Boolean), Optional intTimeoutMs As Integer = 5000)
        Dim objClock = Stopwatch.StartNew()
        Do Until fncCondition()
            If objClock.ElapsedMilliseconds > intTimeoutMs Then Throw New TimeoutException()
            Pause(10)
        Loop
    End Sub

    Protected Shared Sub Pause(intMs As Integer)
        Dim objClock = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While objClock.ElapsedMilliseconds < intMs
    End Sub

    Protected Shared Function Field(objForm As frmUI, strName As String) As Object
        Return GetType(frmUI).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objForm)
    End Function

    Protected Shared Sub CallPrivate(objForm As frmUI, strName As String, ParamArray objArguments() As Object)
        GetType(frmUI).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objForm, objArguments)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each objForm In m_objForms
            objForm.Close()
        Next
        StopMeters()
    End Sub
End Class
