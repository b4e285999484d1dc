' Registers named chart sets for two hardware and comms combinations by filling seven shared keyed
' collections. Each set gets exactly one entry per collection, all under the same name. The
' per-channel arrays within a set line up by index. Both routines write the same collections and
' reuse the names "Attitude", "Motors", "General" and "Radio", so running both against the same
' collections would add those keys twice. Choosing which routine runs is left to callers.
Partial Module ParameterBuilder

#Region "Service Mode"

#End Region

#Region "Chart Builders"

    ''' <summary>
    ''' Registers the chart sets for hardware 2 with comms 3. Each set name is used as the key in
    ''' all seven collections, so a set added to one collection must be added to every other under
    ''' the same spelling.
    ''' </summary>
    Public Sub DefineChartSets_hw2_comms3()

        ' The arrays of one set are parallel. Index i in the parameter-name array matches index i
        ' in the scale, offset, map, auto-offset and enable arrays, so all six must stay the same
        ' length (three here). Growing one without the others leaves a channel with no value.
        chartSetParameters.Add("Attitude", New String() {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        chartSetScales.Add("Attitude", New Double() {10, 10, 50})
        chartSetOffsets.Add("Attitude", New Double() {0, 0, 0})
        ' An identity map: entry 0 reads channel 0, entry 1 reads channel 1, and so on. Most sets
        ' use this layout; Servos is the exception.
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", New Boolean() {False, False, False})
        chartSetEnable.Add("Attitude", New Boolean() {True, True, True})
        ' Attributes are one integer per set, not an array per channel. Most sets use a bare
        ' number here; General uses a named constant instead.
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
        ' Here the auto-offset entry is added before the map entry, unlike the other sets. The
        ' order across collections does not matter, because every collection is read back by set
        ' name.
        chartSetAutoOffsets.Add("Position", New Boolean() {False, False, False})
        chartSetMap.Add("Position", New Integer() {0, 1, 2})
        chartSetEnable.Add("Position", New Boolean() {True, True, True})
        chartSetAttribs.Add("Position", 26)

        chartSetParameters.Add("Motors", New String() {"Motor 1", "Motor 2", "Motor 3", "Motor 4", _
                                                       "Motor 5", "Motor 6", "Motor 7", "Motor 8", _
                                                       "Hover Thrust", "Idle Thrust", "Thrust"})
        chartSetScales.Add("Motors", New Double() {10, 10, 10, 10, _
                                                   10, 10, 10, 10, _
                                                   10, 10, 10})
        ' All eleven motor entries share scale 10 and offset -50. Adding a motor means adding the
        ' same pair at the matching index.
        chartSetOffsets.Add("Motors", New Double() {-50, -50, -50, -50, _
                                                    -50, -50, -50, -50, _
                                                    -50, -50, -50})
        chartSetMap.Add("Motors", New Integer() {0, 1, 2, 3, _
                                                 4, 5, 6, 7, _
                                                 8, 9, 10})
        chartSetAutoOffsets.Add("Motors", New Boolean() {False, False, False, False, _
                                                        False, False, False, False, _
                                                        False, False, False})
        ' Only the first eight entries start enabled. Hover Thrust, Idle Thrust and Thrust are
        ' fully registered, with scale, offset and map channels 8 to 10, but begin switched off,
        ' so enabling one needs only this flag.
        chartSetEnable.Add("Motors", New Boolean() {True, True, True, True, _
                                                    True, True, True, True, _
                                                    False, False, False})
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
        ' Unlike the other sets, each General channel has its own scale and offset pair: 2 with
        ' -10, 5 with -50, and 50 with -900.
        chartSetOffsets.Add("General", New Double() {-10, -50, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("General", New Boolean() {False, False, False})
        chartSetEnable.Add("General", New Boolean() {True, True, True})
        ' ATTRIB_STATUS is the only named attribute in this routine. The hardware-5 General set
        ' uses the same constant.
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Servos", New String() {"Servo Tilt", "Servo Roll", "Servo Shutter", _
                                                       "Camera Tilt", "Camera Roll", "Camera Tilt Cmd"})
        ' The first four servo entries share scale 150 and offset -1500. The two camera entries at
        ' indices 4 and 5 use scale 20 and offset 0.
        chartSetScales.Add("Servos", New Double() {150, 150, 150, 150, _
                                                   20, 20})
        chartSetOffsets.Add("Servos", New Double() {-1500, -1500, -1500, -1500, _
                                                    0, 0})
        ' Map entries 4 and 5 are skipped, so the last two servo entries point at channels 6 and 7.
        chartSetMap.Add("Servos", New Integer() {0, 1, 2, 3, _
                                                 6, 7})
        chartSetAutoOffsets.Add("Servos", New Boolean() {False, False, False, False, _
                                                         False, False})
        chartSetEnable.Add("Servos", New Boolean() {True, True, True, True, _
                                                    True, True})
        chartSetAttribs.Add("Servos", 18)

        chartSetParameters.Add("GPS", New String() {"Latitude", "Longitude", "GPS Altitude", "GPS Ground Speed", "GPS Hacc"})
        ' GPS Hacc, at index 4, is the only GPS entry with scale 1 and offset -5. The other four
        ' GPS entries share scale 10 and offset 0.
        chartSetScales.Add("GPS", New Double() {10, 10, 10, 10, _
                                                 1})
        chartSetOffsets.Add("GPS", New Double() {0, 0, 0, 0, _
                                                -5})
        chartSetMap.Add("GPS", New Integer() {0, 1, 2, 3, _
                                              4})
        chartSetAutoOffsets.Add("GPS", New Boolean() {False, False, False, False, _
                                                    False})
        chartSetEnable.Add("GPS", New Boolean() {True, True, True, True, _
                                                True})
        chartSetAttribs.Add("GPS", 4)

        chartSetParameters.Add("Radio", New String() {"RC cmd Pitch", "RC cmd Roll", "RC cmd Yaw", "RC cmd Throttle", _
                                                      "RC cmd Mode", "RC cmd Shutter", "RC cmd Cam Tilt", _
                                                      "RC cmd Velocity Clamp", "RC cmd Climb Rate Clamp", "RC cmd Home Switch"})
        ' All ten radio entries share scale 100 and offset -1500, with an identity map over
        ' channels 0 to 9.
        chartSetScales.Add("Radio", New Double() {100, 100, 100, 100, _
                                                  100, 100, 100, _
                                                  100, 100, 100})
        chartSetOffsets.Add("Radio", New Double() {-1500, -1500, -1500, -1500, _
                                                    -1500, -1500, -1500, _
                                                    -1500, -1500, -1500})
        chartSetMap.Add("Radio", New Integer() {0, 1, 2, 3, _
                                                4, 5, 6, 7, _
                                                8, 9})
        chartSetAutoOffsets.Add("Radio", New Boolean() {False, False, False, False, _
                                                        False, False, False, False, _
                                                        False, False})
        chartSetEnable.Add("Radio", New Boolean() {True, True, True, True, _
                                                    True, True, True, True, _
                                                    True, True})
        chartSetAttribs.Add("Radio", 8)


    End Sub

    ''' <summary>
    ''' Registers the chart sets for hardware 5 with comms 0, using the same seven collections and
    ''' the same key-per-collection rule. Only four sets are defined. Names shared with hardware 2
    ''' carry different contents: Attitude lists "Roll" rather than "Attitude Roll", Motors has
    ''' three entries, and Radio has six. Any lookup by set name therefore gets different parameter
    ''' lists depending on which routine ran.
    ''' </summary>
    Public Sub DefineChartSets_hw5_comms0()

        chartSetParameters.Add("Attitude", New String() {"Roll", "Pitch", "Yaw"})
        chartSetScales.Add("Attitude", New Double() {10, 10, 50})
        chartSetOffsets.Add("Attitude", New Double() {0, 0, 0})
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", New Boolean() {False, False, False})
        chartSetEnable.Add("Attitude", New Boolean() {True, True, True})
        ' Attitude takes attribute 18 here but 2 under hardware 2. Attribute values are set per
        ' routine, not per set name.
        chartSetAttribs.Add("Attitude", 18)

        chartSetParameters.Add("Motors", New String() {"Motor Tilt", "Motor Roll", "Motor Pan"})
        chartSetScales.Add("Motors", New Double() {20, 20, 20})
        ' The three motor entries use scale 20 with no offset, unlike the -50 offset on the
        ' hardware-2 motors.
        chartSetOffsets.Add("Motors", New Double() {0, 0, 0})
        chartSetMap.Add("Motors", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Motors", New Boolean() {False, False, False})
        chartSetEnable.Add("Motors", New Boolean() {True, True, True})
        chartSetAttribs.Add("Motors", 9)

        chartSetParameters.Add("General", New String() {"Battery Voltage", "Charge Used", "Temperature", "Pressure"})
        ' Charge Used, at index 1, has its own scale 1000 and offset -5000. The other three
        ' entries keep the same pairs as the hardware-2 General set.
        chartSetScales.Add("General", New Double() {2, 1000, 5, 50})
        chartSetOffsets.Add("General", New Double() {-10, -5000, -50, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add("General", New Boolean() {False, False, False, False})
        ' Charge Used is registered but starts disabled. The other three General entries start
        ' enabled.
        chartSetEnable.Add("General", New Boolean() {True, False, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Radio", New String() {"RC cmd Mode", "RC cmd Tilt", "RC cmd Pan", "RC cmd Roll Trim", _
                                                       "RC cmd Pan Rate", "RC cmd Tilt Rate"})
        chartSetScales.Add("Radio", New Double() {100, 100, 100, 100, _
                                                   100, 100})
        ' All six radio entries share offset -1500, written on one line here, so the array length
        ' must still match the six names above.
        chartSetOffsets.Add("Radio", New Double() {-1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Radio", New Boolean() {False, False, False, False, False, False})
        chartSetEnable.Add("Radio", New Boolean() {True, True, True, True, True, True})
        ' Radio keeps attribute 8, the same value used for the hardware-2 Radio set.
        chartSetAttribs.Add("Radio", 8)


    End Sub

#End Region

End Module
