Option Strict On

''' <summary>
''' Holds ten operating-hour readings as separate Double slots with no array or index, so callers
''' pick a slot by property name. Adding an eleventh reading means a new field and a new property.
''' The class is marked Serializable, and under the runtime's binary serialization the private field
''' names are what gets stored, so renaming mHours_1 to mHours_10 stops earlier saved data from
''' loading into them.
''' </summary>
<Serializable()> _
Public Class Hours

#Region "Variables"

#Region "Private"
    ''' <summary>
    ''' Saved Hours 1 Value
    ''' </summary>
    Private mHours_1 As Double
    ''' <summary>
    ''' Saved Hours 2 Value
    ''' </summary>
    Private mHours_2 As Double
    ''' <summary>
    ''' Saved Hours 3 Value
    ''' </summary>
    Private mHours_3 As Double
    ''' <summary>
    ''' Saved Hours 4 Value
    ''' </summary>
    Private mHours_4 As Double
    ''' <summary>
    ''' Saved Hours 5 Value
    ''' </summary>
    Private mHours_5 As Double
    ''' <summary>
    ''' Saved Hours 6 Value
    ''' </summary>
    Private mHours_6 As Double
    ''' <summary>
    ''' Saved Hours 7 Value
    ''' </summary>
    Private mHours_7 As Double
    ''' <summary>
    ''' Saved Hours 8 Value
    ''' </summary>
    Private mHours_8 As Double
    ''' <summary>
    ''' Saved Hours 9 Value
    ''' </summary>
    Private mHours_9 As Double
    ''' <summary>
    ''' Saved Hours 10 Value
    ''' </summary>
    Private mHours_10 As Double
#End Region

#Region "Shared"

#End Region

#End Region

#Region "Properties"

#Region "Public"
    ''' <summary>
    ''' Gets or Sets the Hours 1 Value
    ''' </summary>
    Public Property Hours_1() As Double
        Get
            ' A slot that was never set reads as 0, the Double default, so a zero cannot tell a
            ' zero-hour reading from one never written.
            Return mHours_1
        End Get
        Protected Friend Set(ByVal value As Double)
            ' The setter is Protected Friend, so only code in this assembly or a derived class can
            ' write, and every other caller can only read. No range check is made, so negative
            ' values, NaN or infinity are kept as given.
            mHours_1 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 2 Value
    ''' </summary>
    Public Property Hours_2() As Double
        Get
            Return mHours_2
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_2 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 3 Value
    ''' </summary>
    Public Property Hours_3() As Double
        Get
            Return mHours_3
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_3 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 4 Value
    ''' </summary>
    Public Property Hours_4() As Double
        Get
            Return mHours_4
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_4 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 5 Value
    ''' </summary>
    Public Property Hours_5() As Double
        Get
            Return mHours_5
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_5 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 6 Value
    ''' </summary>
    Public Property Hours_6() As Double
        Get
            Return mHours_6
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_6 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 7 Value
    ''' </summary>
    Public Property Hours_7() As Double
        Get
            Return mHours_7
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_7 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 8 Value
    ''' </summary>
    Public Property Hours_8() As Double
        Get
            Return mHours_8
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_8 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 9 Value
    ''' </summary>
    Public Property Hours_9() As Double
        Get
            Return mHours_9
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_9 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Hours 10 Value
    ''' </summary>
    Public Property Hours_10() As Double
        Get
            Return mHours_10
        End Get
        Protected Friend Set(ByVal value As Double)
            mHours_10 = value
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
