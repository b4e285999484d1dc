' Turns user actions on two list views, one of parameter groups and one of parameters, and on four
' nudge buttons into events for the code that hosts this class. Buttons and the Left/Right arrow
' keys raise ChangeValue with a signed step. Selecting a row highlights it and raises
' SelectedItemChanged or SelectedGroupChanged. Both selection handlers first call infoContext,
' which raises setInfoContext when a list has focus and both lists have a selection. Resize
' handlers keep column widths and a shared font size in proportion to the controls.
Option Explicit On

Public Class Configuration

    ''' <summary>
    ''' The sign gives the direction: the buttons send 1 or 5, and the arrow keys send 1 or 10.
    ''' </summary>
    Public Event ChangeValue(ByVal delta As Integer)
    Public Event SelectedItemChanged(ByVal item As Integer)
    Public Event SelectedGroupChanged(ByVal group As String)
    Public Event setInfoContext(ByVal file As String, ByVal anchor As String)

    ''' <summary>
    ''' All four buttons switch together. The arrow keys in LVParameters still raise ChangeValue
    ''' while the buttons are disabled.
    ''' </summary>
    Public Sub EnableNudgeButtons(ByVal state As Boolean)
        BtnDec.Enabled = state
        BtnDecFast.Enabled = state
        BtnInc.Enabled = state
        BtnIncFast.Enabled = state
    End Sub

    Private Sub LVParameters_Resize(sender As Object, e As EventArgs) Handles LVParameters.Resize
        ' Resize the columns width to the new ListView size.
        If LVParameters.Columns.Count = 2 Then
            ' Each column gets its share of the client width less 3 pixels. For example, a width
            ' of 400 gives 288-3=285 and 112-3=109.
            LVParameters.Columns(0).Width = CInt((LVParameters.ClientSize.Width * 72) / 100 - 3)
            LVParameters.Columns(1).Width = CInt((LVParameters.ClientSize.Width * 28) / 100 - 3)
        End If
        ' Resize the font relative to the size of the control
        Dim fsize As Single = LVParameters.Width * 0.025F
        If fsize < 8 Then fsize = 8
        If fsize > 16 Then fsize = 16
        LVParameters.Font = New Font("Arial", fsize)
        LVParameterGroup.Font = New Font("Arial", fsize)
        LVParameters.Invalidate()
    End Sub

    Private Sub LVParameterGroup_Resize(sender As Object, e As EventArgs) Handles LVParameterGroup.Resize
        ' Resize the columns width to the new ListView size.
        If LVParameterGroup.Columns.Count = 1 Then
            ' The single column fills the client width, less 3 pixels.
            LVParameterGroup.Columns(0).Width = (LVParameterGroup.ClientSize.Width - 3)
        End If
        LVParameterGroup.Invalidate()
    End Sub

    Private Sub BtnDecFast_Click(sender As Object, e As EventArgs) Handles BtnDecFast.Click
        RaiseEvent ChangeValue(-5)
    End Sub

    Private Sub BtnDec_Click(sender As Object, e As EventArgs) Handles BtnDec.Click
        RaiseEvent ChangeValue(-1)
    End Sub

    Private Sub BtnInc_Click(sender As Object, e As EventArgs) Handles BtnInc.Click
        RaiseEvent ChangeValue(1)
    End Sub

    Private Sub BtnIncFast_Click(sender As Object, e As EventArgs) Handles BtnIncFast.Click
        RaiseEvent ChangeValue(5)
    End Sub

    Private Sub LVParameters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LVParameters.SelectedIndexChanged
        Dim i As Int32
        If LVParameters.SelectedIndices.Count > 0 Then
            infoContext()
            ' Repaint only selected row to the highlighted colour, 
            For i = 0 To LVParameters.Items.Count - 1
                ' Only the first selected index is painted yellow. Every other row is reset to the
                ' list's own BackColor, so only one row is highlighted.
                If i = LVParameters.SelectedIndices(0) Then
                    LVParameters.Items(i).BackColor = Color.Yellow
                Else
                    LVParameters.Items(i).BackColor = LVParameters.BackColor
                End If
            Next
            ' The event carries the row index, not the row's text.
            RaiseEvent SelectedItemChanged(LVParameters.SelectedIndices(0))
        End If
    End Sub

    Private Sub LVParameterGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LVParameterGroup.SelectedIndexChanged
        Dim i As Int32
        If LVParameterGroup.SelectedIndices.Count > 0 Then
            infoContext()
            ' Repaint only selected row to the highlighted colour, 
            For i = 0 To LVParameterGroup.Items.Count - 1
                If i = LVParameterGroup.SelectedIndices(0) Then
                    LVParameterGroup.Items(i).BackColor = Color.Yellow
                Else
                    LVParameterGroup.Items(i).BackColor = LVParameterGroup.BackColor
                End If
            Next
            ' Unlike the parameter list, this event passes the text of the selected row's first
            ' column.
            RaiseEvent SelectedGroupChanged(LVParameterGroup.Items(LVParameterGroup.SelectedIndices(0)).SubItems(0).Text)
        End If
    End Sub

    ''' <summary>
    ''' Selection changes made while neither list has focus raise nothing. If a group is selected
    ''' but no parameter is, nothing is raised either.
    ''' </summary>
    Private Sub infoContext()
        ' If either LVParameterGroup or LVParameters has focus, (i.e. the mouse hovers over the LV with any LV item selected
        If LVParameterGroup.Focused Or LVParameters.Focused Then
            ' Anchor context setting 
            If LVParameterGroup.SelectedIndices.Count > 0 And LVParameters.SelectedIndices.Count > 0 Then
                Dim pgrp As String = LVParameterGroup.Items(LVParameterGroup.SelectedIndices(0)).SubItems(0).Text
                Dim pname As String = LVParameters.Items(LVParameters.SelectedIndices(0)).SubItems(0).Text
                RaiseEvent setInfoContext(pgrp, pname)
            End If
        End If
    End Sub

    Private Sub LVParameters_KeyDown(sender As Object, e As KeyEventArgs) Handles LVParameters.KeyDown
        Dim iStep As Integer = 1
        If e.Shift = True Then
            ' Holding Shift changes the step from 1 to 10. Keys other than Left and Right raise
            ' nothing.
            iStep = 10
        End If
        If e.KeyCode = Keys.Right Then
            RaiseEvent ChangeValue(iStep)
        End If
        If e.KeyCode = Keys.Left Then
            RaiseEvent ChangeValue(-iStep)
        End If
    End Sub

End Class
