' Registers named chart sets into module-wide collections, all keyed by the set name: the
' parameter names, scales, offsets, map indices, auto-offset flags, enable flags and one attribute
' value. Within a set, the per-entry arrays are parallel: entry i of every array belongs to the
' i-th parameter name, so each array must be as long as the name list. SIMPLE_GUI is a conditional
' compilation constant, and in Visual Basic a #Const is visible only in the file that declares it.
#Const SIMPLE_GUI = False


Partial Module ParameterBuilder



#Region "Chart Sets"

    ''' <summary>
    ''' Makes one pass with no branching. For each set, every collection receives exactly one Add
    ''' under the same string key. Adding a parameter to a set therefore means lengthening all six
    ''' of its arrays in step, keeping the order of the name list. Renaming a set means changing the
    ''' key in all seven calls. Otherwise the collections no longer agree on that set.
    ''' </summary>
    Public Sub DefineChartSets_hw2_comms4()
        'Attitude
        chartSetParameters.Add( _
            "Attitude", _
            New String() {"Attitude Roll", _
                          "Attitude Pitch", _
                          "Attitude Yaw"})
        ' Scales apply per entry: roll and pitch take 10.0 and yaw takes 50.0, so one set can mix
        ' different scales across its traces.
        chartSetScales.Add("Attitude", New Double() {10.0, 10.0, 50.0})
        chartSetOffsets.Add("Attitude", New Double() {0.0, 0.0, 0.0})
        ' In most sets the map is the identity 0..n-1, so the parameter at position i gets map
        ' value i.
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        ' The auto-offset and enable flags are separate Boolean arrays, not fields of one record.
        ' Each still needs one element per parameter name.
        chartSetAutoOffsets.Add(
            "Attitude",
            New Boolean() {False, False, False})
        chartSetEnable.Add(
            "Attitude",
            New Boolean() {True, True, True})
        ' The attribute is a single integer per set, not a per-entry array, so every parameter in
        ' the set shares it.
        chartSetAttribs.Add("Attitude", 2)


        'Velocity
        chartSetParameters.Add( _
            "Velocity", _
            New String() {"Velocity North", _
                          "Velocity East", _
                          "Climb Rate"})
        chartSetScales.Add("Velocity", New Double() {1.0, 1.0, 1.0})
        chartSetOffsets.Add("Velocity", New Double() {0.0, 0.0, 0.0})
        chartSetMap.Add("Velocity", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add(
            "Velocity",
            New Boolean() {False, False, False})
        chartSetEnable.Add(
            "Velocity",
            New Boolean() {True, True, True})
        chartSetAttribs.Add("Velocity", 24)

        'Position
        chartSetParameters.Add( _
            "Position", _
            New String() {"Position North", _
                          "Position East", _
                          "Position Up"})
        chartSetScales.Add("Position", New Double() {1.0, 1.0, 1.0})
        chartSetOffsets.Add("Position", New Double() {0.0, 0.0, 0.0})
        ' This set calls Add on the auto-offset collection before the map collection. Each call
        ' writes to a different collection under the same key, so the order between them does not
        ' change what any collection holds.
        chartSetAutoOffsets.Add(
            "Position",
            New Boolean() {False, False, False})
        chartSetMap.Add("Position", New Integer() {0, 1, 2})
        chartSetEnable.Add(
            "Position",
            New Boolean() {True, True, True})
        chartSetAttribs.Add("Position", 26)

        'Motors 
        chartSetParameters.Add( _
            "Motors", _
            New String() {"Motor 1", _
                          "Motor 2", _
                          "Motor 3", _
                          "Motor 4", _
                          "Motor 5", _
                          "Motor 6", _
                          "Motor 7", _
                          "Motor 8", _
                          "Hover Thrust", _
                          "Idle Thrust", _
                          "Thrust"})
        ' This set has 11 entries: eight motors followed by hover, idle and overall thrust. Every
        ' scale is 10.0, so each of the eleven positions has the same scale.
        chartSetScales.Add("Motors", New Double() {10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10.0, 10.0})
        ' The offsets mix -50.0 and -50 literals. Both become the Double -50 inside a Double
        ' array, so all eleven entries are equal.
        chartSetOffsets.Add("Motors", New Double() {-50.0, -50.0, -50.0, -50.0, -50.0, -50, -50, -50, -50, -50, -50})
        ' The map runs 0 through 10 in order. Index 8 is "Hover Thrust", 9 is "Idle Thrust" and 10
        ' is "Thrust".
        chartSetMap.Add("Motors", New Integer() {0, _
                                                 1, _
                                                 2, _
                                                 3, _
                                                 4, _
                                                 5, _
                                                 6, _
                                                 7, _
                                                 8, 9, 10})

        chartSetAutoOffsets.Add(
            "Motors",
            New Boolean() {False, False, False, False, False, False, False, False, False, False, False})
        ' Only the first eight flags are True. The three thrust entries at indices 8, 9 and 10 are
        ' registered with enable False, while the eight motor entries are True.
        chartSetEnable.Add(
             "Motors",
             New Boolean() {True, True, True, True, True, True, True, True, False, False, False})
        chartSetAttribs.Add("Motors", 9)


        'Gyros 
        chartSetParameters.Add( _
            "Gyros", _
            New String() {"Roll Rate", _
                          "Pitch Rate", _
                          "Yaw Rate"})
        chartSetScales.Add("Gyros", New Double() {10.0, 10.0, 10.0})
        chartSetOffsets.Add("Gyros", New Double() {0.0, 0.0, 0.0})
        chartSetMap.Add("Gyros", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add(
                                "Gyros",
                                New Boolean() {False, False, False})
        chartSetEnable.Add(
                        "Gyros",
                        New Boolean() {True, True, True})
        chartSetAttribs.Add("Gyros", 21)


        'Accelerometer 
        chartSetParameters.Add( _
            "Accelerometer", _
            New String() {"Accel X", _
                          "Accel Y", _
                          "Accel Z", _
                          "Accel Magnitude"})
        ' The axis entries use scale 0.2 while the magnitude entry uses 0.5. The same 0.2/0.5
        ' split appears in the Compass set below.
        chartSetScales.Add("Accelerometer", New Double() {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Accelerometer", New Double() {0.0, 0.0, 0.0, 0.0})
        chartSetMap.Add("Accelerometer", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add(
                                "Accelerometer",
                                New Boolean() {False, False, False, False})
        chartSetEnable.Add(
                        "Accelerometer",
                        New Boolean() {True, True, True, True})
        chartSetAttribs.Add("Accelerometer", 11)

        'Compass 
        chartSetParameters.Add( _
            "Compass", _
            New String() {"Compass X", _
                          "Compass Y", _
                          "Compass Z", _
                          "Compass Magnitude"})
        chartSetScales.Add("Compass", New Double() {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Compass", New Double() {0.0, 0.0, 0.0, 0.0})
        chartSetMap.Add("Compass", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add(
                                "Compass",
                                New Boolean() {False, False, False, False})
        chartSetEnable.Add(
                        "Compass",
                        New Boolean() {True, True, True, True})
        chartSetAttribs.Add("Compass", 12)

        'General 
        chartSetParameters.Add( _
            "General", _
            New String() {"Battery Voltage", _
                          "Temperature", _
                          "Pressure"})
        ' Each entry has its own scale and offset. Battery Voltage pairs 2 with -10, Temperature
        ' pairs 5 with -50, and Pressure pairs 50 with -900.
        chartSetScales.Add("General", New Double() {2, 5, 50})
        chartSetOffsets.Add("General", New Double() {-10, -50, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add(
            "General",
            New Boolean() {False, False, False})
        chartSetEnable.Add(
            "General",
            New Boolean() {True, True, True})
        ' This is the only set whose attribute is given by the named constant ATTRIB_STATUS rather
        ' than an integer literal.
        chartSetAttribs.Add("General", ATTRIB_STATUS)


        'Servos
        chartSetParameters.Add( _
                               "Servos", _
                                New String() {"Servo Tilt", _
                                              "Servo Roll", _
                                              "Servo Shutter", _
                                              "Camera Tilt", _
                                              "Camera Roll", _
                                              "Camera Tilt Cmd"})
        ' The four servo entries share scale 150 and offset -1500. The two camera entries use
        ' scale 20 with offset 0.
        chartSetScales.Add("Servos", New Double() {150, 150, 150, 150, 20, 20})
        chartSetOffsets.Add("Servos", New Double() {-1500, -1500, -1500, -1500, 0, 0})
        ' This map is not contiguous. The fifth and sixth names, "Camera Roll" and "Camera Tilt
        ' Cmd", get map values 6 and 7, and the values 4 and 5 appear nowhere in this set.
        chartSetMap.Add("Servos", New Integer() {0, 1, 2, 3, _
                                                 6, 7})
        chartSetAutoOffsets.Add(
                                "Servos",
                                New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add(
                        "Servos",
                        New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Servos", 18)

        'GPS 
        chartSetParameters.Add( _
            "GPS", _
            New String() {"Latitude", _
                          "Longitude", _
                          "GPS Height", _
                          "GPS Ground Speed", _
                          "GPS Hacc"})
        chartSetScales.Add("GPS", New Double() {10, 10, 10, 10, 1})
        ' Only the last entry, "GPS Hacc", has a nonzero offset (-5) and a scale of 1. The other
        ' four use scale 10 with offset 0.
        chartSetOffsets.Add("GPS", New Double() {0, 0, 0, 0, -5})
        chartSetMap.Add("GPS", New Integer() {0, 1, 2,
                                              3, 4})
        chartSetAutoOffsets.Add(
            "GPS",
            New Boolean() {False, False, False, False, False})
        chartSetEnable.Add(
            "GPS",
            New Boolean() {True, True, True, True, True})
        chartSetAttribs.Add("GPS", 4)


        'Radio Commands 
        chartSetParameters.Add( _
            "Radio", _
            New String() {
                          "RC cmd Pitch", _
                          "RC cmd Roll", _
                          "RC cmd Yaw", _
                          "RC cmd Throttle", _
                          "RC cmd Mode", _
                          "RC cmd Shutter", _
                          "RC cmd Cam Tilt", _
                          "RC cmd Velocity Clamp", _
                          "RC cmd Climb Rate Clamp", _
                          "RC cmd Home Switch"})
        ' All ten radio channels share scale 100 and offset -1500. Changing one channel means
        ' editing that position in both arrays.
        chartSetScales.Add("Radio", New Double() {100, 100, 100, 100, 100, 100, 100, 100, 100, 100})
        chartSetOffsets.Add("Radio", New Double() {-1500, -1500, -1500, -1500, _
                                                   -1500, -1500, -1500, -1500, _
                                                   -1500, -1500})
        ' The map is the identity 0..9, so the tenth name, "RC cmd Home Switch", gets map value 9.
        chartSetMap.Add("Radio", New Integer() {0, 1, 2, 3, _
                                                4, 5, 6, _
                                                7, 8, _
                                                9})
        chartSetAutoOffsets.Add(
            "Radio",
            New Boolean() {False, False, False, False, False, False, False, False, False, False})
        chartSetEnable.Add(
            "Radio",
            New Boolean() {True, True, True, True, True, True, True, True, True, True})
        ' This is the last set registered. Any set added after it must likewise make one Add per
        ' collection under a key not used above.
        chartSetAttribs.Add("Radio", 8)

    End Sub

#End Region

End Module
