Option Strict On

''' <summary>
''' Holds ten relative humidity readings as fixed, separately named Double slots with no index. It
''' is marked Serializable, and with the runtime's binary serialization the private field names mRH1
''' to mRH10 are the stored names, so renaming any of them leaves earlier saved data unread for that
''' slot. Nothing here fixes whether a value is a percentage or a fraction, so the writer and every
''' reader must agree on it.
''' </summary>
<Serializable()> _
Public Class Relative_Humidity

#Region "Variables"

#Region "Private"
    ''' <summary>
    ''' Saved Relative_Humidity 1 Value
    ''' </summary>
    Private mRH1 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 2 Value
    ''' </summary>
    Private mRH2 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 3 Value
    ''' </summary>
    Private mRH3 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 4 Value
    ''' </summary>
    Private mRH4 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 5 Value
    ''' </summary>
    Private mRH5 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 6 Value
    ''' </summary>
    Private mRH6 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 7 Value
    ''' </summary>
    Private mRH7 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 8 Value
    ''' </summary>
    Private mRH8 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 9 Value
    ''' </summary>
    Private mRH9 As Double
    ''' <summary>
    ''' Saved Relative_Humidity 10 Value
    ''' </summary>
    Private mRH10 As Double
#End Region

#Region "Shared"

#End Region

#End Region

#Region "Properties"

#Region "Public"
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 1 Value
    ''' </summary>
    Public Property Relative_Humidity_1() As Double
        Get
            ' An unset slot returns 0, the Double default, which cannot be told apart from a real
            ' zero reading.
            Return mRH1
        End Get
        Protected Friend Set(ByVal value As Double)
            ' Writable only from inside this assembly or a derived class, through Protected
            ' Friend, and read-only elsewhere. Any Double is stored unchanged, with no limit on
            ' range and no check for NaN.
            mRH1 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 2 Value
    ''' </summary>
    Public Property Relative_Humidity_2() As Double
        Get
            Return mRH2
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH2 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 3 Value
    ''' </summary>
    Public Property Relative_Humidity_3() As Double
        Get
            Return mRH3
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH3 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 4 Value
    ''' </summary>
    Public Property Relative_Humidity_4() As Double
        Get
            Return mRH4
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH4 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 5 Value
    ''' </summary>
    Public Property Relative_Humidity_5() As Double
        Get
            Return mRH5
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH5 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 6 Value
    ''' </summary>
    Public Property Relative_Humidity_6() As Double
        Get
            Return mRH6
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH6 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 7 Value
    ''' </summary>
    Public Property Relative_Humidity_7() As Double
        Get
            Return mRH7
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH7 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 8 Value
    ''' </summary>
    Public Property Relative_Humidity_8() As Double
        Get
            Return mRH8
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH8 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 9 Value
    ''' </summary>
    Public Property Relative_Humidity_9() As Double
        Get
            Return mRH9
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH9 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Relative_Humidity 10 Value
    ''' </summary>
    Public Property Relative_Humidity_10() As Double
        Get
            Return mRH10
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH10 = value
        End Set
    End Property

#End Region

#Region "Friend"

#End Region

#Region "Protected"

#End Region

#Region "Private"

#End Region

#End Region

#Region "Methods"

#Region "Public"

#End Region

#Region "Friend"


#End Region

#Region "Protected"

#End Region

#Region "Private"

#End Region

#End Region

End Class
