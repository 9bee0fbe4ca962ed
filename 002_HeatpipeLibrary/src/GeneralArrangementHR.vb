''' <summary>
''' Serializable record of general-arrangement dimensions: overall height, finned height, overall
''' width and centre flange as whole numbers, plus the airflow direction as text. Every property is
''' publicly readable and writable without checks, so values are stored exactly as given.
''' </summary>
<Serializable()> _
Public Class GeneralArrangementHR

    Private mOverallHeight As Integer
    Private mFinnedHeight As Integer
    Private mOverallWidth As Integer
    Private mCF As Integer
    ''' <summary>
    ''' The airflow direction is an unchecked string that stays Nothing until assigned, while the
    ''' integer fields start at zero.
    ''' </summary>
    Private mDOA As String

    Public Property Overall_Height() As Integer
        Get
            Return mOverallHeight
        End Get
        Set(ByVal Value As Integer)
            mOverallHeight = Value
        End Set
    End Property

    Public Property FinnedHeight() As Integer
        Get
            Return mFinnedHeight
        End Get
        Set(ByVal Value As Integer)
            mFinnedHeight = Value
        End Set
    End Property

    Public Property Overall_Width() As Integer
        Get
            Return mOverallWidth
        End Get
        Set(ByVal Value As Integer)
            mOverallWidth = Value
        End Set
    End Property

    Public Property Centre_Flange() As Integer
        Get
            Return mCF
        End Get
        Set(ByVal Value As Integer)
            mCF = Value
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


End Class
