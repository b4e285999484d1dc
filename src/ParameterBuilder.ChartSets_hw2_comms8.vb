' Registers a fixed list of named chart sets by adding one entry per set to each of seven shared
' collections that the rest of the ParameterBuilder module owns. For every set name, the same key
' goes into the parameter-name, scale, offset, map, auto-offset, enable and attribute collections.
' Code that looks a set up by name can therefore read all seven together. Apart from the attribute
' value, each entry is an array that runs parallel to the parameter-name array, position by
' position.
Partial Module ParameterBuilder




    ''' <summary>
    ''' Only adds entries and reads nothing back, so the collections hold these sets only after this
    ''' has run.
    ''' </summary>
    Public Sub DefineChartSets_hw2_comms8()

        ' Prepare and add the chart sets
        chartSetParameters.Add("Attitude", {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        ' Yaw gets a scale of 50 while roll and pitch get 10, so the three channels in this set
        ' are not scaled alike.
        chartSetScales.Add("Attitude", {10.0, 10.0, 50.0})
        chartSetOffsets.Add("Attitude", {0.0, 0.0, 0.0})
        ' The map holds one integer per parameter; here it runs 0 to 2, in step with the names.
        chartSetMap.Add("Attitude", {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
        ' The attribute is a single integer per set rather than an array.
        chartSetAttribs.Add("Attitude", 2)


        chartSetParameters.Add("Velocity", {"Velocity North", "Velocity East", "Climb Rate"})
        chartSetScales.Add("Velocity", {1.0, 1.0, 1.0})
        chartSetOffsets.Add("Velocity", {0, 0, 0})
        chartSetMap.Add("Velocity", {0, 1, 2})
        chartSetAutoOffsets.Add("Velocity", {False, False, False})
        chartSetEnable.Add("Velocity", {True, True, True})
        chartSetAttribs.Add("Velocity", 24)

        chartSetParameters.Add("Position", {"Position North", "Position East", "Position Up"})
        chartSetScales.Add("Position", {1.0, 1.0, 1.0})
        chartSetOffsets.Add("Position", {0, 0, 0})
        ' The auto-offset entry is added before the map for this set. Every collection is keyed by
        ' the set name, so the order of these calls within a set does not change what is stored.
        chartSetAutoOffsets.Add("Position", {False, False, False})
        chartSetMap.Add("Position", {0, 1, 2})
        chartSetEnable.Add("Position", {True, True, True})
        chartSetAttribs.Add("Position", 26)

        ' There are eleven names, so every Motors array below must also have eleven elements.
        chartSetParameters.Add("Motors", {"Motor 1", "Motor 2", "Motor 3", "Motor 4", "Motor 5", "Motor 6", "Motor 7", "Motor 8", "Hover Thrust", "Idle Thrust", "Thrust"})
        chartSetScales.Add("Motors", {10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10, 10, 10})
        chartSetOffsets.Add("Motors", {-50.0, -50, -50, -50, -50, -50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motors", {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("Motors", {False, False, False, False, False, False, False, False, False, False, False})
        ' Only the eight motor channels are enabled. Hover Thrust, Idle Thrust and Thrust (indices
        ' 8 to 10) are registered but start disabled.
        chartSetEnable.Add("Motors", {True, True, True, True, True, True, True, True, False, False, False})
        chartSetAttribs.Add("Motors", 9)

        chartSetParameters.Add("Gyros", {"Roll Rate", "Pitch Rate", "Yaw Rate"})
        chartSetScales.Add("Gyros", {10.0, 10.0, 10.0})
        chartSetOffsets.Add("Gyros", {0.0, 0.0, 0.0})
        chartSetMap.Add("Gyros", {0, 1, 2})
        chartSetAutoOffsets.Add("Gyros", {False, False, False})
        chartSetEnable.Add("Gyros", {True, True, True})
        chartSetAttribs.Add("Gyros", 21)

        chartSetParameters.Add("Accelerometer", {"Accel X", "Accel Y", "Accel Z", "Accel Magnitude"})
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
        chartSetScales.Add("General", {2.0, 5.0, 50.0})
        chartSetOffsets.Add("General", {-10, -50, -900})
        chartSetMap.Add("General", {0, 1, 2})
        chartSetAutoOffsets.Add("General", {False, False, False})
        chartSetEnable.Add("General", {True, True, True})
        ' Unlike every other set here, the attribute comes from the named constant ATTRIB_STATUS
        ' instead of a literal.
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Servos", {"Servo Tilt", "Servo Roll", "Servo Shutter", "Camera Tilt", "Camera Roll", "Camera Tilt Cmd"})
        chartSetScales.Add("Servos", {150.0, 150.0, 150.0, 150.0, 20.0, 20.0})
        chartSetOffsets.Add("Servos", {-1500.0, -1500.0, -1500.0, -1500.0, 0, 0})
        ' The map need not match array position. Camera Roll, at position 4, maps to 6, and Camera
        ' Tilt Cmd, at position 5, maps to 7, so the values 4 and 5 are skipped.
        chartSetMap.Add("Servos", {0, 1, 2, 3, 6, 7})
        chartSetAutoOffsets.Add("Servos", {False, False, False, False, False, False})
        chartSetEnable.Add("Servos", {True, True, True, True, True, True})
        chartSetAttribs.Add("Servos", 18)

        chartSetParameters.Add("GPS", {"Latitude", "Longitude", "GPS Height", "GPS Ground Speed", "GPS Hacc"})
        ' GPS Hacc, the fifth entry, is the only one here with scale 1 and offset -5; the other
        ' four use scale 10 and offset 0.
        chartSetScales.Add("GPS", {10.0, 10.0, 10.0, 10.0, 1})
        chartSetOffsets.Add("GPS", {0, 0, 0, 0, -5})
        chartSetMap.Add("GPS", {0, 1, 2, 3, 4})
        chartSetAutoOffsets.Add("GPS", {False, False, False, False, False})
        chartSetEnable.Add("GPS", {True, True, True, True, True})
        chartSetAttribs.Add("GPS", 4)

        ' There are ten radio command names, and the scale and offset arrays use the same value
        ' for all ten: scale 100 and offset -1500.
        chartSetParameters.Add("Radio", {"RC cmd Pitch", "RC cmd Roll", "RC cmd Yaw", "RC cmd Throttle", "RC cmd Mode", "RC cmd Shutter", "RC cmd Cam Tilt", "RC cmd Velocity Clamp", "RC cmd Climb Rate Clamp", "RC cmd Home Switch"})
        chartSetScales.Add("Radio", {100.0, 100.0, 100.0, 100.0, 100.0, 100.0, 100.0, 100.0, 100.0, 100.0})
        chartSetOffsets.Add("Radio", {-1500.0, -1500.0, -1500.0, -1500.0, -1500.0, -1500.0, -1500.0, -1500.0, -1500.0, -1500.0})
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5, 6, 7, 8, 9})
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)


    End Sub

End Module
