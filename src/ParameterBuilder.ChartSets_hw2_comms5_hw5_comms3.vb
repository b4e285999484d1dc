' Fills a shared group of keyed collections with chart-set definitions, one sub for each hardware
' and comms pairing. Each chart set is added under one name key to seven collections. Six of them
' hold a parameter-name array and parallel arrays of scales, offsets, map indices, auto-offset
' flags and enable flags, and the seventh holds a single attribs integer. Within a set, each array
' has one entry per parameter name, so entry i of every array describes the i-th name. The two
' subs reuse the keys Attitude, Motors, General and Radio, so calling both on the same collections
' would add those keys twice.
Partial Module ParameterBuilder

    'CONTROLLER

#Region "Parameter Decoding"

#Region "HW2 & COMMS5"

    'hw2 comms5
    Public Sub DefineChartSets_hw2_comms5()

        ' The arrays below line up with these three names by position, so Yaw gets scale 50 while
        ' Roll and Pitch get 10.
        chartSetParameters.Add("Attitude", {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        chartSetScales.Add("Attitude", {10, 10, 50})
        chartSetOffsets.Add("Attitude", {0, 0, 0})
        ' Here the map entries equal each name's position, 0 to 2; the Servos set shows they need
        ' not.
        chartSetMap.Add("Attitude", {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
        ' Each set stores one attribs integer rather than an array; General uses the constant
        ' ATTRIB_STATUS and the other sets use literal numbers.
        chartSetAttribs.Add("Attitude", 2)

        chartSetParameters.Add("Velocity", {"Velocity North", "Velocity East", "Climb Rate"})
        chartSetScales.Add("Velocity", {1, 1, 1})
        chartSetOffsets.Add("Velocity", {0, 0, 0})
        chartSetMap.Add("Velocity", {0, 1, 2})
        chartSetAutoOffsets.Add("Velocity", {False, False, False})
        chartSetEnable.Add("Velocity", {True, True, True})
        chartSetAttribs.Add("Velocity", 24)

        chartSetParameters.Add("Position", {"Position North", "Position East", "Position Up"})
        chartSetScales.Add("Position", {1, 1, 1})
        chartSetOffsets.Add("Position", {0, 0, 0})
        chartSetAutoOffsets.Add("Position", {False, False, False})
        chartSetMap.Add("Position", {0, 1, 2})
        chartSetEnable.Add("Position", {True, True, True})
        chartSetAttribs.Add("Position", 26)

        ' Eleven names, so each of the six arrays that follow also has eleven entries; changing
        ' the name count means changing every one of them to match.
        chartSetParameters.Add("Motors", {"Motor 1", "Motor 2", "Motor 3", "Motor 4", "Motor 5", "Motor 6", "Motor 7", "Motor 8", "Hover Thrust", "Idle Thrust", "Thrust"})
        chartSetScales.Add("Motors", {10, 10, 10, 10, 10, 10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("Motors", {-50, -50, -50, -50, -50, -50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motors", {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("Motors", {False, False, False, False, False, False, False, False, False, False, False})
        ' Only the eight motor channels start enabled; Hover Thrust, Idle Thrust and Thrust still
        ' get a scale, offset and map entry but begin switched off.
        chartSetEnable.Add("Motors", {True, True, True, True, True, True, True, True, False, False, False})
        chartSetAttribs.Add("Motors", 9)

        chartSetParameters.Add("Gyros", {"Roll Rate", "Pitch Rate", "Yaw Rate"})
        chartSetScales.Add("Gyros", {10, 10, 10})
        chartSetOffsets.Add("Gyros", {0, 0, 0})
        chartSetMap.Add("Gyros", {0, 1, 2})
        chartSetAutoOffsets.Add("Gyros", {False, False, False})
        chartSetEnable.Add("Gyros", {True, True, True})
        chartSetAttribs.Add("Gyros", 21)

        chartSetParameters.Add("Accelerometer", {"Accel X", "Accel Y", "Accel Z", "Accel Magnitude"})
        ' Accelerometer scales are fractional (0.2, and 0.5 for the magnitude), so scale arrays
        ' hold non-integer values as well as whole numbers.
        chartSetScales.Add("Accelerometer", {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Accelerometer", {0, 0, 0, 0})
        chartSetMap.Add("Accelerometer", {0, 1, 2, 3})
        chartSetAutoOffsets.Add("Accelerometer", {False, False, False, False})
        chartSetEnable.Add("Accelerometer", {True, True, True, True})
        chartSetAttribs.Add("Accelerometer", 11)

        chartSetParameters.Add("Compass", {"Compass X", "Compass Y", "Compass Z", "Compass Magnitude"})
        chartSetScales.Add("Compass", {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Compass", {0, 0, 0, 0})
        chartSetMap.Add("Compass", {0, 1, 2, 3})
        chartSetAutoOffsets.Add("Compass", {False, False, False, False})
        chartSetEnable.Add("Compass", {True, True, True, True})
        chartSetAttribs.Add("Compass", 12)

        chartSetParameters.Add("General", {"Battery Voltage", "Temperature", "Pressure"})
        chartSetScales.Add("General", {2, 5, 50})
        ' Each General parameter has its own scale and offset pair: voltage 2 with -10,
        ' temperature 5 with -50, pressure 50 with -900.
        chartSetOffsets.Add("General", {-10, -50, -900})
        chartSetMap.Add("General", {0, 1, 2})
        chartSetAutoOffsets.Add("General", {False, False, False})
        chartSetEnable.Add("General", {True, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Servos", {"Servo Tilt", "Servo Roll", "Servo Shutter", "Camera Tilt", "Camera Roll", "Camera Tilt Cmd"})
        chartSetScales.Add("Servos", {150, 150, 150, 150, 20, 20})
        chartSetOffsets.Add("Servos", {-1500, -1500, -1500, -1500, 0, 0})
        ' The map skips 4 and 5: Camera Roll and Camera Tilt Cmd, the fifth and sixth names, map
        ' to 6 and 7, so a map entry is not always its name's position.
        chartSetMap.Add("Servos", {0, 1, 2, 3, 6, 7})
        chartSetAutoOffsets.Add("Servos", {False, False, False, False, False, False})
        chartSetEnable.Add("Servos", {True, True, True, True, True, True})
        chartSetAttribs.Add("Servos", 18)

        chartSetParameters.Add("GPS", {"Latitude", "Longitude", "GPS Height", "GPS Ground Speed", "GPS Hacc"})
        chartSetScales.Add("GPS", {10, 10, 10, 10, 1})
        ' GPS Hacc is the only GPS parameter with a nonzero offset (-5), and it has scale 1 where
        ' the others have 10.
        chartSetOffsets.Add("GPS", {0, 0, 0, 0, -5})
        chartSetMap.Add("GPS", {0, 1, 2, 3, 4})
        chartSetAutoOffsets.Add("GPS", {False, False, False, False, False})
        chartSetEnable.Add("GPS", {True, True, True, True, True})
        chartSetAttribs.Add("GPS", 4)

        chartSetParameters.Add("Radio", {"RC cmd Pitch", "RC cmd Roll", "RC cmd Yaw", "RC cmd Throttle", "RC cmd Mode", _
                                              "RC cmd Shutter", "RC cmd Cam Tilt", "RC cmd Velocity Clamp", _
                                              "RC cmd Climb Rate Clamp", "RC cmd Home Switch"})
        chartSetScales.Add("Radio", {100, 100, 100, 100, 100, 100, 100, 100, 100, 100})
        ' All ten radio channels share scale 100 and offset -1500, the same offset the first four
        ' servo channels use.
        chartSetOffsets.Add("Radio", {-1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5, 6, 7, 8, 9})
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

    End Sub
#End Region

#Region "HW5 & COMMS3"
    ''' <summary>
    ''' Defines four sets under names the hw2 &amp; comms5 sub also uses, but with different names
    ''' and counts; Motors has three entries here against eleven there.
    ''' </summary>
    Public Sub DefineChartSets_hw5_comms3()

        chartSetParameters.Add("Attitude", {"Roll", "Pitch", "Yaw"})
        chartSetScales.Add("Attitude", {10, 10, 50})
        chartSetOffsets.Add("Attitude", {0, 0, 0})
        chartSetMap.Add("Attitude", {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
        ' Attitude takes attribs 18 here, the value Servos uses in the other sub, while Motors and
        ' Radio keep 9 and 8.
        chartSetAttribs.Add("Attitude", 18)

        chartSetParameters.Add("Motors", {"Motor Tilt", "Motor Roll", "Motor Pan"})
        chartSetScales.Add("Motors", {20, 20, 20})
        chartSetOffsets.Add("Motors", {0, 0, 0})
        chartSetMap.Add("Motors", {0, 1, 2})
        chartSetAutoOffsets.Add("Motors", {False, False, False})
        chartSetEnable.Add("Motors", {True, True, True})
        chartSetAttribs.Add("Motors", 9)

        chartSetParameters.Add("General", {"Battery Voltage", "Charge Used", "Temperature", "Pressure"})
        ' Charge Used gets the largest scale and offset in this sub, 1000 and -5000.
        chartSetScales.Add("General", {2, 1000, 5, 50})
        chartSetOffsets.Add("General", {-10, -5000, -50, -900})
        chartSetMap.Add("General", {0, 1, 2, 3})
        chartSetAutoOffsets.Add("General", {False, False, False, False})
        ' Charge Used, the second name, is the only entry in this sub defined but disabled.
        chartSetEnable.Add("General", {True, False, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        ' Six radio names with map entries 0 to 5 in order, each sharing scale 100 and offset
        ' -1500.
        chartSetParameters.Add("Radio", {"RC cmd Mode", "RC cmd Tilt", "RC cmd Pan", "RC cmd Roll Trim", "RC cmd Pan Rate", "RC cmd Tilt Rate"})
        chartSetScales.Add("Radio", {100, 100, 100, 100, 100, 100})
        chartSetOffsets.Add("Radio", {-1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

    End Sub
#End Region

#End Region

End Module
