' Fills a group of shared collections with chart-set definitions, with one routine for each
' configuration. Each chart set is stored under the same string key in seven collections:
' parameter names, scales, offsets, a map of integers, auto-offset flags, enable flags and a
' single attribute code. The five array-valued collections run in parallel, so element i of each
' describes the i-th parameter name. The two routines both use the keys "Attitude" and "General",
' so they define alternative layouts for the same set names.
Partial Module ParameterBuilder


    ''' <summary>
    ''' Defines nine chart sets. To add a set, add one entry to all seven collections under an
    ''' identical key, and give each array the same length as that set's parameter-name array.
    ''' </summary>
    Public Sub DefineChartSets_hw7_comms1()

        chartSetParameters.Add("Attitude", New String() {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        chartSetScales.Add("Attitude", New Double() {10, 10, 50})
        chartSetOffsets.Add("Attitude", New Double() {0, 0, 0})
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        ' The Boolean arrays are written with integer literals, which Visual Basic converts: 0
        ' becomes False and any nonzero value becomes True. Here {0, 0, 0} turns auto offset off
        ' for all three attitude entries.
        chartSetAutoOffsets.Add("Attitude", New Boolean() {0, 0, 0})
        chartSetEnable.Add("Attitude", New Boolean() {1, 1, 1})
        chartSetAttribs.Add("Attitude", 2)

        chartSetParameters.Add("Rates", New String() {"Roll Rate", "Pitch Rate", "Yaw Rate"})
        chartSetScales.Add("Rates", New Double() {10, 10, 10})
        chartSetOffsets.Add("Rates", New Double() {0, 0, 0})
        chartSetMap.Add("Rates", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Rates", New Boolean() {0, 0, 0})
        chartSetEnable.Add("Rates", New Boolean() {1, 1, 1})
        chartSetAttribs.Add("Rates", 21)

        ' Acceleration has six entries, so each of its five arrays must also hold six elements in
        ' the same order as these names.
        chartSetParameters.Add("Acceleration", New String() {"Accel North Filt", "Accel East Filt", "Accel Up Filt", "GPS Accel North", "GPS Accel East", "GPS Accel Up"})
        chartSetScales.Add("Acceleration", New Double() {2, 2, 2, 2, 2, 2})
        chartSetOffsets.Add("Acceleration", New Double() {0, 0, 0, 0, 0, 0})
        chartSetMap.Add("Acceleration", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Acceleration", New Boolean() {0, 0, 0, 0, 0, 0})
        chartSetEnable.Add("Acceleration", New Boolean() {1, 1, 1, 1, 1, 1})
        chartSetAttribs.Add("Acceleration", 23)

        chartSetParameters.Add("Velocity", New String() {"Velocity North", "Velocity East", "GPS Velocity North", "GPS Velocity East", "Climb Rate", "GPS Climb Rate"})
        chartSetScales.Add("Velocity", New Double() {1, 1, 1, 1, 1, 1})
        chartSetOffsets.Add("Velocity", New Double() {0, 0, 0, 0, 0, 0})
        ' The map values skip 4 and 5, so they are not the same as the element positions. Climb
        ' Rate sits at position 4 but has map value 6, and GPS Climb Rate sits at position 5 with
        ' map value 7.
        chartSetMap.Add("Velocity", New Integer() {0, 1, 2, 3, 6, 7})
        chartSetAutoOffsets.Add("Velocity", New Boolean() {0, 0, 0, 0, 0, 0})
        chartSetEnable.Add("Velocity", New Boolean() {1, 1, 1, 1, 1, 1})
        chartSetAttribs.Add("Velocity", 24)

        chartSetParameters.Add("Position", New String() {"North", "East", "GPS North", "GPS East", "Altitude", "GPS Altitude", "Barometric Altitude"})
        chartSetScales.Add("Position", New Double() {1, 1, 1, 1, 1, 1, 1})
        chartSetOffsets.Add("Position", New Double() {0, 0, 0, 0, 0, 0, 0})
        ' Here AutoOffsets is added before Map, unlike in the other sets. The order does not
        ' matter because each collection is keyed by the set name on its own.
        chartSetAutoOffsets.Add("Position", New Boolean() {0, 0, 0, 0, 0, 0, 0})
        ' The map follows the Velocity pattern and skips 4 and 5, then adds 8 for Barometric
        ' Altitude at position 6.
        chartSetMap.Add("Position", New Integer() {0, 1, 2, 3, 6, 7, 8})
        chartSetEnable.Add("Position", New Boolean() {1, 1, 1, 1, 1, 1, 1})
        chartSetAttribs.Add("Position", 25)

        chartSetParameters.Add("Body Acceleration", New String() {"Accel Body X Filt", "Accel Body Y Filt", "Accel Body Z Filt"})
        chartSetScales.Add("Body Acceleration", New Double() {2, 2, 2})
        chartSetOffsets.Add("Body Acceleration", New Double() {0, 0, 0})
        chartSetMap.Add("Body Acceleration", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Body Acceleration", New Boolean() {0, 0, 0})
        chartSetEnable.Add("Body Acceleration", New Boolean() {1, 1, 1})
        chartSetAttribs.Add("Body Acceleration", 7)


        chartSetParameters.Add("Body Velocity", New String() {"Velocity Body X", "Velocity Body Y", "Velocity Body Z"})
        chartSetScales.Add("Body Velocity", New Double() {2, 2, 2})
        chartSetOffsets.Add("Body Velocity", New Double() {0, 0, 0})
        chartSetMap.Add("Body Velocity", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Body Velocity", New Boolean() {0, 0, 0})
        chartSetEnable.Add("Body Velocity", New Boolean() {1, 1, 1})
        chartSetAttribs.Add("Body Velocity", 8)

        chartSetParameters.Add("GPS", New String() {"Latitude", "Longitude", "GPS Height", "GPS Ground Speed", "GPS Hacc", "GPS Vacc", "GPS Sacc"})
        ' All seven GPS entries share a scale of 10, from Latitude through GPS Sacc.
        chartSetScales.Add("GPS", New Double() {10, 10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("GPS", New Double() {0, 0, 0, 0, 0, 0, 0})
        chartSetMap.Add("GPS", New Integer() {0, 1, 2, 3, 4, 5, 6})
        chartSetAutoOffsets.Add("GPS", New Boolean() {0, 0, 0, 0, 0, 0, 0})
        chartSetEnable.Add("GPS", New Boolean() {1, 1, 1, 1, 1, 1, 1})
        chartSetAttribs.Add("GPS", 4)

        chartSetParameters.Add("General", New String() {"Battery Voltage", "Temperature", "Pressure"})
        chartSetScales.Add("General", New Double() {2, 10, 50})
        ' The offsets pair with the scales by position: Battery Voltage has scale 2 and offset
        ' -10, Temperature has 10 and -30, and Pressure has 50 and -900.
        chartSetOffsets.Add("General", New Double() {-10, -30, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("General", New Boolean() {0, 0, 0})
        ' Pressure is defined but its enable flag is 0 (False), so only Battery Voltage and
        ' Temperature start enabled.
        chartSetEnable.Add("General", New Boolean() {1, 1, 0})
        ' General uses the named constant ATTRIB_STATUS, while the other sets in this routine use
        ' literal codes.
        chartSetAttribs.Add("General", ATTRIB_STATUS)

    End Sub


    ''' <summary>
    ''' Defines four chart sets. Attitude and General reuse key names from the other routine, but
    ''' with different parameter names and attribute codes. General here also adds a fourth entry,
    ''' Charge Used.
    ''' </summary>
    Public Sub DefineChartSets_hw5_comms5()

        chartSetParameters.Add("Attitude", New String() {"Roll", "Pitch", "Yaw"})
        chartSetScales.Add("Attitude", New Double() {10, 10, 50})
        chartSetOffsets.Add("Attitude", New Double() {0, 0, 0})
        chartSetMap.Add("Attitude", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", New Boolean() {0, 0, 0})
        chartSetEnable.Add("Attitude", New Boolean() {1, 1, 1})
        chartSetAttribs.Add("Attitude", 18)

        chartSetParameters.Add("Motors", New String() {"Motor Tilt", "Motor Roll", "Motor Pan"})
        chartSetScales.Add("Motors", New Double() {20, 20, 20})
        chartSetOffsets.Add("Motors", New Double() {0, 0, 0})
        chartSetMap.Add("Motors", New Integer() {0, 1, 2})
        chartSetAutoOffsets.Add("Motors", New Boolean() {0, 0, 0})
        chartSetEnable.Add("Motors", New Boolean() {1, 1, 1})
        chartSetAttribs.Add("Motors", 9)

        chartSetParameters.Add("General", New String() {"Battery Voltage", "Charge Used", "Temperature", "Pressure"})
        ' Charge Used pairs with scale 1000 and offset -5000, which are much larger than its
        ' neighbours' values, so any edit here must keep the positions aligned.
        chartSetScales.Add("General", New Double() {2, 1000, 5, 50})
        chartSetOffsets.Add("General", New Double() {-10, -5000, -50, -900})
        chartSetMap.Add("General", New Integer() {0, 1, 2, 3})
        chartSetAutoOffsets.Add("General", New Boolean() {0, 0, 0, 0})
        ' Charge Used (position 1) is disabled, while Battery Voltage, Temperature and Pressure
        ' stay enabled.
        chartSetEnable.Add("General", New Boolean() {1, 0, 1, 1})
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Radio", New String() {"RC cmd Mode", "RC cmd Tilt", "RC cmd Pan", "RC cmd Roll Trim", "RC cmd Pan Rate", "RC cmd Tilt Rate"})
        chartSetScales.Add("Radio", New Double() {100, 100, 100, 100, 100, 100})
        ' All six radio entries share the offset -1500 and the scale 100 on the line above,
        ' applied position by position.
        chartSetOffsets.Add("Radio", New Double() {-1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", New Integer() {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Radio", New Boolean() {0, 0, 0, 0, 0, 0})
        chartSetEnable.Add("Radio", New Boolean() {1, 1, 1, 1, 1, 1})
        ' Radio uses attribute code 8, the same value that Body Velocity uses in the other
        ' routine.
        chartSetAttribs.Add("Radio", 8)

    End Sub

End Module
