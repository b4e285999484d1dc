' Registers named chart sets by adding entries under the same key to seven parallel collections:
' parameter names, scales, offsets, map indices, auto-offset flags, enable flags and a single
' attribute value. Within a set, the per-parameter arrays line up by position, so index k of each
' array describes the k-th parameter name, and the arrays must keep equal lengths when edited.
' DefineChartSets_hw2_comms0 defines eleven sets, while DefineChartSets_default defines only
' General, with the same General values as the first. A timer tick handler closes popupForm if it
' has not been disposed.
Partial Module ParameterBuilder


    ''' <summary>
    ''' Each block below writes one key into all seven collections, so adding a parameter means
    ''' extending every array of that block by one element at the same position.
    ''' </summary>
    Sub DefineChartSets_hw2_comms0()

        chartSetParameters.Add("Attitude", {"Attitude Roll", "Attitude Pitch", "Attitude Yaw"})
        chartSetScales.Add("Attitude", {10, 10, 50})
        chartSetOffsets.Add("Attitude", {0, 0, 0})
        chartSetMap.Add("Attitude", {0, 1, 2})
        chartSetAutoOffsets.Add("Attitude", {False, False, False})
        chartSetEnable.Add("Attitude", {True, True, True})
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

        ' Eleven parameters here, so each array in this block must hold eleven elements.
        chartSetParameters.Add("Motors", {"Motor 1", "Motor 2", "Motor 3", "Motor 4", "Motor 5", "Motor 6", "Motor 7", "Motor 8", "Hover Thrust", "Idle Thrust", "Thrust"})
        chartSetScales.Add("Motors", {10, 10, 10, 10, 10, 10, 10, 10, 10, 10, 10})
        chartSetOffsets.Add("Motors", {-50, -50, -50, -50, -50, -50, -50, -50, -50, -50, -50})
        chartSetMap.Add("Motors", {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
        chartSetAutoOffsets.Add("Motors", {False, False, False, False, False, False, False, False, False, False, False})
        ' Only the eight motor channels start enabled; Hover Thrust, Idle Thrust and Thrust at
        ' positions 8 to 10 share the same scale and offset but start disabled.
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
        chartSetOffsets.Add("General", {-10, -50, -900})
        chartSetMap.Add("General", {0, 1, 2})
        chartSetAutoOffsets.Add("General", {False, False, False})
        chartSetEnable.Add("General", {True, True, True})
        ' General uses the ATTRIB_STATUS constant, whereas every other set here uses a numeric
        ' literal.
        chartSetAttribs.Add("General", ATTRIB_STATUS)

        chartSetParameters.Add("Servos", {"Servo Tilt", "Servo Roll", "Servo Shutter", "Camera Tilt", "Camera Roll", "Camera Tilt Cmd"})
        chartSetScales.Add("Servos", {150, 150, 150, 150, 20, 20})
        chartSetOffsets.Add("Servos", {-1500, -1500, -1500, -1500, 0, 0})
        ' Map values skip 4 and 5, so the six servo parameters map to 0, 1, 2, 3, 6 and 7; for
        ' example, Camera Roll at position 4 pairs with scale 20, offset 0 and map value 6.
        chartSetMap.Add("Servos", {0, 1, 2, 3, 6, 7})
        chartSetAutoOffsets.Add("Servos", {False, False, False, False, False, False})
        chartSetEnable.Add("Servos", {True, True, True, True, True, True})
        chartSetAttribs.Add("Servos", 18)

        chartSetParameters.Add("GPS", {"Latitude", "Longitude", "GPS Altitude", "GPS Ground Speed", "GPS Hacc"})
        chartSetScales.Add("GPS", {10, 10, 10, 10, 1})
        chartSetOffsets.Add("GPS", {0, 0, 0, 0, -5})
        chartSetMap.Add("GPS", {0, 1, 2, 3, 4})
        chartSetAutoOffsets.Add("GPS", {False, False, False, False, False})
        chartSetEnable.Add("GPS", {True, True, True, True, True})
        chartSetAttribs.Add("GPS", 4)

        ' The name list continues onto the next line and holds nine names, matching the nine
        ' elements in each array that follows.
        chartSetParameters.Add("Radio", {"RC cmd Pitch", "RC cmd Roll", "RC cmd Yaw", "RC cmd Throttle", "RC cmd Mode",
                                         "RC cmd Shutter", "RC cmd Cam Tilt", "RC cmd Velocity Clamp", "RC cmd Climb Rate Clamp"})
        chartSetScales.Add("Radio", {100, 100, 100, 100, 100, 100, 100, 100, 100})
        chartSetOffsets.Add("Radio", {-1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500, -1500})
        chartSetMap.Add("Radio", {0, 1, 2, 3, 4, 5, 6, 7, 8})
        chartSetAutoOffsets.Add("Radio", {False, False, False, False, False, False, False, False, False})
        chartSetEnable.Add("Radio", {True, True, True, True, True, True, True, True, True})
        chartSetAttribs.Add("Radio", 8)
    End Sub
    ''' <summary>
    ''' Defines only the General set, with the same values as the General block above; running both
    ''' subs against the same collections adds the General key twice.
    ''' </summary>
    Sub DefineChartSets_default()

        chartSetParameters.Add("General", {"Battery Voltage", "Temperature", "Pressure"})
        chartSetScales.Add("General", {2, 5, 50})
        chartSetOffsets.Add("General", {-10, -50, -900})
        chartSetMap.Add("General", {0, 1, 2})
        chartSetAutoOffsets.Add("General", {False, False, False})
        chartSetEnable.Add("General", {True, True, True})
        chartSetAttribs.Add("General", ATTRIB_STATUS)
    End Sub

    ''' <summary>
    ''' Calls Close only when IsNotDisposed returns True for popupForm, so a form that is already
    ''' disposed is left alone.
    ''' </summary>
    Private Sub Timer1Tick(sender As Object, e As EventArgs)
        If IsNotDisposed(popupForm) Then
            popupForm.Close()
        End If
    End Sub
End Module
