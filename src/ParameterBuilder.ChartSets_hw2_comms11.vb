' Fills the module's shared chart-set collections with a fixed catalogue of named chart sets:
' attitude, velocity, position, per-motor readings, gyros, accelerometer, compass, general,
' servos, GPS and radio. Each set is registered by one name, used as the key in seven collections
' in turn: parameter names, scales, offsets, a map of integer indices, auto-offset flags, enable
' flags and a single integer attribute. The arrays stored under one key are parallel, so position
' i in each describes the same trace. The method only adds entries and reads nothing back, so the
' collections must exist before it is called.
Partial Module ParameterBuilder

    'iNv-hw2-comms11
    Public Sub DefineChartSets_hw2_comms11()

        ' Every array added under a key has exactly one entry per parameter name, in the same
        ' order. Adding, removing or reordering a trace means editing the scales, offsets, map,
        ' auto-offset and enable arrays to match.
        chartSetParameters.Add("Attitude", New String() {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        ' Scales differ per trace within one set; here yaw gets 50 while roll and pitch get 10.
        chartSetScales.Add("Attitude", New Double() {10, 10, 50})
        chartSetOffsets.Add("Attitude", New Double() {0, 0, 0})
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", New Boolean() {False, False, False})
        ' A trace can be registered but start disabled by setting False at its position here, as
        ' several later sets do.
        chartSetEnable.Add("Attitude", New Boolean() {True, True, True})
        ' The attribute is one integer per set rather than per trace, and the same value can be
        ' shared by several sets.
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
        ' The calls for a set can come in any order, as here with the auto-offset flags before the
        ' map, since each collection is keyed by the set name independently.
        chartSetAutoOffsets.Add("Position", New Boolean() {False, False, False})
        chartSetMap.Add("Position", New Integer() {0, 1, 2})
        chartSetEnable.Add("Position", New Boolean() {True, True, True})
        chartSetAttribs.Add("Position", 26)

        ' motor array, motor temp array, motor power array and motor voltage array fields
        chartSetParameters.Add("Motors", New String() {"Motor 1", "Motor 2", "Motor 3", "Motor 4", "Motor 5", "Motor 6", "Motor 7", "Motor 8", "Hover Trim Voltage"})
        ' This set has nine traces: eight motors plus "Hover Trim Voltage", which gets its own
        ' scale of 1 and offset of -5 at position 8.
        chartSetScales.Add("Motors", New Double() {10, 10, 10, 10, 10, 10, 10, 10, 1})
        ' Throughout the motor sets the offset is -5 times the scale: -50 for 10 here, -25 for 5
        ' in volts and current, -5000 for 1000 in RPM, -250 for 50 in fault.
        chartSetOffsets.Add("Motors", New Double() {-50, -50, -50, -50, -50, -50, -50, -50, -5})
        chartSetMap.Add("Motors", New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8})
        chartSetAutoOffsets.Add("Motors", New Boolean() {False, False, False, False, False, False, False, False, False})
        ' Only the ninth trace, Hover Trim Voltage, starts disabled; the eight motor traces are
        ' enabled.
        chartSetEnable.Add("Motors", New Boolean() {True, True, True, True, True, True, True, True, False})
        chartSetAttribs.Add("Motors", 9)

        ' motor array, motor temp array, motor power array and motor voltage array fields
        chartSetParameters.Add("Motor Temps", New String() {"Motor 1 Temperature", "Motor 2 Temperature", "Motor 3 Temperature", "Motor 4 Temperature", "Motor 5 Temperature", "Motor 6 Temperature", "Motor 7 Temperature", "Motor 8 Temperature"})
        ' Temperatures reuse the motor set's scale of 10 and offset of -50 for all eight motors.
        chartSetScales.Add("Motor Temps", New Double() {10, 10, 10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("Motor Temps", New Double() {-50, -50, -50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motor Temps", New Integer() {0, 1, 2, 3, 4, 5, 6, 7})
        chartSetAutoOffsets.Add("Motor Temps", New Boolean() {False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Motor Temps", New Boolean() {True, True, True, True, True, True, True, True})
        ' All the eight-motor sets below this one use the attribute value 30, while the combined
        ' "Motors" set above uses 9.
        chartSetAttribs.Add("Motor Temps", 30)

        ' motor array, motor temp array, motor power array and motor voltage array fields
        chartSetParameters.Add("Motor Volts", New String() {"Motor 1 Voltage", "Motor 2 Voltage", "Motor 3 Voltage", "Motor 4 Voltage", "Motor 5 Voltage", "Motor 6 Voltage", "Motor 7 Voltage", "Motor 8 Voltage"})
        chartSetScales.Add("Motor Volts", New Double() {5, 5, 5, 5, 5, 5, 5, 5})
        chartSetOffsets.Add("Motor Volts", New Double() {-25, -25, -25, -25, -25, -25, -25, -25})
        chartSetMap.Add("Motor Volts", New Integer() {0, 1, 2, 3, 4, 5, 6, 7})
        chartSetAutoOffsets.Add("Motor Volts", New Boolean() {False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Motor Volts", New Boolean() {True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Motor Volts", 30)

        ' motor array, motor temp array, motor power array and motor voltage array fields
        chartSetParameters.Add("Motor Current", New String() {"Motor 1 Current", "Motor 2 Current", "Motor 3 Current", "Motor 4 Current", "Motor 5 Current", "Motor 6 Current", "Motor 7 Current", "Motor 8 Current"})
        chartSetScales.Add("Motor Current", New Double() {5, 5, 5, 5, 5, 5, 5, 5})
        chartSetOffsets.Add("Motor Current", New Double() {-25, -25, -25, -25, -25, -25, -25, -25})
        chartSetMap.Add("Motor Current", New Integer() {0, 1, 2, 3, 4, 5, 6, 7})
        chartSetAutoOffsets.Add("Motor Current", New Boolean() {False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Motor Current", New Boolean() {True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Motor Current", 30)

        ' motor ticks array, motor temp array, motor power array and motor voltage array fields
        chartSetParameters.Add("Motor RPM", New String() {"Motor 1 RPM", "Motor 2 RPM", "Motor 3 RPM", "Motor 4 RPM", "Motor 5 RPM", "Motor 6 RPM", "Motor 7 RPM", "Motor 8 RPM"})
        ' Scale 1000 with offset -5000 keeps the same -5 ratio as the other motor sets, just a
        ' thousand times larger.
        chartSetScales.Add("Motor RPM", New Double() {1000, 1000, 1000, 1000, 1000, 1000, 1000, 1000})
        chartSetOffsets.Add("Motor RPM", New Double() {-5000, -5000, -5000, -5000, -5000, -5000, -5000, -5000})
        chartSetMap.Add("Motor RPM", New Integer() {0, 1, 2, 3, 4, 5, 6, 7})
        chartSetAutoOffsets.Add("Motor RPM", New Boolean() {False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Motor RPM", New Boolean() {True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Motor RPM", 30)

        chartSetParameters.Add("Motor Vibration", New String() {"Motor 1 Vibration", "Motor 2 Vibration", "Motor 3 Vibration", "Motor 4 Vibration", "Motor 5 Vibration", "Motor 6 Vibration", "Motor 7 Vibration", "Motor 8 Vibration"})
        chartSetScales.Add("Motor Vibration", New Double() {10, 10, 10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("Motor Vibration", New Double() {-50, -50, -50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motor Vibration", New Integer() {0, 1, 2, 3, 4, 5, 6, 7})
        chartSetAutoOffsets.Add("Motor Vibration", New Boolean() {False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Motor Vibration", New Boolean() {True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Motor Vibration", 30)

        chartSetParameters.Add("Motor Fault", New String() {"Motor 1 Fault", "Motor 2 Fault", "Motor 3 Fault", "Motor 4 Fault", "Motor 5 Fault", "Motor 6 Fault", "Motor 7 Fault", "Motor 8 Fault"})
        chartSetScales.Add("Motor Fault", New Double() {50, 50, 50, 50, 50, 50, 50, 50})
        chartSetOffsets.Add("Motor Fault", New Double() {-250, -250, -250, -250, -250, -250, -250, -250})
        chartSetMap.Add("Motor Fault", New Integer() {0, 1, 2, 3, 4, 5, 6, 7})
        chartSetAutoOffsets.Add("Motor Fault", New Boolean() {False, False, False, False, False, False, False, False})
        ' Motor Fault is fully registered but every one of its eight traces starts disabled.
        chartSetEnable.Add("Motor Fault", New Boolean() {False, False, False, False, False, False, False, False})
        chartSetAttribs.Add("Motor Fault", 30)

        chartSetParameters.Add("Gyros", New String() {"Roll Rate", "Pitch Rate", "Yaw Rate"})
        chartSetScales.Add("Gyros", New Double() {10, 10, 10})
        chartSetOffsets.Add("Gyros", New Double() {0, 0, 0})
        chartSetMap.Add("Gyros", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Gyros", New Boolean() {False, False, False})
        chartSetEnable.Add("Gyros", New Boolean() {True, True, True})
        chartSetAttribs.Add("Gyros", 21)

        chartSetParameters.Add("Accelerometer", New String() {"Accel X", "Accel Y", "Accel Z", "Accel Magnitude"})
        ' Fractional scales are allowed: the three axes use 0.2 and the magnitude uses 0.5, all
        ' with zero offset.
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
        ' The offset-to-scale ratios vary here: -10 for 2 is -5 times, -50 for 5 is -10 times, and
        ' -900 for 50 is -18 times.
        chartSetOffsets.Add("General", New Double() {-10, -50, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("General", New Boolean() {False, False, False})
        chartSetEnable.Add("General", New Boolean() {True, True, True})
        ' This set takes its attribute from the named constant ATTRIB_STATUS rather than an
        ' integer literal.
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Servos", New String() {"Servo Tilt", "Servo Roll", "Servo Shutter", "Camera Tilt", "Camera Roll", "Camera Tilt Cmd"})
        ' The last two camera traces use scale 20 with offset 0, unlike the first four, which use
        ' 150 with offset -1500.
        chartSetScales.Add("Servos", New Double() {150, 150, 150, 150, 20, 20})
        chartSetOffsets.Add("Servos", New Double() {-1500, -1500, -1500, -1500, 0, 0})
        ' Map values are not simply array positions: the six traces map to 0 to 3, then 6 and 7,
        ' skipping 4 and 5. Position 4, "Camera Roll", carries map value 6.
        chartSetMap.Add("Servos", New Integer() {0, 1, 2, 3, 6, 7})
        chartSetAutoOffsets.Add("Servos", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Servos", New Boolean() {True, True, True, True, True, True})
        chartSetAttribs.Add("Servos", 18)

        chartSetParameters.Add("GPS", New String() {"Latitude", "Longitude", "GPS Height", "GPS Ground Speed", "GPS Hacc", "GPS Sacc", "SBAS PRN", "SBAS Mode", "SBAS System"})
        chartSetScales.Add("GPS", New Double() {10, 10, 10, 10, 0.5, 0.5, 1, 1, 1})
        chartSetOffsets.Add("GPS", New Double() {0, 0, 0, 0, -2.5, -2.5, -5, -5, -5})
        ' The map skips 4 and 5 here too. Positions 4 to 8 (Hacc, Sacc and the three SBAS traces)
        ' carry map values 6 to 10.
        chartSetMap.Add("GPS", New Integer() {0, 1, 2, 3, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("GPS", New Boolean() {False, False, False, False, False, False, False, False, False})
        ' The three SBAS traces at positions 6 to 8 start disabled; the first six GPS traces are
        ' enabled.
        chartSetEnable.Add("GPS", New Boolean() {True, True, True, True, True, True, False, False, False})
        chartSetAttribs.Add("GPS", 4)

        chartSetParameters.Add("Radio", New String() {"RC cmd Pitch", "RC cmd Roll", "RC cmd Yaw", "RC cmd Throttle", "RC cmd Mode", "RC cmd Shutter", "RC cmd Cam Tilt", "RC cmd Velocity Clamp", "RC cmd Climb Rate Clamp", "RC cmd Home Switch", "RC cmd Disarm Safety Switch"})
        chartSetScales.Add("Radio", New Double() {100, 100, 100, 100, 100, 100, 100, 100, 100, 100, 100})
        ' All eleven radio traces share scale 100 and offset -1500, which is -15 times the scale.
        ' Each map value equals its position, 0 to 10.
        chartSetOffsets.Add("Radio", New Double() {-1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("Radio", New Boolean() {False, False, False, False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Radio", New Boolean() {True, True, True, True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

    End Sub

End Module
