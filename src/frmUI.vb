Public Class frmUI

    '------------------------------------------------------------------------------
    '======== DECLARATIONS ========================================================
    '------------------------------------------------------------------------------

#Region "Constants and variables"

    ''' <summary>
    ''' This is the largest value the 8-digit reading can hold once its top digit is limited to 0-7.
    ''' It also marks a reading with no valid resistance, shown as UNKNOWN.
    ''' </summary>
    Private Const c_intMaxPos As Integer = &H7FFFFFFF 'Constant
    ''' <summary>
    ''' Written to the log in place of c_intMaxPos readings.
    ''' </summary>
    Private Const c_intMaxResistance As Integer = 204750

    Private g_strMeText As String

    ''' <summary>
    ''' The target is in 0.1-ohm units, and SET limits it to 10 to 2,000,000.
    ''' </summary>
    Private g_int64Rtarget As Long

    '---- Resistance and temp RECEIVED data decoding --------------------------
    Private g_intTstate As Integer = 0
    Private g_blnUSERtargetReached As Boolean = False

    Private g_strFileLogging As String = ""
    Private g_objFileLogging As System.IO.StreamWriter = Nothing

    Private g_blnRknown As Boolean = False
    ''' <summary>
    ''' Gates graph drawing. START LOGGING and Reset graph set it, and STOP LOGGING clears it.
    ''' </summary>
    Private g_blnLogGrph As Boolean = False
    ''' <summary>
    ''' Gates file writes in the monitor thread, so it must only be True while g_objFileLogging is
    ''' open.
    ''' </summary>
    Private g_blnLogDisk As Boolean = False
    ''' <summary>
    ''' Held by the monitor thread's disk-write step and by STOP LOGGING while it closes the file.
    ''' </summary>
    Private g_objLogLock As New Object

    'to turn off time stamp until start log is clicked
    Private g_blnTimeStampRunning_run As Boolean = False
    Private g_blnTimeStampRunning_set As Boolean = False

    'tells timer1 tick that a RT value came in.
    Private blnRTreceive As Boolean = False

    '---- Disk and UI logging/update system ------------------------------------
    Private g_intNcounterDisk As Integer = 0
    ''' <summary>
    ''' Each pair holds the active interval used by the monitor thread and the UI value it reloads
    ''' from at each write or draw.
    ''' </summary>
    Private g_intNreloadDisk As Integer = 1
    Private g_intNreloadDiskUI As Integer = 10
    Private g_intNcounterGraph As Integer = 0
    Private g_intNreloadGraph As Integer = 1
    Private g_intNreloadGraphUI As Integer = 10
    ''' <summary>
    ''' These tables are in the same order as the combo box items, which are read back by
    ''' SelectedIndex.
    ''' </summary>
    Private g_intNgraph() As Integer = {1, 2, 5, 10}
    Private g_intNdisk() As Integer = {1, 2, 5, 10}
    Private g_intNgraphIndex As Integer = 0
    Private g_intNdiskIndex As Integer = 0
    Private g_intElapsedTime As Integer = 0
    Private g_lngTimeStampTick0 As Long
    Private Const c_intElapsedTimeMax As Integer = 5400000 '90min in millisec

    Private objGraph As System.Drawing.Graphics
    ''' <summary>
    ''' The graph height in pixels. c_Xspan is the width, and it also serves as the divisor 1000 in
    ''' time and resistance conversions.
    ''' </summary>
    Private Const c_Yspan As Integer = 477
    Private Const c_Xspan As Integer = 1000
    Private objPenT As New Pen(Color.Red, 3)
    Private objPenR As New Pen(Color.Blue, 3)

    '---- Stable Buffer system, size is binary ------------------------------
    Private g_intSPndx As Integer = 0
    ''' <summary>
    ''' g_intSPndx is written only by DataReceived and g_intUIndx only by the monitor thread. Equal
    ''' indices mean there is nothing to read.
    ''' </summary>
    Private g_intUIndx As Integer = 0
    Private g_intBIO As Integer = 0 'BIO = buffer I/O count
    ''' <summary>
    ''' The length must stay a power of two because the indices wrap with And c_intRTGbufferLngMask.
    ''' </summary>
    Private Const c_intRTGbufferLng As Integer = &H20 '32
    Private Const c_intRTGbufferLngMask = c_intRTGbufferLng - 1
    Private Const c_R As Integer = 0
    Private Const c_T As Integer = 1
    Private Const c_G As Integer = 2
    Private g_intRTGbuffer(c_intRTGbufferLng - 1, 2) As Integer 'array of integers
    Private g_dteRTGbuffer(c_intRTGbufferLng - 1) As Date ' array of time stamps
    ''' <summary>
    ''' Indexed by the two-bit current code of a version 1.3 packet.
    ''' </summary>
    Private g_strTestCurrent() As String = {"20mA", "2mA", "200uA", "20uA"}
    Private g_strPICversion() As String = {"1.2", "1.3"}
    Private g_intPICversionIndex As Integer = 0
    Private g_strLoggingSeperator() As String = {"comma", "semiColon", "tab", "vertLine"}
    ''' <summary>
    ''' Character codes in the same order as the names above, written with Chr between log columns.
    ''' </summary>
    Private g_intLoggingSeperator() As Int32 = {Asc(","), Asc(";"), Asc(vbTab), Asc("|")}
    Private g_intLoggingSeperatorIndex As Int32 = 0

    Private Const c_GbufferLng As Integer = 3600 'enuf for one hour of log data acquisition
    Private g_intGinsert As Integer = 0
    Private g_intGbuffer(c_GbufferLng - 1, 1) As Integer

    '---- this thread will execute the subroutine "RmonitorTarget" ---
    Private Rmonitor As New System.Threading.Thread(AddressOf RmonitorTarget)

    '---- prevents the program from crashing when ending with abort ---
    Private g_blnDie As Boolean = False

#End Region ' private data

    '------------------------------------------------------------------------------
    '======== EVENTS ==============================================================
    '------------------------------------------------------------------------------

#Region "LOADING and CLOSING"

    Private Sub frmUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intNdx As Integer
        Dim strFileVersion As String

        'Don't do this when running in DEBUG mode
        If Diagnostics.Debugger.IsAttached = False Then
            ' My.Application.Deployment exists only for a ClickOnce-installed copy, so under the
            ' debugger a fixed text is used instead.
            strFileVersion = My.Application.Deployment.CurrentVersion.ToString ' load the current version of the application
        Else ' we are running the program from debug
            strFileVersion = "Debug Mode"
        End If

        Me.Text = Me.Text + " v" + strFileVersion
        ' The base title is kept so the log file name can be appended later without stacking.
        g_strMeText = Me.Text

        lblBIOmax.Text = c_intRTGbufferLng.ToString
        '---- Load logging cbb with values ---------------------------------------
        cbbReloadDisk.Items.Clear()
        cbbReloadGraph.Items.Clear()
        cbbPICversion.Items.Clear()
        cbbLoggingSeperator.Items.Clear()
        For intNdx = 0 To g_intNdisk.Length - 1 '0 based
            cbbReloadDisk.Items.Add(g_intNdisk(intNdx).ToString)
        Next
        For intNdx = 0 To g_intNgraph.Length - 1 '0 based
            cbbReloadGraph.Items.Add(g_intNgraph(intNdx).ToString)
        Next
        For intNdx = 0 To g_strPICversion.Length - 1 '0 based
            cbbPICversion.Items.Add(g_strPICversion(intNdx))
        Next
        For intNdx = 0 To g_strLoggingSeperator.Length - 1 '0 based
            cbbLoggingSeperator.Items.Add(g_strLoggingSeperator(intNdx))
        Next
        ' The items must be loaded before the saved Text values are applied. These are
        ' DropDownList boxes, where Text can only select an existing item, and selecting one fires
        ' the matching SelectedIndexChanged handler.
        cbbReloadDisk.Text = My.Settings.cbbReloadDisk
        cbbReloadGraph.Text = My.Settings.cbbReloadGraph
        cbbPICversion.Text = My.Settings.cbbPICversion
        cbbLoggingSeperator.Text = My.Settings.cbbLoggingSeperator

        '---- Load Target Ohms ------------------
        If My.Settings.strTargetOhms = "" Then
            ' That is 10 ohms.
            g_int64Rtarget = 100 'default target in 0.1 ohm units
        Else
            ' The saved value is the raw 0.1-ohm count written on close, not the display text.
            g_int64Rtarget = CLng(My.Settings.strTargetOhms)
        End If
        txtTargetOhms.Text = R64toStr(g_int64Rtarget)

        '---- Load graphing device ---------------------------------------------
        objGraph = lblGraph.CreateGraphics

        '---- connect to a port ---------------------------------------------------------------
        FindPorts() ' refresh COM port box
        ComConnect() ' initial attempt to connect to a COM port
    End Sub

    Private Sub frmUI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Set first so DataReceived does not restart the monitor thread, and a running one leaves
        ' its loop.
        g_blnDie = True
        Timer1.Enabled = False
        Timer1.Dispose()       ' timer1 disposed

        SerialPortRT.Close()
        SerialPortRT.Dispose()

        ' The monitor thread is stopped and waited for before the log file is closed, so it cannot
        ' write to a closed writer.
        If Rmonitor.IsAlive Then
            Rmonitor.Abort() ' kill the thread
        End If
        Do While Rmonitor.IsAlive
            System.Threading.Thread.Sleep(0)
        Loop
        If g_objFileLogging IsNot Nothing Then
            g_objFileLogging.Write("Program terminated" & vbCrLf)
            g_objFileLogging.Close()
            g_objFileLogging.Dispose()
        End If
        objPenT.Dispose()
        objPenR.Dispose()


        '--- Save Target Ohm value ------------------------
        My.Settings.strTargetOhms = g_int64Rtarget.ToString
        My.Settings.Save()

    End Sub

#End Region

    '------------------------------------------------------------------------------
    '======== SERIAL PORT: CONNECTION =============================================
    '------------------------------------------------------------------------------

#Region "SERIAL PORT: CONNECTION"
    Private Sub btnPortNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPortNames.Click
        FindPorts()
    End Sub

    Public Sub FindPorts()
        'load available COM ports into the cbb so the user can select from available
        Dim strPortNameT As String
        Dim intNdx As Integer

        ' Items.Clear empties the Text of this DropDownList box, so the name is saved first. If
        ' that name is not among the new items, the box stays empty and the stored setting is
        ' tried.
        strPortNameT = cbbCOMPortsRT.Text 'capture text before is erased
        '----- Reload COM cbb ----
        cbbCOMPortsRT.Items.Clear()
        '----- Close and discard current port(so that it does not appear in cbb) ---
        SerialPortRT.Close()
        ' Refreshing drops the connection, so ComConnect is needed afterwards.
        SerialPortRT.Dispose()
        '----- Put in port names that are available to add to cbb -----------------
        For intNdx = 0 To My.Computer.Ports.SerialPortNames.Count - 1 'reload COM cbb based on available ports
            cbbCOMPortsRT.Items.Add(My.Computer.Ports.SerialPortNames(intNdx))
        Next
        '----- Is the original port name stil valid ? -----------------------------
        If strPortNameT <> "" Then cbbCOMPortsRT.Text = strPortNameT
        If cbbCOMPortsRT.Text = "" Then cbbCOMPortsRT.Text = My.Settings.cbbCOMPortRT 'reset to my settings default com port
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        ComConnect() 'attempt to connect to specified COM port for RT, error or already connected please select another
    End Sub

    Public Sub ComConnect()
        lblMessage.Text = ComConnectRT() ' connect to the RT COM port
    End Sub

    ''' <summary>
    ''' Returns a status text. It opens the port only if none is open and the chosen name is in the
    ''' current port list. A failure to open returns at once.
    ''' </summary>
    Public Function ComConnectRT() As String
        Dim strMessage As String
        Dim objException As Exception

        '----- already connected to "Resistance and Temperature" device ----------
        If SerialPortRT.IsOpen Then
            strMessage = SerialPortRT.PortName & " ready."
        ElseIf cbbCOMPortsRT.Text = "" Then
            strMessage = "Resistance/Temp. port not selected."
        ElseIf cbbCOMPortsRT.Items.IndexOf(cbbCOMPortsRT.Text) = -1 Then  'validate that it is a real port name
            strMessage = "Invalid Resistance/Temp. port."
        Else
            '----- In case port is in use by another application ----------------
            Try
                SerialPortRT.PortName = cbbCOMPortsRT.Text ' change COM port
                SerialPortRT.Open() ' open COM port
            Catch objException
                strMessage = SerialPortRT.PortName & " in use by other."
                Return strMessage
            End Try
            ' Old bytes are dropped and both ring indices are reset so samples start at slot 0.
            SerialPortRT.DiscardInBuffer()
            SerialPortRT.DiscardOutBuffer()
            g_intSPndx = 0
            g_intUIndx = 0
            strMessage = SerialPortRT.PortName & " ready."
        End If

        Return strMessage
    End Function

#End Region

    '------------------------------------------------------------------------------
    '======== SERIAL PORT: RECEIVE ================================================
    '------------------------------------------------------------------------------

#Region "SERIAL PORT: RECEIVE"

    Private Sub DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPortRT.DataReceived

        Static datTstamp As Date

        Dim intBytesToRead As Integer
        Dim intBytes As Integer
        Dim intByteCode As Integer
        Dim intNybble As Integer

        ' Static so that a packet split over several DataReceived events keeps its partial fields;
        ' state 0 clears them.
        Static intRtick As Integer
        Static intTtick As Integer
        Static intCurrent As Integer

        Try
            intBytesToRead = SerialPortRT.BytesToRead
        Catch ex As Exception
            ' Happens after the program is closed. The COM port is in the process of closing.
            Exit Sub
        End Try
        For intBytes = 1 To intBytesToRead
            Try
                intByteCode = SerialPortRT.ReadByte()        ' read in RT byte
            Catch ex As Exception
                ' Happens after the program is closed. The COM port is in the process of closing.
                Exit Sub
            End Try
            ' Turns one ASCII hex digit into 0-15. '0'-'9' give 0-9. 'A' (0x41) gives 0x11 - 7 =
            ' 10. 'a' (0x61) gives 0x2A, which the mask below cuts to 10, so either case works.
            ' Other bytes also produce some 0-15 value; only CR, LF and the commas are checked.
            intNybble = intByteCode - &H30
            If intNybble > 9 Then            ' 0x30-0x39 = True hex digits
                intNybble -= &H7             ' 0x3A-0x40 symbols
            End If ' 0x41-0x5A = Case insensitive hex char
            intNybble = intNybble And &HF
            ' Packet layout: CR, LF, 8 hex digits of resistance in milliohms, a comma, 3 hex
            ' digits of temperature in tenths of a degree, and for PIC version 1.3 a comma and one
            ' current digit. Example: CR LF "0001E240,0FD" gives 123456 milliohms (123.456 ohms)
            ' and 253 (25.3 degrees).
            Select Case g_intTstate

                Case 0 'wait for a CR line feed
                    intRtick = 0                                              'init tick fields
                    intTtick = 0
                    intCurrent = 0
                    If intByteCode = Asc(vbCr) Then                          ' check for CR
                        datTstamp = Date.UtcNow
                        g_intTstate += 1
                    End If
                    Continue For

                Case 1 'test if LF
                    If intByteCode = Asc(vbLf) Then g_intTstate += 1 Else g_intTstate = 0
                    Continue For

                Case 2 ' get MSB digit of Resistance 0-7
                    ' Limiting the top digit to 0-7 keeps intRtick non-negative and at most
                    ' &H7FFFFFFF. A digit of 8 times &H10000000 would overflow Integer.
                    intNybble = intNybble And &H7 'MSB digit is 0-7, this insures that.
                    intRtick = intRtick Or (intNybble * &H10000000)
                    g_intTstate += 1
                    Continue For

                Case 3 'get 7 digits of Resistance
                    intRtick = intRtick Or (intNybble * &H1000000)
                    g_intTstate += 1
                    Continue For

                Case 4
                    intRtick = intRtick Or (intNybble * &H100000)
                    g_intTstate += 1
                    Continue For

                Case 5
                    intRtick = intRtick Or (intNybble * &H10000)
                    g_intTstate += 1
                    Continue For

                Case 6
                    intRtick = intRtick Or (intNybble * &H1000)
                    g_intTstate += 1
                    Continue For

                Case 7
                    intRtick = intRtick Or (intNybble * &H100)
                    g_intTstate += 1
                    Continue For

                Case 8
                    intRtick = intRtick Or (intNybble * &H10)
                    g_intTstate += 1
                    Continue For

                Case 9
                    intRtick = intRtick Or (intNybble * &H1)
                    g_intTstate += 1
                    Continue For

                Case 10 ' get first comma
                    If intByteCode = Asc(",") Then g_intTstate += 1 Else g_intTstate = 0
                    Continue For

                Case 11 'get 3 digits of Temperature
                    intTtick = intTtick Or (intNybble * &H100)
                    g_intTstate += 1
                    Continue For

                Case 12
                    intTtick = intTtick Or (intNybble * &H10)
                    g_intTstate += 1
                    Continue For

                Case 13
                    intTtick = intTtick Or (intNybble * &H1)
                    g_intTstate += 1
                    ' A version 1.2 packet ends after the third temperature digit, so this state
                    ' drops through to storing the sample with current 0. Version 1.3 goes on to a
                    ' comma and a current digit.
                    If g_intPICversionIndex = 0 Then
                        intCurrent = 0 'set default, as not used here.
                    Else
                        Continue For
                    End If

                Case 14 ' get second comma
                    If intByteCode = Asc(",") Then g_intTstate += 1 Else g_intTstate = 0
                    Continue For

                Case 15 ' 3rd parm current flag as index in array g_strTestCurrent
                    ' Two bits keep the index inside the four entries of g_strTestCurrent.
                    intCurrent = intNybble And &H3 '2 bits

                Case Else   'Error in state
                    MsgBox("Illegal g_intTstate = " & g_intTstate.ToString)
                    End

            End Select
            ' --- Save values and time stamp in buffer array
            g_intRTGbuffer(g_intSPndx, c_R) = intRtick
            ' Only Case 13 (version 1.2) and Case 15 reach this point; every other state ends with
            ' Continue For.
            g_intRTGbuffer(g_intSPndx, c_T) = intTtick
            g_intRTGbuffer(g_intSPndx, c_G) = intCurrent
            g_dteRTGbuffer(g_intSPndx) = datTstamp
            ' The mask wraps the index only because the length is a power of two: (31 + 1) And 31
            ' = 0.
            g_intSPndx = (g_intSPndx + 1) And c_intRTGbufferLngMask ' wrap at buffer length

            ' The monitor thread ends when it catches up with the write index, so a new one is
            ' started for the next sample. g_blnDie prevents a restart while the form closes.
            If Rmonitor.IsAlive = False And g_blnDie = False Then                'check if thread is alive (not active)
                Rmonitor = New System.Threading.Thread(AddressOf RmonitorTarget) 'recreate thread
                Rmonitor.Start()                    ' start process until no more values to receive
            End If
            blnRTreceive = True 'used by timer1_tick
            ' Back to waiting for CR, so any bytes between a complete packet and the next CR are
            ' skipped.
            g_intTstate = 0 ' wait for start of next packet
        Next
    End Sub

#End Region


    ''' <summary>
    ''' Runs on its own thread and drains the sample ring from g_intUIndx up to g_intSPndx. It
    ''' advances the elapsed time, writes every Nth sample to the log file and passes every Mth
    ''' sample to the UI. Only this thread moves g_intUIndx. The loop body runs at least once, which
    ''' holds because the thread is started only after a sample is stored.
    ''' </summary>
    Public Sub RmonitorTarget()
        Dim datTstamp As Date
        Dim intR As Integer
        Dim intT As Integer
        Dim intG As Integer
        Dim lngTtick As Long
        Dim dblR As Double

        Do

            '========== UPDATE LOGS =============================================================
            '----- get one R,T,G set from buffer -----------------------------------------------
            intR = g_intRTGbuffer(g_intUIndx, c_R)
            intT = g_intRTGbuffer(g_intUIndx, c_T)
            intG = g_intRTGbuffer(g_intUIndx, c_G)
            datTstamp = g_dteRTGbuffer(g_intUIndx)

            '----- Time stamp starts when "START LOGGING" is pressed -----------------------------
            lngTtick = datTstamp.Ticks ' number of 100-nanosec ticks since Jan 1, 0001
            ' The first sample after START LOGGING fixes time zero, so elapsed time counts from
            ' that sample's timestamp, not from the button press.
            If g_blnTimeStampRunning_run = False And g_blnTimeStampRunning_set = True Then
                g_blnTimeStampRunning_run = True
                g_lngTimeStampTick0 = datTstamp.Ticks
            End If
            If g_blnTimeStampRunning_run = True Then
                ' There are 10,000 ticks per millisecond. A sample 2.5 s after time zero is
                ' 25,000,000 ticks, giving 2500.
                g_intElapsedTime = Convert.ToInt32((lngTtick - g_lngTimeStampTick0) \ 10000)
                'limit to 90 min
                If g_intElapsedTime >= c_intElapsedTimeMax Then
                    g_intElapsedTime = c_intElapsedTimeMax
                End If
            End If

            g_intUIndx = (g_intUIndx + 1) And c_intRTGbufferLngMask 'rmonitor increment
            ' Backlog of unread samples. Example: write index 3 and read index 30 give -27,
            ' corrected to 5.
            g_intBIO = g_intSPndx - g_intUIndx 'pointers wrap at buffer length

            'Correct for wrap
            If g_intBIO < 0 Then g_intBIO += c_intRTGbufferLng

            '---------------- Reduce graph reload to reduce the thread buffer pressure -----
            If g_intBIO > (c_intRTGbufferLng \ 2) Then
                ' When more than 16 samples are waiting, the UI update interval steps up one entry
                ' of {1, 2, 5, 10}, stopping at 10, so fewer Invoke calls hold this thread back.
                ' Nothing here steps it back down; ReloadGraphUI resets it from the graph rate box.
                g_intNgraphIndex += 1
                If g_intNgraphIndex >= g_intNgraph.Length Then
                    g_intNgraphIndex = g_intNgraph.Length - 1
                End If
                g_intNreloadGraphUI = g_intNgraph(g_intNgraphIndex)
                g_intNreloadGraph = g_intNreloadGraphUI
            End If

            '----- log reduction by reducing rate of logging and updating ----------------------
            g_intNcounterDisk += 1
            ' One sample in every g_intNreloadDiskUI is written. The interval is reloaded from the
            ' UI value at each write, so a changed combo box takes effect after the current count.
            ' Starting with the counter equal to the interval, as START LOGGING does, writes the
            ' first sample at once.
            If g_intNcounterDisk >= g_intNreloadDisk Then
                g_intNreloadDisk = g_intNreloadDiskUI
                g_intNcounterDisk = 0
                SyncLock g_objLogLock
                    If g_blnLogDisk Then
                        Select Case g_intPICversionIndex
                            Case 0 'original version 1.2 single current
                                ' c_intMaxPos marks a reading with no valid resistance, and the log
                                ' gets c_intMaxResistance in its place. Each line holds the timestamp,
                                ' elapsed ms, ohms and degrees, each followed by the chosen separator
                                ' and a space.
                                If intR = c_intMaxPos Then
                                    g_objFileLogging.WriteLine(datTstamp.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & g_intElapsedTime.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & c_intMaxResistance.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & (intT / 10).ToString)
                                Else
                                    ' Temperature is logged as intT / 10, so 253 gives 25.3.
                                    dblR = intR / 1000 'convert milliohms to ohms
                                    g_objFileLogging.WriteLine(datTstamp.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & g_intElapsedTime.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & dblR.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & (intT / 10).ToString)
                                End If
                            Case 1 'current version 1.3 with 4 current levels
                                '-- Column data =====
                                '1.Disk time string
                                '2.Elapsed time
                                '3.Resistance value
                                '4.Temperature value
                                '5.Test current level as a text (20mA, 2mA, 200uA, 20uA)
                                If intR = c_intMaxPos Then
                                    g_objFileLogging.WriteLine(datTstamp.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & g_intElapsedTime.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & c_intMaxResistance.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & (intT / 10).ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & g_strTestCurrent(intG))
                                Else
                                    dblR = intR / 1000 'convert milliohms to ohms
                                    g_objFileLogging.WriteLine(datTstamp.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & g_intElapsedTime.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & dblR.ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & (intT / 10).ToString & Chr(g_intLoggingSeperator(g_intLoggingSeperatorIndex)) & " " & g_strTestCurrent(intG))
                                End If
                        Case Else ' error
                            g_objFileLogging.WriteLine("Invalid PIC version: " & g_intPICversionIndex.ToString)

                        End Select

                    End If
                End SyncLock
            End If

            '========== UPDATE GRAPHS =============================================================
            '----- Update the UI and Graph  --------------------------------------------------------
            g_intNcounterGraph += 1
            ' This uses the same counting as the disk log, with the graph interval.
            ' g_intNreloadGraph also scales the time prediction in UpdateUIdisplays.
            If g_intNcounterGraph >= g_intNreloadGraph Then
                g_intNreloadGraph = g_intNreloadGraphUI
                g_intNcounterGraph = 0
                UpdateUI(intR, intT, intG, g_intElapsedTime)
            End If
            ' Sleep(0) gives up the rest of the time slice so the serial and UI threads can run
            ' between samples.
            System.Threading.Thread.Sleep(0)
        Loop Until g_intUIndx = g_intSPndx Or g_blnDie
    End Sub

    Public Delegate Sub UpdateUICallback(intR As Integer, intT As Integer, intG As Integer, intElapsedTime As Integer)

    ''' <summary>
    ''' Called from the monitor thread, it re-enters itself on the GUI thread through Invoke. Invoke
    ''' waits until the GUI thread is done, so the monitor thread is held for the whole redraw.
    ''' s_blnBusy is set before the call and cleared on the GUI thread after drawing; while it is
    ''' set, further calls are dropped, not queued.
    ''' </summary>
    Private Sub UpdateUI(intR As Integer, intT As Integer, intG As Integer, intElapsedTime As Integer)
        '"Me" calls the UpdateUI method on the GUI thread.
        Static s_blnBusy As Boolean = False 'used if main thread does not keep up with UpdateUI.Invoke

        If Me.InvokeRequired Then
            If s_blnBusy = False Then
                s_blnBusy = True
                Dim cb As New UpdateUICallback(AddressOf UpdateUI)
                Me.Invoke(cb, intR, intT, intG, intElapsedTime)
            End If
        Else
            UpdateUIdisplays(intR, intT, intG, intElapsedTime)
            UpdateUIgraphs(intR, intT)
            s_blnBusy = False 'released after its all done.
        End If
    End Sub

    ''' <summary>
    ''' Runs on the GUI thread. intR is in milliohms, intT in tenths of a degree and intElapsedTime
    ''' in milliseconds.
    ''' </summary>
    Private Sub UpdateUIdisplays(intR As Integer, intT As Integer, intG As Integer, intElapsedTime As Integer)
        ' THIS METHOD RUNS ON THE GUI THREAD!!!!!
        'This updates the numeric display data.

        Static intBar As Integer = 1    'counts samples without a drop in R
        ' Holds the resistance at the last drop. c_intMaxPos means there is nothing to compare
        ' with yet.
        Static intRprev As Integer = c_intMaxPos 'initialize to MaxPos so that it will start comparing values next time.

        Dim int64Rlayer64 As Int64

        Dim intT10 As Integer
        Dim intT1 As Integer

        Dim intMsToTargetR As Integer
        Dim int64MsToTargetR64 As Int64

        Dim intMs100 As Integer
        Dim intElapsedSeconds As Integer
        Dim intElapsedMinutes As Integer

        Dim int64Rnow64 As Int64


        lblBIO.Text = g_intBIO.ToString
        ' c_Xspan serves here as 1000 ms per second. Example: 83,456 ms gives 83 s and 4 tenths,
        ' then 1 min 23 s, shown as "01:23.4".
        intElapsedSeconds = intElapsedTime \ c_Xspan

        intMs100 = (intElapsedTime - (intElapsedSeconds * c_Xspan)) \ 100 ' convert to 100 milliseconds

        intElapsedMinutes = intElapsedSeconds \ 60

        intElapsedSeconds -= intElapsedMinutes * 60 'adjust remainder 0-59
        lblElapsedTime.Text = String.Format("{0:D2}:{1:D2}.{2:D}", intElapsedMinutes, intElapsedSeconds, intMs100) 'elapsed min:sec


        intT10 = intT \ 10
        intT1 = intT - intT10 * 10
        lblTvalue.Text = intT10.ToString + "." + intT1.ToString

        Select Case g_intPICversionIndex
            Case 0
                lblGvalue.Text = "UNKNOWN"
            Case 1
                lblGvalue.Text = g_strTestCurrent(intG)
            Case Else
                lblGvalue.Text = "BadPICver"
        End Select

        '---------Digital value analysis/UI conversion and CHECKS -------------------
        If intR = c_intMaxPos Then
            intRprev = c_intMaxPos
            lblRvalue.Text = "UNKNOWN"
            'Reset lblTargetOhms when RT value is lost
            lblTargetOhms.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        Else                            ' 0.1% step nominal accuracy value
            lblRvalue.Text = RtoStr(intR)
        End If

        'screens out readings that cannot be compared
        If intR = c_intMaxPos Or intRprev = c_intMaxPos Then 'nonsense values
            intBar = 1
            int64Rlayer64 = 0
            lblRlayer.Text = "UNKNOWN"
            lblTimePredict.Text = "UNKNOWN"
        Else
            '-- zero out Rlayer if negative
            int64Rlayer64 = intRprev - intR
            ' A drop from Rprev to R is treated as a resistance Rlayer added in parallel: Rlayer =
            ' Rprev * R / (Rprev - R). The product is taken in Int64 because two readings can
            ' exceed Integer range. Example: 100,000 to 99,000 milliohms gives 9,900,000
            ' milliohms. The \ 100 makes that 99,000 in the 0.1-ohm units of R64toStr, shown as
            ' "9K9". No drop leaves Rlayer at 0 and counts one more sample in intBar.
            If int64Rlayer64 <= 0 Then
                intBar += 1
                int64Rlayer64 = 0
            Else
                '-- formula in integer math to isolate Rlayer value
                int64Rlayer64 = (CType(intRprev, Int64) * intR) \ int64Rlayer64
                int64Rlayer64 = int64Rlayer64 \ 100
                lblRlayer.Text = R64toStr(int64Rlayer64)
            End If
        End If

        '-- Predict target time, Update when value is lower than target.
        int64Rnow64 = intR \ 100

        ' The target and int64Rnow64 are both in 0.1-ohm units, and the target counts as reached
        ' once the reading falls below it. For an unknown reading int64Rnow64 is large and Rlayer
        ' is 0, so no prediction is made.
        If g_int64Rtarget <= int64Rnow64 Then
            If int64Rlayer64 > 0 Then   'if there is no change then "Rlayer on invert = 0"
                ' This is the number of further layers of size Rlayer needed to fall from Rnow to
                ' the target, with each term truncated. Example: Rlayer 99,000, target 100 and
                ' Rnow 990 give 990 - 100 = 890 layers.
                int64MsToTargetR64 = int64Rlayer64 \ g_int64Rtarget - int64Rlayer64 \ int64Rnow64
                Try
                    ' Each layer took intBar samples, times the graph interval, and each sample
                    ' counts as 100 ms, giving milliseconds. With intBar 1 and interval 1, 890
                    ' layers give 89,000 ms. An Int64 overflow is caught as 0. Results over
                    ' 594,000,000 also become 0, so the conversion to Integer below fits.
                    int64MsToTargetR64 = int64MsToTargetR64 * intBar * g_intNreloadGraph * 100 'operating gain for time
                    If int64MsToTargetR64 > 594000000 Then int64MsToTargetR64 = 0 'out of range
                Catch ex As Exception
                    int64MsToTargetR64 = 0
                End Try
                intBar = 1      ' re-init for next number

                intMsToTargetR = int64MsToTargetR64
                If intMsToTargetR > 0 Then
                    ' The text is elapsed plus remaining time, meaning the elapsed reading at
                    ' which the target is expected. A zero result leaves the previous text in
                    ' place.
                    intElapsedSeconds = (g_intElapsedTime + intMsToTargetR) \ c_Xspan 'convert elapsed time in msec to sec
                    intElapsedMinutes = intElapsedSeconds \ 60
                    intElapsedSeconds -= intElapsedMinutes * 60 'adjust remainder 0-59

                    lblTimePredict.Text = String.Format("{0:D}:{1:D2}", intElapsedMinutes, intElapsedSeconds) ' min:sec

                End If
            End If
        Else
            'reached target R
            lblTargetOhms.ForeColor = Color.Red
            ' TargetReached latches until the next START LOGGING.
            TargetReached()
            intBar = 1
        End If

        ' Rprev moves only on a drop or after an unknown reading, so samples without a drop are
        ' all measured against the same start, and intBar counts them.
        If int64Rlayer64 > 0 Or intRprev = c_intMaxPos Then intRprev = intR 'keep previous value while R does not drop

    End Sub

#Region "NUMBER-to-STRING"

    ''' <summary>
    ''' Input is in milliohms. Below 1,000,000 milliohms the value shows as ohms with "R" as the
    ''' decimal point; from there up it shows as kilohms with "K". Trailing zeros are dropped.
    ''' 123,456 gives "123R456". 12,345,678 gives "12K345", with the last three digits discarded.
    ''' 12,500,000 gives "12K5". Readings of 1,000,000,000 milliohms or more reach Case Else, which
    ''' shows a message and ends the program.
    ''' </summary>
    Public Function RtoStr(ByVal intR As Integer) As String
        'turn the resistance value (milliohms) into a string for the UI
        'This will display the first 3 digits which is 0.1% accurate

        Dim intFrac As Integer
        Dim intKiloOhms As Integer
        Dim intOhms As Integer

        intFrac = intR Mod c_Xspan
        intR \= c_Xspan
        intKiloOhms = intR \ c_Xspan
        intOhms = intR - (intKiloOhms * c_Xspan) 'get 3 digits

        Select Case intKiloOhms
            Case 0 ' 1-1000 Ohms
                Select Case intFrac
                    Case 0
                        Return intOhms.ToString + "R"
                    Case 1 To 9 'add 2 decimal places
                        Return intOhms.ToString + "R" + "00" + intFrac.ToString
                    Case 10 To 99
                        If intFrac Mod 10 = 0 Then
                            Return intOhms.ToString + "R" + "0" + (intFrac \ 10).ToString
                        Else
                            Return intOhms.ToString + "R" + "0" + intFrac.ToString
                        End If
                    Case 100 To 999
                        If intFrac Mod 100 = 0 Then
                            Return intOhms.ToString + "R" + (intFrac \ 100).ToString
                        ElseIf intFrac Mod 10 = 0 Then
                            Return intOhms.ToString + "R" + (intFrac \ 10).ToString
                        Else
                            Return intOhms.ToString + "R" + intFrac.ToString
                        End If
                    Case Else
                        MsgBox("Function RtoStr" & vbCrLf & "Invalid intMilliOhms case = " + intFrac.ToString)
                        End
                End Select
            Case 1 To 999
                Select Case intOhms
                    Case 0
                        Return intKiloOhms.ToString + "K"
                    Case 1 To 9 'add 2 decimal places
                        Return intKiloOhms.ToString + "K" + "00" + intOhms.ToString
                    Case 10 To 99
                        If intOhms Mod 10 = 0 Then
                            Return intKiloOhms.ToString + "K" + "0" + (intOhms \ 10).ToString
                        Else
                            Return intKiloOhms.ToString + "K" + "0" + intOhms.ToString
                        End If
                    Case 100 To 999
                        If intOhms Mod 100 = 0 Then
                            Return intKiloOhms.ToString + "K" + (intOhms \ 100).ToString
                        ElseIf intOhms Mod 10 = 0 Then
                            Return intKiloOhms.ToString + "K" + (intOhms \ 10).ToString
                        Else
                            Return intKiloOhms.ToString + "K" + intOhms.ToString
                        End If
                    Case Else
                        MsgBox("Function RtoStr" & vbCrLf & "Invalid int64UnitOhms case = " + intOhms.ToString)
                        End
                End Select

            Case Else
                MsgBox("Function RtoStr" & vbCrLf & "Invalid int64KiloOhms case = " + intKiloOhms.ToString)
                End
        End Select
    End Function

    ''' <summary>
    ''' Input is in 0.1-ohm units, and the tenths are dropped first. Example: 12,345,670 gives
    ''' 1,234,567 ohms, shown as "1M234", and 1000 gives "100R". From 1,000,000,000 ohms on it
    ''' returns "&gt;= 1 Gig".
    ''' </summary>
    Public Function R64toStr(ByVal int64R As Int64) As String
        'The display should be accurate to 1% of the value
        'Input is in 0.1 units

        Dim intFrac As Integer
        Dim int64KiloOhms As Int64
        Dim int64MegaOhms As Int64

        int64R \= 10
        'proceed to convert scaling
        int64KiloOhms = int64R \ 1000
        int64MegaOhms = int64R \ 1000000
        Select Case int64MegaOhms
            Case 0 't0 .999 megaohms
                'break into 3 decimal places
                Select Case int64KiloOhms
                    Case 0
                        Return int64R.ToString + "R"
                    Case 1 To 999
                        intFrac = Convert.ToInt32(int64R Mod 1000)
                        Select Case intFrac
                            Case 0
                                Return int64KiloOhms.ToString + "K"
                            Case 1 To 9 'add 2 decimal places
                                Return int64KiloOhms.ToString + "K" + "00" + intFrac.ToString
                            Case 10 To 99
                                If intFrac Mod 10 = 0 Then
                                    Return int64KiloOhms.ToString + "K" + "0" + (intFrac \ 10).ToString
                                Else
                                    Return int64KiloOhms.ToString + "K" + "0" + intFrac.ToString
                                End If
                            Case 100 To 999
                                If intFrac Mod 100 = 0 Then
                                    Return int64KiloOhms.ToString + "K" + (intFrac \ 100).ToString
                                ElseIf intFrac Mod 10 = 0 Then
                                    Return int64KiloOhms.ToString + "K" + (intFrac \ 10).ToString
                                Else
                                    Return int64KiloOhms.ToString + "K" + intFrac.ToString
                                End If
                            Case Else
                                MsgBox("Function R64toStr Case int64KiloOhms" & vbCrLf & "Invalid intLSD case = " + intFrac.ToString)
                                End
                        End Select
                    Case Else
                        MsgBox("Function R64toStr" & vbCrLf & "Invalid int64KiloOhms case = " + int64KiloOhms.ToString)
                        End
                End Select

            Case 1 To 999
                ' The remainder below one megohm is cut to whole kilohms so it fits in an Integer
                ' as three digits.
                intFrac = Convert.ToInt32(int64R Mod 1000000) \ 1000 'to fit into an integer
                Select Case intFrac
                    Case 0
                        Return int64MegaOhms.ToString + "M"
                    Case 1 To 9 'add 2 decimal places
                        Return int64MegaOhms.ToString + "M" + "00" + intFrac.ToString
                    Case 10 To 99
                        If intFrac Mod 10 = 0 Then
                            Return int64MegaOhms.ToString + "M" + "0" + (intFrac \ 10).ToString
                        Else
                            Return int64MegaOhms.ToString + "M" + "0" + intFrac.ToString
                        End If
                    Case 100 To 999
                        If intFrac Mod 100 = 0 Then
                            Return int64MegaOhms.ToString + "M" + (intFrac \ 100).ToString
                        ElseIf intFrac Mod 10 = 0 Then
                            Return int64MegaOhms.ToString + "M" + (intFrac \ 10).ToString
                        Else
                            Return int64MegaOhms.ToString + "M" + intFrac.ToString
                        End If
                    Case Else
                        MsgBox("Function R64toStr Case int64MegOhms" & vbCrLf & "Invalid intLSD case = " + intFrac.ToString)
                        End
                End Select

            Case Else
                Return ">= 1 Gig"

        End Select
    End Function

#End Region

#Region "GRAPHING CODE"
    ''' <summary>
    ''' While g_blnLogGrph is set, each call redraws the whole graph. It clears the area, draws the
    ''' scale ticks and stores the new sample, then draws both traces across up to 999 pixels.
    ''' </summary>
    Private Sub UpdateUIgraphs(intR As Integer, intT As Integer)
        Dim intNx As Integer
        Dim intNdx As Integer
        Dim x0 As Integer
        Dim x1 As Integer
        Dim y0 As Integer
        Dim y1 As Integer

        If g_blnLogGrph Then
            objGraph.Clear(Color.White)
            'scale ticks on both sides of the display
            For intNx = 0 To 400 Step 25
                ' Red temperature ticks go at the right edge every 25 degrees over 0-400. Blue
                ' resistance ticks go at the left edge, one per decade.
                y0 = (c_Yspan * intNx) \ 400
                objGraph.DrawLine(objPenT, 1008, y0, 1011, y0)
            Next
            For intNx = 0 To 6 Step 1
                y0 = (c_Yspan * intNx) \ 6
                objGraph.DrawLine(objPenR, 0, y0, 3, y0)
            Next
        End If

        System.Threading.Thread.Sleep(0)

        '========== UPDATE DISPLAY =========================================================
        If g_blnLogGrph Then
            g_intGbuffer(g_intGinsert, 0) = intR
            g_intGbuffer(g_intGinsert, 1) = intT
            ' Up to 1000 stored points each get their own segment. Beyond that, 999 segments are
            ' drawn between evenly spaced samples. Example: with g_intGinsert at 2000, segment k
            ' runs from sample k*2000\999 to (k+1)*2000\999.
            If g_intGinsert < c_Xspan Then intNx = g_intGinsert Else intNx = 999
            ' With only the first sample there is no segment, so a single point is drawn at x 8.
            If intNx = 0 Then
                y0 = YlogR(intR)
                objGraph.DrawLine(Pens.Blue, 8, y0, 8, y0)
                y0 = YlinT(intT)
                objGraph.DrawLine(Pens.Red, 8, y0, 8, y0)
            Else
                For intNdx = 0 To intNx - 1
                    y0 = YlogR(g_intGbuffer(((intNdx + 0) * g_intGinsert) \ intNx, c_R))
                    y1 = YlogR(g_intGbuffer(((intNdx + 1) * g_intGinsert) \ intNx, c_R))
                    ' The 8-pixel offset keeps the traces clear of the resistance ticks at x 0-3.
                    x0 = ((intNdx + 0) * 999) \ intNx
                    x1 = ((intNdx + 1) * 999) \ intNx
                    objGraph.DrawLine(Pens.Blue, x0 + 8, y0, x1 + 8, y1)

                    y0 = YlinT(g_intGbuffer(((intNdx + 0) * g_intGinsert) \ intNx, c_T))
                    y1 = YlinT(g_intGbuffer(((intNdx + 1) * g_intGinsert) \ intNx, c_T))
                    x0 = ((intNdx + 0) * 999) \ intNx
                    x1 = ((intNdx + 1) * 999) \ intNx
                    objGraph.DrawLine(Pens.Red, x0 + 8, y0, x1 + 8, y1)

                    System.Threading.Thread.Sleep(0)
                Next
            End If
            ' Once 3600 samples are stored, the newest keeps replacing the last slot, so the graph
            ' no longer advances in time.
            If g_intGinsert = (c_GbufferLng - 1) Then
                'buffer full: keep writing into the last slot
            Else
                g_intGinsert += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The top of the graph is 200,000,000 milliohms (200 kilohms) and the bottom is 200 milliohms;
    ''' values outside that range are clamped. Example: 200,000 milliohms is 3 decades down, and
    ''' 477*3/6 = 238.5, which CInt rounds to 238. A zero reading gives infinity and is clamped to
    ''' the bottom.
    ''' </summary>
    Public Function YlogR(ByVal intR As Integer) As Integer
        'logarithmic Y position of the resistance, 6 decades over the display height
        Dim dblY As Double

        dblY = -Math.Log10(intR / (2000000 * 100))
        If dblY < 0 Then dblY = 0
        If dblY > 6 Then dblY = 6
        Return CInt((c_Yspan * dblY) / 6)
    End Function

    ''' <summary>
    ''' Full scale is 4000 tenths, or 400.0 degrees; higher values are clamped to the top. Y grows
    ''' downward, hence the subtraction. Example: 253 gives 253*477\4000 = 30, drawn at y 447.
    ''' </summary>
    Public Function YlinT(ByVal intT As Integer) As Integer
        'linear Y position of the temperature
        Dim intY As Integer

        intY = (intT * c_Yspan) \ 4000
        If intY > c_Yspan Then intY = c_Yspan
        Return c_Yspan - intY
    End Function

#End Region

    '------------------------------------------------------------------------------
    '======== CONDITIONED BUFFER LOGGING ==========================================
    '------------------------------------------------------------------------------

#Region "LOGGING TO DISK CODE"

    Private Sub btnLogFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogFileName.Click
        EnterLoggingFileName()
    End Sub

    Private Sub EnterLoggingFileName()
        'ENTER LOGGING FILE NAME
        'Call the "Save File Dialog" allowing the user to enter a file name 
        If sfdFileName.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        g_strFileLogging = sfdFileName.FileName ' save user input of file name in a String variable
        Me.Text = g_strMeText + " | " + g_strFileLogging 'add to FORM Title
    End Sub

    ''' <summary>
    ''' This button has three states. With no open file, it asks for a name if needed, creates the
    ''' file, resets time and graph, and starts both logs. The file replaces any existing one, and
    ''' the dialog has OverwritePrompt off. With a file open, it toggles between HALT and CONTINUE.
    ''' A halt stops only disk writes; the graph and the elapsed time go on.
    ''' </summary>
    Private Sub btnStartLogging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartLogging.Click
        '--- Start to file ---
        If g_objFileLogging IsNot Nothing Then
            If g_blnLogDisk Then ' Stop logging when HALT LOGGING button has been touched
                g_blnLogDisk = False
                btnStartLogging.Text = "CONTINUE" & vbCrLf & "LOGGING"
                btnStartLogging.ForeColor = Color.Green
            Else
                g_blnLogGrph = True
                g_blnLogDisk = True
                btnStartLogging.Text = "HALT" & vbCrLf & "LOGGING"
                btnStartLogging.ForeColor = Color.Firebrick
            End If
        Else
            If g_strFileLogging = "" Then
                EnterLoggingFileName()
                If g_strFileLogging = "" Then Exit Sub  'They failed to enter a file name after going after it
            End If

            '--- Start Logging ---
            g_objFileLogging = New System.IO.StreamWriter(g_strFileLogging, False) 'Creates the log file
            '-- RmonitorTarget can then write to the file --

            g_intGinsert = 0
            ' The writer exists from here on. g_blnLogDisk is only set after this point because
            ' the monitor thread writes to g_objFileLogging whenever that flag is set.
            g_intElapsedTime = 0
            ReloadDiskUI()
            ReloadGraphUI()

            g_intNreloadDisk = g_intNreloadDiskUI
            ' Counters start at their intervals so the first sample after the start is both logged
            ' and drawn.
            g_intNcounterDisk = g_intNreloadDisk
            g_intNreloadGraph = g_intNreloadGraphUI
            g_intNcounterGraph = g_intNreloadGraph

            '-- Logging Flags --
            g_blnLogDisk = True
            g_blnLogGrph = True

            'change the button text and color to a warning color
            btnStartLogging.Text = "HALT" & vbCrLf & "LOGGING"
            btnStartLogging.ForeColor = Color.Firebrick

            'Start the time stamp.
            g_blnTimeStampRunning_run = False
            ' _run False with _set True makes the monitor thread take the next sample's timestamp
            ' as time zero.
            g_blnTimeStampRunning_set = True

            ' The file name cannot change while the file is open; STOP LOGGING enables the button
            ' again.
            btnLogFileName.Enabled = False

            TargetReachedReset()
        End If
    End Sub

    Private Sub btnStopLogging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopLogging.Click

        ' ===== must stop all logging processes before file can be closed ===================
        g_blnLogDisk = False
        g_blnLogGrph = False
        g_blnTimeStampRunning_run = False
        g_blnTimeStampRunning_set = False

        '--- Close Logging file ---
        SyncLock g_objLogLock
            If g_objFileLogging IsNot Nothing Then
                ' The writer is set to Nothing so the next START LOGGING creates a new file rather
                ' than resuming this one.
                g_objFileLogging.Close()
                g_objFileLogging.Dispose()
                g_objFileLogging = Nothing
            End If
        End SyncLock

        btnStartLogging.Text = "START" & vbCrLf & "LOGGING"
        btnStartLogging.ForeColor = Color.Green

        btnLogFileName.Enabled = True

    End Sub

    ''' <summary>
    ''' Restarts the graph from an empty buffer and turns graphing on even with no log file. The
    ''' elapsed time and the file are left alone.
    ''' </summary>
    Private Sub btnResetGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetGraph.Click
        '-- reset everything, even if not logging or graphing --
        g_intGinsert = 0
        ReloadGraphUI()
        g_intNreloadGraph = g_intNreloadGraphUI
        g_intNcounterGraph = g_intNreloadGraph
        g_blnLogGrph = True
    End Sub

    '------------------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Timer1 ticks every 500 ms. If no complete packet came in since the last tick, the parser
        ' is reset to wait for CR so a half-received packet is not continued.
        If blnRTreceive Then 'set in DataReceived when a packet arrives
            blnRTreceive = False  'reset now that data has been received
        Else
            'if the r-t-g state does not return to zero per time sequence
            g_intTstate = 0
            lblRvalue.Text = "NoRECEIVE"
            lblTvalue.Text = "NoRECEIVE"
            lblGvalue.Text = "NoRECEIVE"
        End If
    End Sub
#End Region

#Region "COMBO BOX VALUES"
    Private Sub cbbReloadDisk_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbReloadDisk.SelectedIndexChanged
        ReloadDiskUI()
    End Sub
    ''' <summary>
    ''' SelectedIndex is -1 when no item is selected, so the first table entry is used. The other
    ''' combo box handlers below follow the same rule.
    ''' </summary>
    Private Sub ReloadDiskUI()
        g_intNdiskIndex = cbbReloadDisk.SelectedIndex 'times
        If g_intNdiskIndex < 0 Then g_intNdiskIndex = 0
        cbbReloadDisk.Text = g_intNdisk(g_intNdiskIndex).ToString
        g_intNreloadDiskUI = g_intNdisk(g_intNdiskIndex)
    End Sub

    Private Sub cbbReloadGraph_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbReloadGraph.SelectedIndexChanged
        ReloadGraphUI()
    End Sub
    Private Sub ReloadGraphUI()
        g_intNgraphIndex = cbbReloadGraph.SelectedIndex 'times
        If g_intNgraphIndex < 0 Then g_intNgraphIndex = 0
        cbbReloadGraph.Text = g_intNgraph(g_intNgraphIndex).ToString
        g_intNreloadGraphUI = g_intNgraph(g_intNgraphIndex)
    End Sub

    Private Sub cbbPICversion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPICversion.SelectedIndexChanged
        PICversion()
    End Sub
    Private Sub PICversion()
        g_intPICversionIndex = cbbPICversion.SelectedIndex
        If g_intPICversionIndex < 0 Then g_intPICversionIndex = 0
        cbbPICversion.Text = g_strPICversion(g_intPICversionIndex)
    End Sub

    Private Sub cbbLoggingSeperator_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbLoggingSeperator.SelectedIndexChanged
        LoggingSeperator()
    End Sub
    Private Sub LoggingSeperator()
        g_intLoggingSeperatorIndex = cbbLoggingSeperator.SelectedIndex
        If g_intLoggingSeperatorIndex < 0 Then g_intLoggingSeperatorIndex = 0
        cbbLoggingSeperator.Text = g_strLoggingSeperator(g_intLoggingSeperatorIndex)
    End Sub
#End Region

    ''' <summary>
    ''' Accepts whole ohms from 1 to 200,000 and stores them times 10. CLng rounds, so "12.6"
    ''' becomes 13 ohms, or 130 units. Text that is not a number leaves the target unchanged. The
    ''' box is then rewritten in R64toStr form such as "1K5", which does not parse back, so pressing
    ''' SET again without retyping keeps the current target.
    ''' </summary>
    Private Sub btnTargetOhmsChange_Click(sender As Object, e As EventArgs) Handles btnTargetOhmsChange.Click
        Dim dblRtarget As Double
        Dim int64RtargetOhms64 As Int64 'Ohms for display for the user

        'Target is limited to 1 ohm thru 200Kohms
        Try
            dblRtarget = CType(txtTargetOhms.Text, Double)
            int64RtargetOhms64 = CLng(dblRtarget)
            If int64RtargetOhms64 < 1 Then int64RtargetOhms64 = 1 '1 ohm
            If int64RtargetOhms64 > 200000 Then int64RtargetOhms64 = 200000 ' 200Kohms
            g_int64Rtarget = int64RtargetOhms64 * 10  '10 units per actual ohm
        Catch ex As Exception
        End Try

        txtTargetOhms.Text = R64toStr(g_int64Rtarget)

    End Sub

    Public Sub TargetReachedReset()
        g_blnUSERtargetReached = False
    End Sub

    ''' <summary>
    ''' Latches until TargetReachedReset, which only START LOGGING calls.
    ''' </summary>
    Public Sub TargetReached()
        If g_blnUSERtargetReached Then Exit Sub
        g_blnUSERtargetReached = True
    End Sub

End Class
