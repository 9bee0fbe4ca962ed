''' <summary>
''' Serializable set of drive inputs: allowed belt sections and motor pole counts as separate flags,
''' bearing-life targets, start time, and fan handing, motor position and arrangement.
''' </summary>
<Serializable()>
Public Class DriveInformation
    Public Distance As Single
    ''' <summary>
    ''' Each SP flag and Pole flag is a separate Boolean, so any mix can be true at once, and
    ''' nothing here requires at least one to be set.
    ''' </summary>
    Public SPZ As Boolean
    Public BearingLoad As Constants.BearingLoad
    Public StartTime As Single
    Public SPA As Boolean
    Public SPB As Boolean
    Public SPC As Boolean
    Public Pole2 As Boolean
    Public Pole4 As Boolean
    Public Pole6 As Boolean
    Public Pole8 As Boolean
    Public L50_Life As Single
    Public L10_Life As Single
    Public FanHanding As Constants.FanHanding
    Public MotorPosition As Constants.MotorPosition
    Public FanArrangement As Constants.FanArrangement
End Class
