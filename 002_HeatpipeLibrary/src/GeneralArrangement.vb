''' <summary>
''' Holds the general arrangement of a unit as a serializable set of read/write properties: depth,
''' baffle sizes, overall and finned heights, and airflow direction. Each property is backed by one
''' private field and has no validation or derived logic. Callers set values and read them back
''' unchanged. Because the class is marked serializable, an instance can be persisted or copied as a
''' whole.
''' </summary>
<System.Serializable()> _
Public Class GeneralArrangement
    Private mInternalDepth As Integer
    Private mInternalBaffle As Integer
    Private mExternalBaffle As Integer
    Private mOverallHeight As Integer
    Private mReturnBaffle As Integer
    ''' <summary>
    ''' Airflow direction defaults to the text "Left", so an instance that is read before any
    ''' assignment still reports a direction. The setter accepts any string, including Nothing.
    ''' </summary>
    Private mDOA As String = "Left"
    Private mFinnedHeight As Integer

    Public Property Internal_Depth() As Integer
        Get
            Return mInternalDepth
        End Get
        Set(ByVal Value As Integer)
            mInternalDepth = Value
        End Set
    End Property
    Public Property Internal_Baffle() As Integer
        Get
            Return mInternalBaffle
        End Get
        Set(ByVal Value As Integer)
            mInternalBaffle = Value
        End Set
    End Property
    Public Property External_Baffle() As Integer
        Get
            Return mExternalBaffle
        End Get
        Set(ByVal Value As Integer)
            mExternalBaffle = Value
        End Set
    End Property
    Public Property Overall_Height() As Integer
        Get
            Return mOverallHeight
        End Get
        Set(ByVal Value As Integer)
            mOverallHeight = Value
        End Set
    End Property
    Public Property Return_Baffle() As Integer
        Get
            Return mReturnBaffle
        End Get
        Set(ByVal Value As Integer)
            mReturnBaffle = Value
        End Set
    End Property
    Public Property Direction_Of_AirFlow() As String
        Get
            Return mDOA
        End Get
        Set(ByVal Value As String)
            mDOA = Value
        End Set
    End Property
    Public Property Finned_Height() As Integer
        Get
            Return mFinnedHeight
        End Get
        Set(ByVal Value As Integer)
            mFinnedHeight = Value
        End Set
    End Property
End Class
