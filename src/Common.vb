''' <summary>
''' Holds program-wide state and record types shared across forms: form references, tables keyed by
''' name for parameters, chart sets, indicators, bar graphs and metrics, a queue of byte messages,
''' and Integer codes for connection, firmware target and logon state. Version and hardware details
''' live in Shared fields. The record structures are value types whose constructors copy each
''' argument into the field of the same name. IsNotDisposed tests whether a form reference can still
''' be used, and SaveTextFile writes or appends text and reports success as a Boolean instead of
''' throwing.
''' </summary>
Module Common
    ''' <summary>
    ''' Module fields are visible to the whole program; a form stored here may be Nothing or already
    ''' disposed, which IsNotDisposed can test.
    ''' </summary>
    Public aboutForm As FormAbout
    Public aboutTitle As String = ""
    Public autotuneForm As FormAutotune
    Public compassCalForm As FormCompassCalibration
    Public configkey As Byte() = rc4.StrToByteArray("CONFIG_KEY_PLACEHOLDER")

    ''' <summary>
    ''' SortedList keeps entries ordered by key; Add throws ArgumentException on a duplicate key,
    ''' while assigning through the indexer replaces the entry.
    ''' </summary>
    Public parameterArray As New SortedList(Of String, ParameterStructure)
    Public parameterChoice As New SortedList(Of String, String())
    Public parameterDependency As New SortedList(Of String, ParametersDisabled())
    Public parameterSets As New SortedList(Of String, String())
    ''' <summary>
    ''' Plain array with no initializer, so it is Nothing until assigned.
    ''' </summary>
    Public parameterSetOrder As String()

    ''' <summary>
    ''' Chart-set tables keyed by string; chartSetAttribs holds one Integer per key, while the
    ''' others hold arrays.
    ''' </summary>
    Public chartSetParameters As New SortedList(Of String, String())
    Public chartSetScales As New SortedList(Of String, Double())
    Public chartSetOffsets As New SortedList(Of String, Double())
    Public chartSetMap As New SortedList(Of String, Integer())
    Public chartSetEnable As New SortedList(Of String, Boolean())
    Public chartSetAttribs As New SortedList(Of String, Integer)
    Public chartSetAutoOffsets As New SortedList(Of String, Boolean())

    ''' <summary>
    ''' The element types are structures, so reading an element from these collections yields a
    ''' copy; to change a field, write the whole structure back at its index or key.
    ''' </summary>
    Public indicatorArray As New List(Of IndicatorStructure)
    Public barGraphArray As New List(Of BarGraphStructure)
    Public selectedItem As New SortedList(Of String, Integer)
    Public machineFail As machineFailStructure
    Public minMaxArray As New List(Of MinMaxStructure)
    Public metrics As New SortedList(Of String, MetricsStructure)

    ''' <summary>
    ''' Each entry is a separate byte array; List(Of T) adds no locking of its own.
    ''' </summary>
    Public messageQueue As New List(Of Byte())

    ''' <summary>
    ''' Starts at LOGGED_OFF; the three logon codes below are 0, 1 and 2, and a Const may be used
    ''' before its declaration in the module.
    ''' </summary>
    Public logonState As Integer = LOGGED_OFF

    ''' <summary>
    ''' Connection kinds as distinct Integer codes from 0 to 4.
    ''' </summary>
    Public Const CONN_NONE As Integer = 0
    Public Const CONN_DIRECT As Integer = 1
    Public Const CONN_SPP As Integer = 2
    Public Const CONN_WIFI As Integer = 3
    Public Const CONN_WIFI_CFG As Integer = 4

    Public Const FW_TARGET_FLASH As Integer = 0
    Public Const FW_TARGET_SDCARD As Integer = 1

    Public Const SSID_PREFIX As String = "Priletor-"

    Public Const LOGGED_OFF As Integer = 0
    Public Const LOGON_PENDING As Integer = 1
    Public Const LOGGED_ON As Integer = 2

    ''' <summary>
    ''' Shared fields belong to the type, so guiversion.major is read without an instance and every
    ''' part of the program sees the same value.
    ''' </summary>
    Public Structure guiversion
        Public Shared major As Integer = 3
        Public Shared minor As Integer = 31
        Public Shared beta As Boolean = False
    End Structure

    ''' <summary>
    ''' Hardware fields start at zero or Nothing, except fwAddress, which starts at &amp;HC00
    ''' (3072).
    ''' </summary>
    Public Structure hwdetails
        Public Shared mac As String

        Public Shared hwType As Integer = 0
        Public Shared fwMajor As Integer = 0
        Public Shared fwMinor As Integer = 0
        Public Shared commsRev As Integer = 0
        Public Shared serialNumber As ULong = 0
        Public Shared calYear As Integer = 0
        Public Shared calMonth As Integer = 0
        Public Shared calDay As Integer = 0
        Public Shared fwAddress As UInteger = &HC00
    End Structure

    Public Structure machineFailStructure
        Public flagByteos As Integer
        Public flagBitos As Integer
        Public reasonAttrib As Byte
        Public reasonByteos As Integer
        Public reasonBitDescription As String()

        ''' <summary>
        ''' Copies each argument; the description array is stored by reference, so later changes to
        ''' the caller's array show through here.
        ''' </summary>
        Public Sub New(flagByteos As Integer, flagBitos As Integer, reasonAttrib As Byte, reasonByteos As Integer, reasonBitDescription As String())
            Me.flagByteos = flagByteos
            Me.flagBitos = flagBitos
            Me.reasonAttrib = reasonAttrib
            Me.reasonByteos = reasonByteos
            Me.reasonBitDescription = reasonBitDescription
        End Sub
    End Structure

    Public Structure ParameterStructure
        Public value As Double
        Public attrib As Byte
        Public messlen As Integer
        Public os As Integer
        Public size As Integer
        Public su As Boolean
        Public scale As Integer
        Public fs As String
        Public units As String
        Public partype As Integer

        ''' <summary>
        ''' Accepts ctrl, meta1, meta2 and meta3 but forwards only the first ten arguments, so those
        ''' four values are not kept.
        ''' </summary>
        Public Sub New(value As Double, attrib As Byte, messlen As Integer, os As Integer, size As Integer, su As Boolean, scale As Integer, fs As String, units As String, partype As Integer, ctrl As Integer, meta1 As Double, meta2 As Double, meta3 As String)
            Me.New(value, attrib, messlen, os, size, su, scale, fs, units, partype)
        End Sub

        Public Sub New(value As Double, attrib As Byte, messlen As Integer, os As Integer, size As Integer, su As Boolean, scale As Integer, fs As String, units As String, partype As Integer)
            Me.value = value
            Me.attrib = attrib
            Me.messlen = messlen
            Me.os = os
            Me.size = size
            Me.su = su
            Me.scale = scale
            Me.fs = fs
            Me.units = units
            Me.partype = partype
        End Sub
    End Structure

    Public Structure IndicatorStructure
        Public byteos As Integer
        Public bitos As Integer
        Public bitmask As Byte
        ''' <summary>
        ''' A reference to a TextIndicator, so every copy of this structure points at the same
        ''' control.
        ''' </summary>
        Public controlHandle As TextIndicator
        Public title As String
        Public selections As String()
        Public selectionColours As Color()

        Public Sub New(byteos As Integer, bitos As Integer, bitmask As Byte, handle As TextIndicator, title As String, selections As String(), selectionColours As Color())
            Me.byteos = byteos
            Me.bitos = bitos
            Me.bitmask = bitmask
            Me.controlHandle = handle
            Me.title = title
            Me.selections = selections
            Me.selectionColours = selectionColours
        End Sub
    End Structure

    Public Structure MinMaxStructure
        Public param As String
        Public min As Double
        Public max As Double
        Public license As Byte

        ''' <summary>
        ''' Argument order is param, license, min, max, which differs from the field order, so
        ''' positional calls must put license second.
        ''' </summary>
        Public Sub New(param As String, license As Byte, min As Double, max As Double)
            Me.param = param
            Me.min = min
            Me.max = max
            Me.license = license
        End Sub
    End Structure

    ''' <summary>
    ''' Pairs a value with an array of parameter names; parameterDependency maps each name to an
    ''' array of these pairs.
    ''' </summary>
    Public Structure ParametersDisabled
        Public value As Double
        Public disabledParameters As String()

        Public Sub New(value As Double, disabledParameters As String())
            Me.value = value
            Me.disabledParameters = disabledParameters
        End Sub
    End Structure

    Public Structure BarGraphStructure
        Public parameterName As String
        Public controlHandle As BarIndicator
        Public parameterText As String
        Public units As String
        Public formatting As String
        Public minValue As Single
        Public maxValue As Single
        Public lowerThreshold As Single
        Public upperThreshold As Single
        Public lowerColour As Color
        Public middleColour As Color
        Public upperColour As Color
        Public leftBarMargin As Integer
        Public rightBarMargin As Integer
        Public width As Integer

        ''' <summary>
        ''' Copies all fifteen arguments into the fields of the same name; controlHandle is stored
        ''' as a reference to the BarIndicator.
        ''' </summary>
        Public Sub New(parameterName As String, _
                       controlHandle As BarIndicator, _
                       parameterText As String, _
                       units As String, _
                       formatting As String, _
                       minValue As Single, _
                       maxValue As Single, _
                       lowerThreshold As Single, _
                       upperThreshold As Single, _
                       lowerColour As Color, _
                       middleColour As Color, _
                       upperColour As Color, _
                       leftBarMargin As Integer, _
                       rightBarMargin As Integer, _
                       width As Integer)
            Me.parameterName = parameterName
            Me.controlHandle = controlHandle
            Me.parameterText = parameterText
            Me.units = units
            Me.formatting = formatting
            Me.minValue = minValue
            Me.maxValue = maxValue
            Me.lowerThreshold = lowerThreshold
            Me.upperThreshold = upperThreshold
            Me.lowerColour = lowerColour
            Me.middleColour = middleColour
            Me.upperColour = upperColour
            Me.leftBarMargin = leftBarMargin
            Me.rightBarMargin = rightBarMargin
            Me.width = width
        End Sub
    End Structure

    ''' <summary>
    ''' Shared colours; FromArgb with three arguments sets alpha to 255, so each of these colours is
    ''' fully opaque.
    ''' </summary>
    Public Structure colours
        Public Shared red As Color = Color.Red
        Public Shared orange As Color = Color.FromArgb(255, 128, 0)
        Public Shared green As Color = Color.FromArgb(0, 192, 0)
        Public Shared blue As Color = Color.FromArgb(0, 192, 192)
        Public Shared grey As Color = Color.DimGray
        Public Shared cyan As Color = Color.FromArgb(95, 240, 201)
        Public Shared disabled As Color = Color.Gray
    End Structure

    Public Structure MetricsStructure
        Public bytePosition As Integer
        Public variableType As variableTypes
        Public units As String
        Public multiplier As Double
        Public sum As Boolean

        ''' <summary>
        ''' Stores the byte position, one of the seven variableTypes codes, units, multiplier and
        ''' sum flag exactly as given.
        ''' </summary>
        Public Sub New(bytePosition As Integer, variableType As variableTypes, units As String, multiplier As Double, sum As Boolean)
            Me.bytePosition = bytePosition
            Me.variableType = variableType
            Me.units = units
            Me.multiplier = multiplier
            Me.sum = sum
        End Sub
    End Structure

    ''' <summary>
    ''' Explicit values tie each name to its number, so reordering the members does not change them.
    ''' </summary>
    Public Enum variableTypes
        UNSIGNED8 = 0
        SIGNED8 = 1
        UNSIGNED16 = 2
        SIGNED16 = 3
        UNSIGNED32 = 4
        SIGNED32 = 5
        FLOAT = 6
    End Enum

    ''' <summary>
    ''' Checks for Nothing before reading IsDisposed, so a Nothing form returns False instead of
    ''' throwing NullReferenceException; the result is set by assigning to the function name.
    ''' </summary>
    Public Function IsNotDisposed(ByVal obj As Form) As Boolean
        IsNotDisposed = False
        If Not obj Is Nothing Then
            If Not obj.IsDisposed Then
                IsNotDisposed = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Append False creates or overwrites the file, while True adds to its end; StreamWriter writes
    ''' UTF-8 by default.
    ''' </summary>
    Public Function SaveTextFile(ByVal FilePath As String, ByVal FileContent As String, Optional ByVal Append As Boolean = False) As Boolean
        Dim oWriter As IO.StreamWriter = Nothing
        Try
            'instantiate the writer object
            oWriter = New IO.StreamWriter(FilePath, Append)
            'write the file
            oWriter.Write(FileContent)
            Return True
        Catch ex As Exception
            ' Any exception, such as a missing folder or denied access, becomes False instead of
            ' reaching the caller.
            Return False
        Finally
            ' Finally runs even after the Return in Try, so the writer is flushed and closed. If
            ' the constructor failed, oWriter is still Nothing and Close is skipped; an exception
            ' from Close is outside the Catch and reaches the caller.
            If oWriter IsNot Nothing Then
                oWriter.Close()
            End If
        End Try
    End Function

End Module
