' Registers seventeen named chart sets, each spread across seven shared collections keyed by the
' same set name: chartSetParameters, chartSetScales, chartSetOffsets, chartSetMap,
' chartSetAutoOffsets, chartSetEnable and chartSetAttribs. For every set, each of the five
' array-valued entries has exactly as many elements as its parameter-name array, so all of a set's
' arrays can be walked with one shared index. chartSetAttribs instead takes a single integer per
' set. The collections are declared elsewhere in the partial module and are only filled here, so
' these names exist in them only after DefineChartSets_hw2_comms10 has run.
Partial Module ParameterBuilder

    ''' <summary>
    ''' Each block below repeats the same seven-call pattern under one identical key string. Adding
    ''' a set means adding all seven entries with that exact spelling, and changing a set's
    ''' parameter count means resizing all five of its arrays together.
    ''' </summary>
    Sub DefineChartSets_hw2_comms10()

        chartSetParameters.Add("Attitude", New String() _
           {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        ' Scales and offsets are given per parameter. Here roll and pitch share 10 while yaw gets
        ' 50, and no parameter in this set is shifted.
        chartSetScales.Add("Attitude", New Double() {10, 10, 50})
        chartSetOffsets.Add("Attitude", New Double() {0, 0, 0})
        ' Map holds one integer per parameter. In most sets it simply counts 0, 1, 2 and onwards
        ' in order; only Servos and GPS skip values.
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        ' Every set in this method passes False for all of its auto-offset flags, so the fixed
        ' offsets are the only offsets supplied here.
        chartSetAutoOffsets.Add("Attitude", New Boolean() {False, False, False})
        ' Enable flags are per parameter, and only the Motors, Motor Fault and GPS sets contain
        ' any False entries.
        chartSetEnable.Add("Attitude", New Boolean() {True, True, True})
        ' The six sets from Motor Temps through Motor Fault all register 30 here, while most other
        ' sets use a value of their own.
        chartSetAttribs.Add("Attitude", 2)

        chartSetParameters.Add("Velocity", New String() _
            {"Velocity North", "Velocity East", "Climb Rate"})
        chartSetScales.Add("Velocity", New Double() {1, 1, 1})
        chartSetOffsets.Add("Velocity", New Double() {0, 0, 0})
        chartSetMap.Add("Velocity", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Velocity", New Boolean() {False, False, False})
        chartSetEnable.Add("Velocity", New Boolean() {True, True, True})
        chartSetAttribs.Add("Velocity", 24)

        chartSetParameters.Add("Position", New String() _
            {"Position North", "Position East", "Position Up"})
        chartSetScales.Add("Position", New Double() {1, 1, 1})
        chartSetOffsets.Add("Position", New Double() {0, 0, 0})
        chartSetAutoOffsets.Add("Position", New Boolean() {False, False, False})
        chartSetMap.Add("Position", New Integer() {0, 1, 2})
        chartSetEnable.Add("Position", New Boolean() {True, True, True})
        chartSetAttribs.Add("Position", 26)

        ' Motors pairs six motor channels with a seventh, Hover Trim Voltage, which gets its own
        ' scale of 1 and offset of -5.
        chartSetParameters.Add("Motors", New String() _
            {"Motor 1", "Motor 2", "Motor 3", "Motor 4", "Motor 5", "Motor 6", "Hover Trim Voltage"})
        chartSetScales.Add("Motors", New Double() {10, 10, 10, 10, 10, 10, 1})
        ' Across the motor sets the offset is minus five times the scale: 10 pairs with -50, 5
        ' with -25, 1000 with -5000 and 50 with -250.
        chartSetOffsets.Add("Motors", New Double() {-50, -50, -50, -50, -50, -50, -5})
        chartSetMap.Add("Motors", New Integer() {0, 1, 2, 3, 4, 5, 6})
        chartSetAutoOffsets.Add("Motors", New Boolean() {False, False, False, False, False, False, False})
        ' Hover Trim Voltage is the only Motors entry registered as disabled.
        chartSetEnable.Add("Motors", New Boolean() {True, True, True, True, True, True, False})
        chartSetAttribs.Add("Motors", 9)

        chartSetParameters.Add("Motor Temps", New String() _
            {"Motor 1 Temperature", "Motor 2 Temperature", "Motor 3 Temperature", "Motor 4 Temperature", "Motor 5 Temperature", "Motor 6 Temperature"})
        chartSetScales.Add("Motor Temps", New Double() {10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("Motor Temps", New Double() {-50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motor Temps", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Motor Temps", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Motor Temps", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Motor Temps", 30)

        chartSetParameters.Add("Motor Volts", New String() _
            {"Motor 1 Voltage", "Motor 2 Voltage", "Motor 3 Voltage", "Motor 4 Voltage", "Motor 5 Voltage", "Motor 6 Voltage"})
        chartSetScales.Add("Motor Volts", New Double() {5, 5, 5, 5, 5, 5})
        chartSetOffsets.Add("Motor Volts", New Double() {-25, -25, -25, -25, -25, -25})
        chartSetMap.Add("Motor Volts", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Motor Volts", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Motor Volts", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Motor Volts", 30)

        chartSetParameters.Add("Motor Current", New String() _
            {"Motor 1 Current", "Motor 2 Current", "Motor 3 Current", "Motor 4 Current", "Motor 5 Current", "Motor 6 Current"})
        chartSetScales.Add("Motor Current", New Double() {5, 5, 5, 5, 5, 5})
        chartSetOffsets.Add("Motor Current", New Double() {-25, -25, -25, -25, -25, -25})
        chartSetMap.Add("Motor Current", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Motor Current", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Motor Current", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Motor Current", 30)

        chartSetParameters.Add("Motor RPM", New String() _
            {"Motor 1 RPM", "Motor 2 RPM", "Motor 3 RPM", "Motor 4 RPM", "Motor 5 RPM", "Motor 6 RPM"})
        chartSetScales.Add("Motor RPM", New Double() {1000, 1000, 1000, 1000, 1000, 1000})
        chartSetOffsets.Add("Motor RPM", New Double() {-5000, -5000, -5000, -5000, -5000, -5000})
        chartSetMap.Add("Motor RPM", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Motor RPM", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Motor RPM", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Motor RPM", 30)

        chartSetParameters.Add("Motor Vibration", New String() _
            {"Motor 1 Vibration", "Motor 2 Vibration", "Motor 3 Vibration", "Motor 4 Vibration", "Motor 5 Vibration", "Motor 6 Vibration"})
        chartSetScales.Add("Motor Vibration", New Double() {10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("Motor Vibration", New Double() {-50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motor Vibration", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Motor Vibration", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Motor Vibration", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Motor Vibration", 30)

        chartSetParameters.Add("Motor Fault", New String() _
            {"Motor 1 Fault", "Motor 2 Fault", "Motor 3 Fault", "Motor 4 Fault", "Motor 5 Fault", "Motor 6 Fault"})
        chartSetScales.Add("Motor Fault", New Double() {50, 50, 50, 50, 50, 50})
        chartSetOffsets.Add("Motor Fault", New Double() {-250, -250, -250, -250, -250, -250})
        chartSetMap.Add("Motor Fault", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Motor Fault", New Boolean() {False, False, False, False, False, False})
        ' Motor Fault is the only set whose parameters are all disabled, though its scales,
        ' offsets and map are still registered in full.
        chartSetEnable.Add("Motor Fault", New Boolean() {False, False, False, False, False, False})
        chartSetAttribs.Add("Motor Fault", 30)

        chartSetParameters.Add("Gyros", New String() _
            {"Roll Rate", "Pitch Rate", "Yaw Rate"})
        chartSetScales.Add("Gyros", New Double() {10, 10, 10})
        chartSetOffsets.Add("Gyros", New Double() {0, 0, 0})
        chartSetMap.Add("Gyros", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Gyros", New Boolean() {False, False, False})
        chartSetEnable.Add("Gyros", New Boolean() {True, True, True})
        chartSetAttribs.Add("Gyros", 21)

        chartSetParameters.Add("Accelerometer", New String() _
            {"Accel X", "Accel Y", "Accel Z", "Accel Magnitude"})
        ' Accelerometer and Compass use identical scales, with 0.2 for each axis and 0.5 for the
        ' magnitude entry.
        chartSetScales.Add("Accelerometer", New Double() {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Accelerometer", New Double() {0, 0, 0, 0})
        chartSetMap.Add("Accelerometer", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add("Accelerometer", New Boolean() {False, False, False, False})
        chartSetEnable.Add("Accelerometer", New Boolean() {True, True, True, True})
        chartSetAttribs.Add("Accelerometer", 11)

        chartSetParameters.Add("Compass", New String() _
            {"Compass X", "Compass Y", "Compass Z", "Compass Magnitude"})
        chartSetScales.Add("Compass", New Double() {0.2, 0.2, 0.2, 0.5})
        chartSetOffsets.Add("Compass", New Double() {0, 0, 0, 0})
        chartSetMap.Add("Compass", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add("Compass", New Boolean() {False, False, False, False})
        chartSetEnable.Add("Compass", New Boolean() {True, True, True, True})
        chartSetAttribs.Add("Compass", 12)

        chartSetParameters.Add("General", New String() _
            {"Battery Voltage", "Temperature", "Pressure"})
        ' General breaks the fixed five-to-one ratio. Battery Voltage pairs 2 with -10,
        ' Temperature pairs 5 with -50, and Pressure pairs 50 with -900.
        chartSetScales.Add("General", New Double() {2, 5, 50})
        chartSetOffsets.Add("General", New Double() {-10, -50, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("General", New Boolean() {False, False, False})
        chartSetEnable.Add("General", New Boolean() {True, True, True})
        ' General is the only set whose attribute is the named constant ATTRIB_STATUS rather than
        ' a literal integer.
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Servos", New String() _
            {"Servo Tilt", "Servo Roll", "Servo Shutter", "Camera Tilt", "Camera Roll", "Camera Tilt Cmd"})
        chartSetScales.Add("Servos", New Double() {150, 150, 150, 150, 20, 20})
        chartSetOffsets.Add("Servos", New Double() {-1500, -1500, -1500, -1500, 0, 0})
        ' Servos maps its six parameters to 0 through 3 and then 6 and 7, so a map value is not
        ' the parameter's position in the name array. The last two parameters also use scale 20
        ' with no offset, instead of 150 and -1500.
        chartSetMap.Add("Servos", New Integer() {0, 1, 2, 3, 6, 7})
        chartSetAutoOffsets.Add("Servos", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Servos", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Servos", 18)

        chartSetParameters.Add("GPS", New String() _
            {"Latitude", "Longitude", "GPS Height", "GPS Ground Speed", "GPS Hacc", "GPS Sacc", "SBAS PRN", "SBAS Mode", "SBAS System"})
        chartSetScales.Add("GPS", New Double() {10, 10, 10, 10, 0.5, 0.5, 1, 1, 1})
        chartSetOffsets.Add("GPS", New Double() {0, 0, 0, 0, -2.5, -2.5, -5, -5, -5})
        ' GPS likewise skips 4 and 5, mapping its nine parameters to 0 through 3 and then 6
        ' through 10.
        chartSetMap.Add("GPS", New Integer() {0, 1, 2, 3, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("GPS", New Boolean() {False, False, False, False, False, False, False, False, False})
        ' The three SBAS entries are disabled, while the six position, speed and accuracy entries
        ' before them are enabled.
        chartSetEnable.Add("GPS", New Boolean() {True, True, True, True, True, True, False, False, False})
        chartSetAttribs.Add("GPS", 4)

        chartSetParameters.Add("Radio", New String() _
            {"RC cmd Pitch", "RC cmd Roll", "RC cmd Yaw", "RC cmd Throttle", "RC cmd Mode", "RC cmd Shutter", "RC cmd Cam Tilt", "RC cmd Velocity Clamp", "RC cmd Climb Rate Clamp", "RC cmd Home Switch", "RC cmd Disarm Safety Switch"})
        chartSetScales.Add("Radio", New Double() {100, 100, 100, 100, 100, 100, 100, 100, 100, 100, 100})
        ' Radio is the largest set at eleven parameters, and all of them share scale 100 and
        ' offset -1500.
        chartSetOffsets.Add("Radio", New Double() {-1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("Radio", New Boolean() {False, False, False, False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Radio", New Boolean() {True, True, True, True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

    End Sub

End Module
