' Holds the shared constants for parameter kinds, control types, attribute codes and flash
' commands, plus the routines that fill the shared parameter, chart-set and bar-graph tables.
' ShowPopup keeps one popup form at a time in module state and closes it through the shared timer
' t. DefineChartSets empties the chart tables and then picks a builder by name from the hardware
' type and comms revision. The default builders register parameters under string keys, and the
' sets and bar graphs then refer to them by those same keys.
Partial Module ParameterBuilder
    Public Const PARAM = 0
    Public Const CONFIG = 1
    Public Const CONFIGHIDDEN = 2
    Public Const CAL = 3

    ''' <summary>
    ''' These control-type values reuse 0 to 6 from the kind constants above, so a number only has
    ''' meaning next to the list it is compared with.
    ''' </summary>
    Public Const JOG = 0
    Public Const [SWITCH] = 1
    Public Const SLIDER = 2
    Public Const DROP_DOWN = 3
    Public Const JOG_STOP = 4
    Public Const START = 5
    Public Const NONE = 6

    Public Const ATTRIB_ACK = 0
    Public Const ATTRIB_STATUS = 1
    Public Const ATTRIB_LOGTEXT = &H3F
    Public Const ATTRIB_FLASH = &H51
    Public Const ATTRIB_BOARDREV = &H76
    Public Const ATTRIB_PUCKSNHW = &H77
    Public Const ATTRIB_LICENSE = &H78
    Public Const ATTRIB_CALANDHARDWARE = &H79
    Public Const ATTRIB_MESSAGESTREAM = &H7E

    Public Const FLASH_READ_CONFIG = 0
    Public Const FLASH_WRITE_CONFIG = 1
    Public Const FLASH_DEFAULT_CONFIG = 2
    Public Const FLASH_RESET_CONTROLLER = 3
    Public Const FLASH_BOOTSTRAP_CONTROLLER = 4
    Public Const FLASH_BOOTSTRAP_DONGLE = 5
    Public Const FLASH_RESET_DONGLE = 6
    Public Const FLASH_READ_CONTROLLER_CAL = 8
    Public Const FLASH_WRITE_CONTROLLER_CAL = 9
    Public Const FLASH_READ_CONTROLLER_FACTORYCAL = &HA
    Public Const FLASH_WRITE_CONTROLLER_FACTORYCAL = &HB
    Public Const FLASH_DEFAULT_CONTROLLER_CAL = &HC
    Public Const FLASH_READ_PUCK_CAL = 13
    Public Const FLASH_WRITE_PUCK_CAL = 14
    Public Const FLASH_DEFAULT_PUCK_CAL = 15
    Public Const FLASH_SPEKTRUM_BIND = 32
    Public Const MENU_FILE = 0
    Public Const MENU_SYSTEM = 1
    Public Const LIC_A8 = 2

    ''' <summary>
    ''' popupForm, callingForm and t persist between ShowPopup calls, so Timer1Tick can act on the
    ''' most recent popup.
    ''' </summary>
    Private popupForm As FormPopup
    Private callingForm As FormMain
    Private t As New Timer

    ''' <summary>
    ''' Shows message in a FormPopup centred over caller; the timer t closes it after interval ms.
    ''' </summary>
    Public Sub ShowPopup(ByVal caller As FormMain, ByVal message As String, Optional ByVal interval As Integer = 1500)
        callingForm = caller
        ' Closing any popup still open keeps at most one on screen.
        If IsNotDisposed(popupForm) Then popupForm.Close()
        popupForm = New FormPopup
        popupForm.Text = callingForm.Text
        popupForm.LblMessage.Text = message
        ' Integer division centres the popup: a caller at Left 100 and Width 800 with a popup 300
        ' wide gives x = 100 + 250 = 350.
        popupForm.Location = New Point(callingForm.Left + (callingForm.Width - popupForm.Width) \ 2,
                                       callingForm.Top + (callingForm.Height - popupForm.Height) \ 2)
        popupForm.Show(callingForm)
        ' Removing the handler before adding it stops repeated calls from attaching Timer1Tick
        ' more than once to the same timer.
        RemoveHandler t.Tick, AddressOf Timer1Tick
        AddHandler t.Tick, AddressOf Timer1Tick
        t.Interval = interval
        t.Start()
    End Sub

    ''' <summary>
    ''' Clears the seven chart set tables and runs DefineChartSets_hw{hwType}_comms{commsRev}, or
    ''' DefineChartSets_default where no such sub exists.
    ''' </summary>
    Public Sub DefineChartSets(ByVal hwType As Integer, ByVal commsRev As Integer)
        ' The tables are cleared first so they hold only the entries from the builder that runs
        ' next.
        chartSetParameters.Clear()
        chartSetScales.Clear()
        chartSetOffsets.Clear()
        chartSetMap.Clear()
        chartSetEnable.Clear()
        chartSetAttribs.Clear()
        chartSetAutoOffsets.Clear()
        ' For hwType 3 and commsRev 2 this looks up "DefineChartSets_hw3_comms2"; module members
        ' are shared, so Invoke needs no instance and no arguments.
        Dim define As Reflection.MethodInfo = GetType(ParameterBuilder).GetMethod("DefineChartSets_hw" & hwType & "_comms" & commsRev)
        If define Is Nothing Then
            DefineChartSets_default()
        Else
            define.Invoke(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The parameters of the status frame (group "General") and the camera's Shooting Mode (group
    ''' "Camera"), whose choice list starts with a dummy entry.
    ''' </summary>
    Public Sub DefineParameters_default()
        ' These keys are the names that parameterSets and the bar graph below use to look the
        ' parameters up.
        parameterArray.Add("Battery Voltage", New ParameterStructure(0, ATTRIB_STATUS, 8, 2, 2, False, 100, "0.00", "V", PARAM))
        parameterArray.Add("Temperature", New ParameterStructure(0, ATTRIB_STATUS, 8, 4, 2, True, 10, "0.0", "C", PARAM))
        parameterArray.Add("Pressure", New ParameterStructure(0, ATTRIB_STATUS, 8, 6, 2, False, 10, "0.0", "hPa", PARAM))
        parameterArray.Add("Shooting Mode", New ParameterStructure(0, &H20, 3, 2, 1, False, 1, "0", "", CONFIG))
        ' The empty first entry puts "Single" at index 1.
        parameterChoice.Add("Shooting Mode", {"", "Single", "Burst", "Timelapse", "Video", "Off"})
        parameterSets.Add("General", {"Battery Voltage", "Temperature", "Pressure"})
        parameterSets.Add("Camera", {"Shooting Mode"})
        ' Groups are listed in this order, and each name must match a parameterSets key.
        parameterSetOrder = {"General", "Camera"}
    End Sub

    ''' <summary>
    ''' The battery gauge of the status row.
    ''' </summary>
    Public Sub DefineBarGraphs_default()
        ' "Battery Voltage" ties this gauge to the parameter registered under that key.
        barGraphArray.Add(New BarGraphStructure("Battery Voltage", New BarIndicator, "Battery", "V", "N1", 8, 13, 10, 11.1,
                                                colours.red, colours.orange, colours.green, 60, 50, 220))
    End Sub
End Module
