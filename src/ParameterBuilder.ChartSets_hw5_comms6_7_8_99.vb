Partial Module ParameterBuilder


    ''' <summary>
    ''' Fills the chart set tables for hardware 5 with comms 6. Each group is added under one key in
    ''' every table, and within a group the array entries line up by position with the parameter
    ''' names.
    ''' </summary>
    Public Sub DefineChartSets_hw5_comms6()

        'Attitude parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Attitude", {"Roll", "Pitch", "Yaw"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Attitude", {10, 10, 50})
        chartSetOffsets.Add("Attitude", {0, 0, 0})
        ' Map entries run in the same order as the names, so Roll takes 0, Pitch 1 and Yaw 2.
        chartSetMap.Add("Attitude", {0, 1, 2})
        ' Auto offset is off for every trace of every group in all four of these versions.
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
        chartSetAttribs.Add("Attitude", 22)


        'Motor parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Motors", {"Motor Tilt", "Motor Roll", "Motor Pan"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Motors", {20, 20, 20})
        chartSetOffsets.Add("Motors", {0, 0, 0})
        chartSetMap.Add("Motors", {0, 1, 2})
        chartSetAutoOffsets.Add("Motors", {False, False, False})
        chartSetEnable.Add("Motors", {True, True, True})
        chartSetAttribs.Add("Motors", 9)


        'General parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("General", {"Battery Voltage", "Charge Used", "Temperature", "Pressure"})
        '    Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("General", {2, 1000, 5, 50})
        ' Offsets follow the order of the names, so -10 belongs to Battery Voltage, -5000 to
        ' Charge Used, -50 to Temperature and -900 to Pressure.
        chartSetOffsets.Add("General", {-10, -5000, -50, -900})
        chartSetMap.Add("General", {0, 1, 2, 3})
        chartSetAutoOffsets.Add("General", {False, False, False, False})
        ' Charge Used is the only general trace that is added switched off. The other three start
        ' enabled.
        chartSetEnable.Add("General", {True, False, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)
        'will fake it and put these extracted parameters in the Status sets


        'Radio PWM in parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Radio", {"RC cmd Mode", "RC cmd Tilt", "RC cmd Pan", "RC cmd Roll Trim", "RC cmd Pan Rate", "RC cmd Tilt Rate"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Radio", {100, 100, 100, 100, 100, 100})
        'Note: offsets calculated and set in the data maps in a later code section
        chartSetOffsets.Add("Radio", {-1500, -1500, -1500, -1500, -1500, -1500})
        'does the data map
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5})
        ' Every RC command channel uses the same scale of 100 and the same offset of -1500, so the
        ' traces share one footing on the chart.
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

    End Sub

    ''' <summary>
    ''' Uses the same Attitude, Motors and General groups as comms 6. Only the Radio group differs.
    ''' </summary>
    Public Sub DefineChartSets_hw5_comms99()

        'Attitude parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Attitude", {"Roll", "Pitch", "Yaw"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Attitude", {10, 10, 50})
        chartSetOffsets.Add("Attitude", {0, 0, 0})
        chartSetMap.Add("Attitude", {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
        chartSetAttribs.Add("Attitude", 22)


        'Motor parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Motors", {"Motor Tilt", "Motor Roll", "Motor Pan"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Motors", {20, 20, 20})
        chartSetOffsets.Add("Motors", {0, 0, 0})
        chartSetMap.Add("Motors", {0, 1, 2})
        chartSetAutoOffsets.Add("Motors", {False, False, False})
        chartSetEnable.Add("Motors", {True, True, True})
        chartSetAttribs.Add("Motors", 9)


        'General parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("General", {"Battery Voltage", "Charge Used", "Temperature", "Pressure"})
        '    Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("General", {2, 1000, 5, 50})
        chartSetOffsets.Add("General", {-10, -5000, -50, -900})
        chartSetMap.Add("General", {0, 1, 2, 3})
        chartSetAutoOffsets.Add("General", {False, False, False, False})
        chartSetEnable.Add("General", {True, False, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)
        'will fake it and put these extracted parameters in the Status sets


        'Radio PWM in parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Radio", {"RC cmd Mode", "RC cmd Tilt", "RC cmd Pan", "RC cmd Roll Trim", "RC cmd Pan Rate", "RC cmd Tilt Rate"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Radio", {100, 100, 100, 100, 100, 100})
        'Note: offsets calculated and set in the data maps in a later code section
        chartSetOffsets.Add("Radio", {-1500, -1500, -1500, -1500, -1500, -1500})
        'does the data map
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

    End Sub

    ''' <summary>
    ''' Uses the same groups as comms 6. Only the Radio scale, offset, map, auto offset and enable
    ''' arrays differ.
    ''' </summary>
    Public Sub DefineChartSets_hw5_comms7()

        'Attitude parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Attitude", {"Roll", "Pitch", "Yaw"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Attitude", {10, 10, 50})
        chartSetOffsets.Add("Attitude", {0, 0, 0})
        chartSetMap.Add("Attitude", {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
        chartSetAttribs.Add("Attitude", 22)


        'Motor parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Motors", {"Motor Tilt", "Motor Roll", "Motor Pan"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Motors", {20, 20, 20})
        chartSetOffsets.Add("Motors", {0, 0, 0})
        chartSetMap.Add("Motors", {0, 1, 2})
        chartSetAutoOffsets.Add("Motors", {False, False, False})
        chartSetEnable.Add("Motors", {True, True, True})
        chartSetAttribs.Add("Motors", 9)


        'General parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("General", {"Battery Voltage", "Charge Used", "Temperature", "Pressure"})
        '    Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("General", {2, 1000, 5, 50})
        chartSetOffsets.Add("General", {-10, -5000, -50, -900})
        chartSetMap.Add("General", {0, 1, 2, 3})
        chartSetAutoOffsets.Add("General", {False, False, False, False})
        chartSetEnable.Add("General", {True, False, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)
        'will fake it and put these extracted parameters in the Status sets


        'Radio PWM in parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Radio", {"RC cmd Mode", "RC cmd Tilt", "RC cmd Pan", "RC cmd Roll Trim", "RC cmd Pan Rate", "RC cmd Tilt Rate"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Radio", {100, 100, 100, 100, 100, 100})
        'Note: offsets calculated and set in the data maps in a later code section
        chartSetOffsets.Add("Radio", {-1500, -1500, -1500, -1500, -1500, -1500})
        'does the data map
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

    End Sub


    ''' <summary>
    ''' Uses the same four groups as comms 7, plus a Target group for position north, east and up.
    ''' Of these four versions, only this one adds the Target group.
    ''' </summary>
    Public Sub DefineChartSets_hw5_comms8()

        'Attitude parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Attitude", {"Roll", "Pitch", "Yaw"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Attitude", {10, 10, 50})
        chartSetOffsets.Add("Attitude", {0, 0, 0})
        chartSetMap.Add("Attitude", {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
        chartSetAttribs.Add("Attitude", 22)


        'Motor parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Motors", {"Motor Tilt", "Motor Roll", "Motor Pan"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Motors", {20, 20, 20})
        chartSetOffsets.Add("Motors", {0, 0, 0})
        chartSetMap.Add("Motors", {0, 1, 2})
        chartSetAutoOffsets.Add("Motors", {False, False, False})
        chartSetEnable.Add("Motors", {True, True, True})
        chartSetAttribs.Add("Motors", 9)


        'General parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("General", {"Battery Voltage", "Charge Used", "Temperature", "Pressure"})
        '    Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("General", {2, 1000, 5, 50})
        chartSetOffsets.Add("General", {-10, -5000, -50, -900})
        chartSetMap.Add("General", {0, 1, 2, 3})
        chartSetAutoOffsets.Add("General", {False, False, False, False})
        chartSetEnable.Add("General", {True, False, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)
        'will fake it and put these extracted parameters in the Status sets


        'Radio PWM in parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Radio", {"RC cmd Mode", "RC cmd Tilt", "RC cmd Pan", "RC cmd Roll Trim", "RC cmd Pan Rate", "RC cmd Tilt Rate"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Radio", {100, 100, 100, 100, 100, 100})
        'Note: offsets calculated and set in the data maps in a later code section
        chartSetOffsets.Add("Radio", {-1500, -1500, -1500, -1500, -1500, -1500})
        'does the data map
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5})
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)

        'Target Position parameters 
        '-------------------------------------------------------
        chartSetParameters.Add("Target", {"Target Position North", "Target Position East", "Target Position Up"})
        'Note: multiplying factors calculated and set in the data maps in a later code section
        chartSetScales.Add("Target", {5, 5, 5})
        ' Target traces have zero offsets and keep auto offset off, like Attitude and Motors.
        chartSetOffsets.Add("Target", {0, 0, 0})
        chartSetMap.Add("Target", {0, 1, 2})
        chartSetAutoOffsets.Add("Target", {False, False, False})
        chartSetEnable.Add("Target", {True, True, True})
        chartSetAttribs.Add("Target", 27)

    End Sub


End Module
