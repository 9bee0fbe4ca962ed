Option Strict On

''' <summary>
''' Holds ten wet-bulb temperatures in fixed, separately named Double slots with no index, so an
''' extra reading needs a new field and property. No scale is stored with the values, and nothing
''' here checks them against the matching Dry_Bulb slots, so a wet-bulb value above its dry-bulb
''' value is kept as given. The class is Serializable, so renaming mWB1 to mWB10 breaks binary
''' loading of earlier saved data.
''' </summary>
<Serializable()> _
Public Class Wet_Bulb

#Region "Variables"

#Region "Private"
    ''' <summary>
    ''' Saved Wet Bulb 1 Value
    ''' </summary>
    Private mWB1 As Double
    ''' <summary>
    ''' Saved Wet Bulb 2 Value
    ''' </summary>
    Private mWB2 As Double
    ''' <summary>
    ''' Saved Wet Bulb 3 Value
    ''' </summary>
    Private mWB3 As Double
    ''' <summary>
    ''' Saved Wet Bulb 4 Value
    ''' </summary>
    Private mWB4 As Double
    ''' <summary>
    ''' Saved Wet Bulb 5 Value
    ''' </summary>
    Private mWB5 As Double
    ''' <summary>
    ''' Saved Wet Bulb 6 Value
    ''' </summary>
    Private mWB6 As Double
    ''' <summary>
    ''' Saved Wet Bulb 7 Value
    ''' </summary>
    Private mWB7 As Double
    ''' <summary>
    ''' Saved Wet Bulb 8 Value
    ''' </summary>
    Private mWB8 As Double
    ''' <summary>
    ''' Saved Wet Bulb 9 Value
    ''' </summary>
    Private mWB9 As Double
    ''' <summary>
    ''' Saved Wet Bulb 10 Value
    ''' </summary>
    Private mWB10 As Double
#End Region

#Region "Shared"

#End Region

#End Region

#Region "Properties"

#Region "Public"
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 1 Value
    ''' </summary>
    Public Property Wet_Bulb_1() As Double
        Get
            ' An unset slot reads 0, the Double default, and cannot be told apart from a real
            ' zero-degree reading.
            Return mWB1
        End Get
        Protected Friend Set(ByVal value As Double)
            ' Writable only inside this assembly or from a derived class, through Protected
            ' Friend, and read-only to everyone else. No range check is made.
            mWB1 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 2 Value
    ''' </summary>
    Public Property Wet_Bulb_2() As Double
        Get
            Return mWB2
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB2 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 3 Value
    ''' </summary>
    Public Property Wet_Bulb_3() As Double
        Get
            Return mWB3
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB3 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 4 Value
    ''' </summary>
    Public Property Wet_Bulb_4() As Double
        Get
            Return mWB4
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB4 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 5 Value
    ''' </summary>
    Public Property Wet_Bulb_5() As Double
        Get
            Return mWB5
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB5 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 6 Value
    ''' </summary>
    Public Property Wet_Bulb_6() As Double
        Get
            Return mWB6
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB6 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 7 Value
    ''' </summary>
    Public Property Wet_Bulb_7() As Double
        Get
            Return mWB7
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB7 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 8 Value
    ''' </summary>
    Public Property Wet_Bulb_8() As Double
        Get
            Return mWB8
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB8 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 9 Value
    ''' </summary>
    Public Property Wet_Bulb_9() As Double
        Get
            Return mWB9
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB9 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Wet Bulb 10 Value
    ''' </summary>
    Public Property Wet_Bulb_10() As Double
        Get
            Return mWB10
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB10 = value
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
