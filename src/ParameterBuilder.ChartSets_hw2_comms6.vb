' Registers eleven named chart sets (Attitude, Velocity, Position, Motors, Gyros, Accelerometer,
' Compass, General, Servos, GPS and Radio) into the module's shared chartSet collections, each
' keyed by the set's name. Every set writes one entry into each of seven collections: parameter
' names, scales, offsets, map, auto-offset flags, enable flags and an attribute value. The
' per-parameter arrays are parallel, so index i in each array describes the i-th parameter name.
Partial Module ParameterBuilder

    ''' <summary>
    ''' Adds every entry with Add using fixed string keys and performs no existence check. Running
    ''' it against collections that already hold these names therefore means adding the same keys a
    ''' second time.
    ''' </summary>
    Public Sub DefineChartSets_hw2_comms6()
        ' For every set, the six arrays must stay the same length as its name array. Attitude has
        ' three names, so it also has three scales, three offsets, three map indices and three of
        ' each flag. Adding or removing a name means editing all six arrays for that set.
        chartSetParameters.Add("Attitude", New String() {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        chartSetScales.Add("Attitude", New Double() {10, 10, 50})
        chartSetOffsets.Add("Attitude", New Double() {0, 0, 0})
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", New Boolean() {False, False, False})
        chartSetEnable.Add("Attitude", New Boolean() {True, True, True})
        ' The attribute is a single integer per set rather than a per-parameter array. Other sets
        ' give numeric literals here, while General uses ATTRIB_STATUS.
        chartSetAttribs.Add("Attitude", 2)
        chartSetParameters.Add("Velocity", New String() {"Velocity North", "Velocity East", "Climb Rate"})
        chartSetScales.Add("Velocity", New Double() {1, 1, 1})
        chartSetOffsets.Add("Velocity", New Double() {0, 0, 0})
        chartSetMap.Add("Velocity", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Velocity", New Boolean() {False, False, False})
        chartSetEnable.Add("Velocity", New Boolean() {True, True, True})
        chartSetAttribs.Add("Velocity", 24)
        chartSetParameters.Add("Position", New String() {"Position North", "Position East", "Position Up"})
        chartSetScales.Add("Position", New Double() {1, 1, 1})
        chartSetOffsets.Add("Position", New Double() {0, 0, 0})
        ' Here the auto-offset entry is added before the map entry, unlike the sets around it.
        ' Each collection is keyed separately by name, so the order of these Add calls within a
        ' set does not change what is stored.
        chartSetAutoOffsets.Add("Position", New Boolean() {False, False, False})
        chartSetMap.Add("Position", New Integer() {0, 1, 2})
        chartSetEnable.Add("Position", New Boolean() {True, True, True})
        chartSetAttribs.Add("Position", 26)
        chartSetParameters.Add("Motors", New String() {"Motor 1", "Motor 2", "Motor 3", "Motor 4", "Motor 5", "Motor 6", "Motor 7", "Motor 8", "Hover Thrust", "Idle Thrust", "Thrust"})
        chartSetScales.Add("Motors", New Double() {10, 10, 10, 10, 10, 10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("Motors", New Double() {-50, -50, -50, -50, -50, -50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motors", New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("Motors", New Boolean() {False, False, False, False, False, False, False, False, False, False, False})
        ' Only the first eight flags are True. The last three, for Hover Thrust, Idle Thrust and
        ' Thrust, are False, although all eleven names still share the scale of 10 and the offset
        ' of -50.
        chartSetEnable.Add("Motors", New Boolean() {True, True, True, True, True, True, True, True, False, False, False})
        chartSetAttribs.Add("Motors", 9)
        chartSetParameters.Add("Gyros", New String() {"Roll Rate", "Pitch Rate", "Yaw Rate"})
        chartSetScales.Add("Gyros", New Double() {10, 10, 10})
        chartSetOffsets.Add("Gyros", New Double() {0, 0, 0})
        chartSetMap.Add("Gyros", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Gyros", New Boolean() {False, False, False})
        chartSetEnable.Add("Gyros", New Boolean() {True, True, True})
        chartSetAttribs.Add("Gyros", 21)
        chartSetParameters.Add("Accelerometer", New String() {"Accel X", "Accel Y", "Accel Z", "Accel Magnitude"})
        chartSetScales.Add("Accelerometer", New Double() {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Accelerometer", New Double() {0, 0, 0, 0})
        chartSetMap.Add("Accelerometer", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add("Accelerometer", New Boolean() {False, False, False, False})
        chartSetEnable.Add("Accelerometer", New Boolean() {True, True, True, True})
        chartSetAttribs.Add("Accelerometer", 11)
        chartSetParameters.Add("Compass", New String() {"Compass X", "Compass Y", "Compass Z", "Compass Magnitude"})
        chartSetScales.Add("Compass", New Double() {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Compass", New Double() {0, 0, 0, 0})
        chartSetMap.Add("Compass", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add("Compass", New Boolean() {False, False, False, False})
        chartSetEnable.Add("Compass", New Boolean() {True, True, True, True})
        chartSetAttribs.Add("Compass", 12)
        chartSetParameters.Add("General", New String() {"Battery Voltage", "Temperature", "Pressure"})
        chartSetScales.Add("General", New Double() {2, 5, 50})
        chartSetOffsets.Add("General", New Double() {-10, -50, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("General", New Boolean() {False, False, False})
        chartSetEnable.Add("General", New Boolean() {True, True, True})
        ' General is the only set whose attribute is a named constant rather than an integer
        ' literal.
        chartSetAttribs.Add("General", ATTRIB_STATUS)
        chartSetParameters.Add("Servos", New String() {"Servo Tilt", "Servo Roll", "Servo Shutter", "Camera Tilt", "Camera Roll", "Camera Tilt Cmd"})
        chartSetScales.Add("Servos", New Double() {150, 150, 150, 150, 20, 20})
        chartSetOffsets.Add("Servos", New Double() {-1500, -1500, -1500, -1500, 0, 0})
        ' Servos is the only set whose map is not simply 0 to n-1. Its six entries skip 4 and 5
        ' and go on to 6 and 7, so Camera Roll maps to 6 and Camera Tilt Cmd maps to 7.
        chartSetMap.Add("Servos", New Integer() {0, 1, 2, 3, 6, 7})
        chartSetAutoOffsets.Add("Servos", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Servos", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Servos", 18)
        chartSetParameters.Add("GPS", New String() {"Latitude", "Longitude", "GPS Height", "GPS Ground Speed", "GPS Hacc"})
        chartSetScales.Add("GPS", New Double() {10, 10, 10, 10, 1})
        ' GPS Hacc, the fifth entry, is the only GPS parameter with its own scale (1) and a
        ' non-zero offset (-5). The other four GPS parameters share a scale of 10 and an offset of
        ' 0.
        chartSetOffsets.Add("GPS", New Double() {0, 0, 0, 0, -5})
        chartSetMap.Add("GPS", New Integer() {0, 1, 2, 3, 4})
        chartSetAutoOffsets.Add("GPS", New Boolean() {False, False, False, False, False})
        chartSetEnable.Add("GPS", New Boolean() {True, True, True, True, True})
        chartSetAttribs.Add("GPS", 4)
        chartSetParameters.Add("Radio", New String() {"RC cmd Pitch", "RC cmd Roll", "RC cmd Yaw", "RC cmd Throttle", "RC cmd Mode", "RC cmd Shutter", "RC cmd Cam Tilt", "RC cmd Velocity Clamp", "RC cmd Climb Rate Clamp", "RC cmd Home Switch"})
        chartSetScales.Add("Radio", New Double() {100, 100, 100, 100, 100, 100, 100, 100, 100, 100})
        chartSetOffsets.Add("Radio", New Double() {-1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8, 9})
        chartSetAutoOffsets.Add("Radio", New Boolean() {False, False, False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Radio", New Boolean() {True, True, True, True, True, True, True, True, True, True})
        ' Radio closes the list with ten parameters, each given a scale of 100 and an offset of
        ' -1500, and all ten enabled.
        chartSetAttribs.Add("Radio", 8)
    End Sub

End Module
