''' <summary>
''' Holds three shared alarm configurations (indices 0 to 2), each combining a wind-speed setpoint
''' and period with a wind-direction low/high band and period.
''' </summary>
Module Alarm
    Public Structure AlarmType
        Dim AlmWindSpeed As Boolean
        Dim AlmSpeedSetpoint As Single
        Dim AlmSpeedPeriod As Short
        Dim AlmCombine As Boolean
        Dim AlmWindDirn As Boolean
        Dim AlmDirnLowSetpoint As Single
        Dim AlmDirnHiSetpoint As Single
        Dim AlmDirnPeriod As Short
        Dim AlmString As String
    End Structure
    Public Alarms(2) As AlarmType
End Module
