' Stand-in for the host framework's Constants (the real Drabetec.Cheetah2 framework is not to be had).
' Only the members the plug-in names; an enum the plug-in names no member of holds just None.
Public Class Constants
    Public Enum AttenuatorType
        None
    End Enum
    ''' <summary>0 is no bearing load given.</summary>
    Public Enum BearingLoad
        Low = 1
        Medium
        High
        Extended
    End Enum
    Public Enum ChartType
        curve
        [object]
        mapm
        speed
    End Enum
    Public Enum DriveType
        direct
        belt
    End Enum
    Public Enum DuctType
        None
    End Enum
    Public Enum EnergyCalculationPowerType
        PressureFan
    End Enum
    Public Enum FanArrangement
        None
    End Enum
    Public Enum FanCasing
        None
    End Enum
    Public Enum FanHanding
        None
    End Enum
    Public Enum FanInstallationConnection
        None
    End Enum
    Public Enum FanType
        axial
        centrifugal
        tehc
        doorpak
        AxialType
    End Enum
    Public Enum FormOfRunning
        None
    End Enum
    Public Enum InstallationType
        A
    End Enum
    Public Enum MotorPosition
        None
    End Enum
    Public Enum OutletType
        None
    End Enum
    ''' <summary>Shaft (brake) kilowatts.</summary>
    Public Enum PowerUnit
        BkW
    End Enum
    Public Enum PressureType
        [Static]
    End Enum
    Public Enum ScaleType
        percent
    End Enum
    ''' <summary>0 is not selected.</summary>
    Public Enum SelectionResult
        selected = 1
    End Enum
    ''' <summary>0 selects to the duty (volume and pressure); speed selects at the fan's SelectionSpeed.</summary>
    Public Enum SelectionType
        speed = 1
    End Enum
    Public Enum SubDuctType
        None
    End Enum
    Public Enum VolumeType
        AtAnyOtherTemperature
    End Enum
    ''' <summary>MetrePerSecond is cubic metres per second.</summary>
    Public Enum VolumeUnit
        MetrePerSecond
    End Enum
End Class
