''' <summary>
''' The main window: the File and System menus, the Configuration, Charts and Terminal tabs and the
''' status row with the link indicator and the bar graphs. Comms raises its events on the reading
''' thread, so each handler hands its work to the UI thread with BeginInvoke.
''' </summary>
Public Class FormMain
    ''' <summary>
    ''' Holds the state that ShowConnectionStatus last saw, so that the popup appears only on a
    ''' change. It starts False, so a first call while disconnected shows no popup.
    ''' </summary>
    Private wasConnected As Boolean = False
    ''' <summary>
    ''' Name of the chart group being plotted. It is Nothing until a group is picked, and
    ''' ShowChartGroups sets it back to Nothing; while it is Nothing, ProcessMessage adds no samples
    ''' and Charting1_ResetChart does nothing.
    ''' </summary>
    Private chartGroup As String = Nothing
    ''' <summary>
    ''' When False, ProcessMessage adds no chart samples; Charting1_StreamingChanged sets it.
    ''' </summary>
    Private streaming As Boolean = True

    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Major 1, minor 2 with beta set gives "Priletor 1.2 beta"; FormAbout shows the same
        ' title.
        aboutTitle = "Priletor " & guiversion.major & "." & guiversion.minor & If(guiversion.beta, " beta", "")
        Text = aboutTitle
        ' Load runs once the window handle exists, which the handlers' BeginInvoke calls need;
        ' FormMain_FormClosed removes the same three handlers.
        AddHandler Comms.MsgAvailable, AddressOf Comms_MsgAvailable
        AddHandler Comms.MsgText, AddressOf Comms_MsgText
        AddHandler Comms.UpdateConnectionStatus, AddressOf Comms_UpdateConnectionStatus

        ' The parameter and bar definitions must exist before the lists and the status row are
        ' filled below.
        DefineParameters_default()
        DefineBarGraphs_default()
        ' Parameter gets 72% and Value 28% of the list's width, each less 3 pixels, with integer
        ' division: a width of 400 gives 285 and 109.
        Dim width As Integer = Configuration1.LVParameters.ClientSize.Width
        Configuration1.LVParameterGroup.Columns.Add("Group", Configuration1.LVParameterGroup.ClientSize.Width - 3)
        Configuration1.LVParameters.Columns.Add("Parameter", width * 72 \ 100 - 3)
        Configuration1.LVParameters.Columns.Add("Value", width * 28 \ 100 - 3)
        For Each group As String In parameterSetOrder
            Configuration1.LVParameterGroup.Items.Add(group)
        Next
        ' The nudge buttons stay off until Configuration1_SelectedItemChanged finds a CONFIG
        ' parameter selected.
        Configuration1.EnableNudgeButtons(False)
        ' Each bar's settings are copied into its control. BarValue starts at minValue, so a bar
        ' reads as its minimum until a frame carries its parameter.
        For Each bar As BarGraphStructure In barGraphArray
            bar.controlHandle.Parameter = bar.parameterText
            bar.controlHandle.Units = bar.units
            bar.controlHandle.Formatting = bar.formatting
            bar.controlHandle.MinValue = bar.minValue
            bar.controlHandle.MaxValue = bar.maxValue
            bar.controlHandle.LowerThreshold = bar.lowerThreshold
            bar.controlHandle.UpperThreshold = bar.upperThreshold
            bar.controlHandle.LowerColour = bar.lowerColour
            bar.controlHandle.MiddleColour = bar.middleColour
            bar.controlHandle.UpperColour = bar.upperColour
            bar.controlHandle.LeftMargin = bar.leftBarMargin
            bar.controlHandle.RightMargin = bar.rightBarMargin
            bar.controlHandle.Width = bar.width
            bar.controlHandle.BarValue = bar.minValue
            StatusRow.Controls.Add(bar.controlHandle)
        Next

        Charting1.LVChartGroup.Columns.Add("Chart", Charting1.LVChartGroup.ClientSize.Width - 3)
        ' At load, the chart sets come from whatever hwdetails holds; ProcessMessage defines them
        ' again when a board revision frame arrives.
        DefineChartSets(hwdetails.hwType, hwdetails.commsRev)
        ShowChartGroups()
        Charting1.DUDRate.SelectedIndex = Charting1.DUDRate.Items.IndexOf("1")
        ' wasConnected is still False here, so a popup appears only if the link is already up.
        ShowConnectionStatus()
    End Sub

    Private Sub FormMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Without this, Comms would keep calling BeginInvoke on a closed form.
        RemoveHandler Comms.MsgAvailable, AddressOf Comms_MsgAvailable
        RemoveHandler Comms.MsgText, AddressOf Comms_MsgText
        RemoveHandler Comms.UpdateConnectionStatus, AddressOf Comms_UpdateConnectionStatus
    End Sub

#Region "Comms events"
    Private Sub Comms_MsgAvailable(ByVal msg() As Byte)
        ' Runs on the reading thread; BeginInvoke queues ProcessMessage on the UI thread and
        ' returns at once. Wrapping msg in an Object array makes the whole byte array
        ' ProcessMessage's one argument.
        BeginInvoke(New Action(Of Byte())(AddressOf ProcessMessage), New Object() {msg})
    End Sub

    Private Sub Comms_MsgText(ByVal text As String)
        BeginInvoke(New Action(Of String)(AddressOf AppendTerminal), text)
    End Sub

    Private Sub Comms_UpdateConnectionStatus()
        BeginInvoke(New MethodInvoker(AddressOf ShowConnectionStatus))
    End Sub

    Private Sub AppendTerminal(ByVal text As String)
        Terminal1.AppendText = text
    End Sub

    ''' <summary>
    ''' The link indicator shows the chosen link, green while connected; a popup tells when the
    ''' link connects or drops.
    ''' </summary>
    Private Sub ShowConnectionStatus()
        ' Type 1 is Bluetooth, type 2 is serial with its port name, CONN_WIFI is Wi-Fi, and any
        ' other value shows "Off".
        Select Case ConnectionType
            Case 1
                LinkIndicator.InfoText = "Bluetooth"
            Case 2
                LinkIndicator.InfoText = "Serial " & SerialPortName
            Case CONN_WIFI
                LinkIndicator.InfoText = "Wi-Fi"
            Case Else
                LinkIndicator.InfoText = "Off"
        End Select
        LinkIndicator.InfoTextBackgroundColour = If(ConnectionState, colours.green, colours.grey)
        ' The popup shows only on a change: repeated status events while connected show nothing
        ' after the first "Connected".
        If ConnectionState <> wasConnected Then
            wasConnected = ConnectionState
            ShowPopup(Me, If(ConnectionState, "Connected", "Disconnected"))
        End If
    End Sub

    ''' <summary>
    ''' One frame from the device, on the UI thread: the board revision, then each parameter, bar
    ''' graph and chart trace that the frame's attribute carries.
    ''' </summary>
    Private Sub ProcessMessage(ByVal msg() As Byte)
        ' An empty frame is dropped, since every step below reads msg(0).
        If msg.Length = 0 Then Exit Sub
        Dim value As Double
        ' A board revision frame needs at least 6 bytes because bytes 2 to 5 are read. Redefining
        ' the chart sets calls ShowChartGroups, which clears chartGroup, so plotting stops until a
        ' group is picked again.
        If msg(0) = ATTRIB_BOARDREV And msg.Length >= 6 Then
            hwdetails.hwType = msg(2)
            hwdetails.fwMajor = msg(3)
            hwdetails.fwMinor = msg(4)
            hwdetails.commsRev = msg(5)
            DefineChartSets(hwdetails.hwType, hwdetails.commsRev)
            ShowChartGroups()
        End If

        ' Looping over a copy of the keys lets the loop write entries back into parameterArray.
        For Each key As String In parameterArray.Keys.ToArray()
            If GetValueWithChecks(msg, key, value) Then
                Dim parameter As ParameterStructure = parameterArray(key)
                ' The entry is changed on a local and stored back under its key, so the stored
                ' value changes even if the structure is copied on read.
                parameter.value = value
                parameterArray(key) = parameter
            End If
            Dim text As String = Nothing
            ' Only rows of the group now listed exist, so only their Value cells are updated.
            If GetFormattedValueWithChecks(msg, key, text) Then
                For Each item As ListViewItem In Configuration1.LVParameters.Items
                    If item.Text = key Then item.SubItems(1).Text = text
                Next
            End If
        Next

        For Each bar As BarGraphStructure In barGraphArray
            If GetValueWithChecks(msg, bar.parameterName, value) Then bar.controlHandle.BarValue = CSng(value)
        Next

        ' A sample is added only while streaming, with a group selected, and when the frame's
        ' first byte equals that group's attribute. The name at index k goes to slot
        ' chartSetMap(group)(k); for example, Servos "Camera Roll" at k=4 goes to slot 6.
        If streaming And chartGroup IsNot Nothing Then
            If msg(0) = chartSetAttribs(chartGroup) Then
                Dim names As String() = chartSetParameters(chartGroup)
                For k As Integer = 0 To names.Length - 1
                    If GetValueWithChecks(msg, names(k), value) Then
                        Charting1.SmartChart1.Chart1.AddSample(chartSetMap(chartGroup)(k), value)
                    End If
                Next
            End If
        End If
    End Sub
#End Region

#Region "Menus"
    Private Sub MenuAbout_Click(sender As Object, e As EventArgs) Handles MenuAbout.Click
        ' The open About window is reused; a new one is made only after the old one is disposed,
        ' which closing does.
        If Not IsNotDisposed(aboutForm) Then aboutForm = New FormAbout
        aboutForm.Show()
        aboutForm.Activate()
    End Sub

    Private Sub MenuExit_Click(sender As Object, e As EventArgs) Handles MenuExit.Click
        Close()
    End Sub

    Private Sub MenuSerialPort_Click(sender As Object, e As EventArgs) Handles MenuSerialPort.Click
        ComSelect()
    End Sub

    Private Sub MenuBluetooth_Click(sender As Object, e As EventArgs) Handles MenuBluetooth.Click
        BluetoothSelect()
    End Sub

    Private Sub MenuWifi_Click(sender As Object, e As EventArgs) Handles MenuWifi.Click
        ' This only records the choice and refreshes the indicator; Connect does the connecting.
        ConnectionType = CONN_WIFI
        ShowConnectionStatus()
    End Sub

    Private Sub MenuConnect_Click(sender As Object, e As EventArgs) Handles MenuConnect.Click
        Connect()
    End Sub

    Private Sub MenuDisconnect_Click(sender As Object, e As EventArgs) Handles MenuDisconnect.Click
        Disconnect()
    End Sub

    Private Sub MenuUpdateFirmware_Click(sender As Object, e As EventArgs) Handles MenuUpdateFirmware.Click
        SelectAndUpdateFirmware(FW_TARGET_FLASH)
    End Sub

    Private Sub MenuCopyFirmware_Click(sender As Object, e As EventArgs) Handles MenuCopyFirmware.Click
        SelectAndUpdateFirmware(FW_TARGET_SDCARD)
    End Sub
#End Region

#Region "Firmware"
    Private Sub SelectAndUpdateFirmware(ByVal target As Integer)
        If Not ConnectionState Then
            MsgBox("Connect to the device first.", MsgBoxStyle.OkOnly, "Firmware")
            Exit Sub
        End If
        Using dialog As New OpenFileDialog
            dialog.Filter = "Firmware (*.bin)|*.bin|All files (*.*)|*.*"
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The whole file is read into memory and sent on the UI thread; ProgressFlash.Refresh
            ' repaints the bar between chunks. A result of Nothing means success.
            Dim failure As String = UpdateFirmware(IO.File.ReadAllBytes(dialog.FileName), target)
            If failure Is Nothing Then
                ShowPopup(Me, "Firmware sent", 3000)
            Else
                MsgBox(failure, MsgBoxStyle.Exclamation, "Firmware")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Runs the boot loader sequence: the bootstrap command, then the download command, the image
    ''' in 64-byte chunks each followed by a status query, and the reset. Returns Nothing when done,
    ''' or a message naming the step that failed.
    ''' </summary>
    Friend Function UpdateFirmware(ByVal image() As Byte, ByVal target As Integer) As String
        ' The bootstrap command goes out while BootstrapMode is still False; BootstrapMode is set
        ' only after the 200 ms pause.
        SendPacket(New Byte() {ATTRIB_FLASH, 1, FLASH_BOOTSTRAP_CONTROLLER})
        Threading.Thread.Sleep(200)
        BootstrapMode = True
        ProgressFlash.Value = 0
        ProgressFlash.Visible = True
        ' Finally clears BootstrapMode and hides the bar on every exit: success, an early Return
        ' with a message, or an exception.
        Try
            ' The ping's answer is taken by the reading thread's pending read, which frees it.
            SendPing()
            Threading.Thread.Sleep(100)
            Dim started As Boolean
            Dim command As Byte
            ' The flash target downloads to hwdetails.fwAddress and sends chunks with
            ' COMMAND_SEND_DATA; any other target passes only the size and uses COMMAND_SEND_FILE.
            If target = FW_TARGET_FLASH Then
                started = Download(hwdetails.fwAddress, CUInt(image.Length))
                command = COMMAND_SEND_DATA
            Else
                started = DownloadFile(CUInt(image.Length))
                command = COMMAND_SEND_FILE
            End If
            If Not started Then Return "Download: no acknowledge"
            ' A 150-byte image goes as chunks at 0, 64 and 128 of 64, 64 and 22 bytes, and
            ' progress reads 42, 85 and 100. The Long in 100L keeps the product from overflowing
            ' on images over about 21 MB. An empty image sends no chunks and goes straight to the
            ' reset.
            For pos As Integer = 0 To image.Length - 1 Step 64
                Dim chunk(Math.Min(64, image.Length - pos) - 1) As Byte
                Array.Copy(image, pos, chunk, 0, chunk.Length)
                ' Each chunk is uploaded and then its status is queried. Any failure returns with
                ' the chunk's start byte, before the reset is sent.
                If Not UploadPacket(command, chunk) Then Return "Send data at byte " & pos & ": no acknowledge"
                Dim status As Byte
                If Not GetStatus(status) Then Return "Status at byte " & pos & ": no answer"
                If status <> COMMAND_RET_SUCCESS Then Return "Send data at byte " & pos & ": status " & status
                ProgressFlash.Value = CInt(100L * (pos + chunk.Length) \ image.Length)
                ProgressFlash.Refresh()
            Next
            SendReset()
            Return Nothing
        Finally
            BootstrapMode = False
            ProgressFlash.Visible = False
        End Try
    End Function
#End Region

#Region "Charts"
    Private Sub ShowChartGroups()
        ' Groups are listed in the collection's key order. Clearing the chart and chartGroup keeps
        ' a group from the old sets from being plotted.
        Charting1.LVChartGroup.Items.Clear()
        For Each group As String In chartSetParameters.Keys
            Charting1.LVChartGroup.Items.Add(group)
        Next
        ClearChart()
        chartGroup = Nothing
    End Sub

    Private Sub ClearChart()
        Dim chart As ChartPlot = Charting1.SmartChart1.Chart1
        ' Every one of the SLOTS slots loses its name and display, not just the slots the last
        ' group used.
        For i As Integer = 0 To ChartPlot.SLOTS - 1
            chart.TraceName(i) = Nothing
            chart.Display(i) = False
        Next
        chart.Clear()
    End Sub

    ''' <summary>
    ''' Puts each trace of the group in its slot (chartSetMap) with its scale, offset and Show state;
    ''' the other slots are hidden.
    ''' </summary>
    Private Sub Charting1_SelectedGroupChanged(ByVal group As String) Handles Charting1.SelectedGroupChanged
        ' Clearing first hides slots the previous group used and this one does not, such as Servos
        ' slots 6 and 7.
        ClearChart()
        chartGroup = group
        Dim chart As ChartPlot = Charting1.SmartChart1.Chart1
        Dim names As String() = chartSetParameters(group)
        For k As Integer = 0 To names.Length - 1
            Dim slot As Integer = chartSetMap(group)(k)
            chart.TraceName(slot) = names(k)
            chart.Scale(slot) = chartSetScales(group)(k)
            chart.Offset(slot) = chartSetOffsets(group)(k)
            ' The display state starts from chartSetEnable, so, for example, every Motor Fault
            ' trace starts hidden.
            chart.Display(slot) = chartSetEnable(group)(k)
        Next
        ' Selecting the first entry's slot gives the zoom, offset and show controls a trace to act
        ' on.
        If names.Length > 0 Then Charting1.SmartChart1.SelectTrace(chartSetMap(group)(0))
    End Sub

    Private Sub Charting1_ZoomChanged(ByVal direction As Integer) Handles Charting1.ZoomChanged
        Dim chart As ChartPlot = Charting1.SmartChart1.Chart1
        Dim slot As Integer = chart.SelectedTrace
        ' A negative SelectedTrace means no trace is selected, so nothing changes.
        If slot < 0 Then Exit Sub
        ' A positive direction halves the scale and any other value doubles it: 10 becomes 5 or
        ' 20.
        If direction > 0 Then
            chart.Scale(slot) = chart.Scale(slot) / 2
        Else
            chart.Scale(slot) = chart.Scale(slot) * 2
        End If
    End Sub

    Private Sub Charting1_OffsetChanged(ByVal delta As Integer) Handles Charting1.OffsetChanged
        Dim chart As ChartPlot = Charting1.SmartChart1.Chart1
        Dim slot As Integer = chart.SelectedTrace
        If slot < 0 Then Exit Sub
        ' The offset moves in steps of the trace's scale: with a scale of 10 and a delta of -1,
        ' the offset drops by 10.
        chart.Offset(slot) = chart.Offset(slot) + delta * chart.Scale(slot)
    End Sub

    Private Sub Charting1_RateChanged() Handles Charting1.RateChanged
        ' Val reads the leading number of the text, so text with no number gives 0.
        Charting1.SmartChart1.Chart1.SecondsPerDivision = Val(Charting1.DUDRate.Text)
    End Sub

    Private Sub Charting1_ShowChanged(ByVal show As Boolean) Handles Charting1.ShowChanged
        Dim chart As ChartPlot = Charting1.SmartChart1.Chart1
        If chart.SelectedTrace >= 0 Then chart.Display(chart.SelectedTrace) = show
    End Sub

    Private Sub Charting1_ResetChart() Handles Charting1.ResetChart
        If chartGroup Is Nothing Then Exit Sub
        Dim chart As ChartPlot = Charting1.SmartChart1.Chart1
        ' Reset clears the samples and restores the group's scales and offsets, but leaves the
        ' display flags and the selected trace as they are.
        chart.Clear()
        For k As Integer = 0 To chartSetParameters(chartGroup).Length - 1
            Dim slot As Integer = chartSetMap(chartGroup)(k)
            chart.Scale(slot) = chartSetScales(chartGroup)(k)
            chart.Offset(slot) = chartSetOffsets(chartGroup)(k)
        Next
    End Sub

    Private Sub Charting1_StreamingChanged(ByVal streaming As Boolean) Handles Charting1.StreamingChanged
        ' The parameter has the same name as the field, so Me is needed to reach the field.
        Me.streaming = streaming
    End Sub
#End Region

#Region "Configuration"
    ''' <summary>
    ''' Lists the group's parameters with their last values.
    ''' </summary>
    Private Sub Configuration1_SelectedGroupChanged(ByVal group As String) Handles Configuration1.SelectedGroupChanged
        Configuration1.LVParameters.Items.Clear()
        For Each key As String In parameterSets(group)
            ' Each row shows the stored value formatted by ParseParameterValue. Values arriving
            ' later are written into these rows by ProcessMessage.
            Configuration1.LVParameters.Items.Add(key).SubItems.Add(ParseParameterValue(key, parameterArray(key).value))
        Next
        ' Clearing the list removes the selection, so the nudge buttons go off until a row is
        ' chosen.
        Configuration1.EnableNudgeButtons(False)
    End Sub

    Private Sub Configuration1_SelectedItemChanged(ByVal item As Integer) Handles Configuration1.SelectedItemChanged
        Dim key As String = Configuration1.LVParameters.Items(item).Text
        Configuration1.EnableNudgeButtons(parameterArray(key).partype = CONFIG)
    End Sub

    Private Sub Configuration1_ChangeValue(ByVal delta As Integer) Handles Configuration1.ChangeValue
        If Configuration1.LVParameters.SelectedIndices.Count = 0 Then Exit Sub
        Dim key As String = Configuration1.LVParameters.SelectedItems(0).Text
        ' The parameter type is checked again here, so a parameter that is not CONFIG is never
        ' sent a change.
        If parameterArray(key).partype = CONFIG Then Comms.ChangeValue(key, delta)
    End Sub
#End Region

End Class
