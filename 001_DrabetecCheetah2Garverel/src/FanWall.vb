''' <summary>
''' Plain serializable data holders for a fan wall. FanWall keeps the plenum size, fan counts and a
''' list of candidate layouts, and each FanWallLayout records a row and column grid, space limits,
''' viability flags and a fan.
''' </summary>
<Serializable()> Public Class FanWall
    Public PlenumWidth As Double
    Public PlenumHeight As Double
    Public MinimumNumberOfFans As Integer
    Public RedundantFans As Integer
    Public NumberOfFans As Integer
    Public BackflowCompensation As Boolean
    Public Qbf As Double
    Public Layouts As New List(Of FanWallLayout)
    ''' <summary>
    ''' This is a separate reference, and nothing here ties it to an entry in Layouts.
    ''' </summary>
    Public Layout As FanWallLayout
End Class

<Serializable()> Public Class FanWallLayout
    Public Layout As String
    Public NumberOfColumns As Integer
    Public NumberOfRows As Integer
    Public PossibleNumberOfFans As Integer
    Public MinimumPhysicalSpaceWidth As Double
    Public MinimumPhysicalSpaceHeight As Double
    Public MinimumInstallationSpaceWidth As Double
    Public MinimumInstallationSpaceHeight As Double
    Public Viable As Boolean
    Public BelowMinimumInstallationSpace As Boolean
    Public dh_D As Double
    Public Qpc As Double
    Public Fan As GarverelFan
End Class
