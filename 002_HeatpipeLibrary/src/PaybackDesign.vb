''' <summary>
''' Carries the results of a payback calculation. The three annual savings figures have Protected
''' Friend setters, so only code in this assembly or a derived class can write them, while any
''' caller may set the payback period.
''' </summary>
<System.Serializable()> _
Public Class PaybackDesign
    Private mAPCS As Double
    Private mARHS As Double
    Private mACS As Double
    Private mPM As Integer

    Public Property Annual_Precool_Saving() As Double
        Get
            Return mAPCS
        End Get
        Protected Friend Set(ByVal Value As Double)
            mAPCS = Value
        End Set
    End Property

    Public Property Annual_Reheat_Saving() As Double
        Get
            Return mARHS
        End Get
        Protected Friend Set(ByVal Value As Double)
            mARHS = Value
        End Set
    End Property

    Public Property Annual_Cost_Saving() As Double
        Get
            Return mACS
        End Get
        Protected Friend Set(ByVal Value As Double)
            mACS = Value
        End Set
    End Property
    ''' <summary>
    ''' Payback period is stored as an Integer, so it holds only whole numbers of whatever unit the
    ''' caller uses.
    ''' </summary>
    Public Property Payback_Period() As Integer
        Get
            Return mPM
        End Get
        Set(ByVal Value As Integer)
            mPM = Value
        End Set
    End Property

End Class
