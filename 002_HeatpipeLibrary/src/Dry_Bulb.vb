Option Strict On

''' <summary>
''' Holds ten dry-bulb temperatures in fixed, separately named Double slots with no index, so adding
''' a reading means a new field and property. No temperature scale is stored, and nothing detects
''' slots that mix Celsius and Fahrenheit, so any change of scale through Conversion must happen
''' before the value is set. The class is Serializable, so renaming mDB1 to mDB10 breaks binary
''' loading of earlier saved data.
''' </summary>
<Serializable()> _
Public Class Dry_Bulb

#Region "Variables"

#Region "Private"
    ''' <summary>
    ''' Saved Dry Bulb 1 Value
    ''' </summary>
    Private mDB1 As Double
    ''' <summary>
    ''' Saved Dry Bulb 2 Value
    ''' </summary>
    Private mDB2 As Double
    ''' <summary>
    ''' Saved Dry Bulb 3 Value
    ''' </summary>
    Private mDB3 As Double
    ''' <summary>
    ''' Saved Dry Bulb 4 Value
    ''' </summary>
    Private mDB4 As Double
    ''' <summary>
    ''' Saved Dry Bulb 5 Value
    ''' </summary>
    Private mDB5 As Double
    ''' <summary>
    ''' Saved Dry Bulb 6 Value
    ''' </summary>
    Private mDB6 As Double
    ''' <summary>
    ''' Saved Dry Bulb 7 Value
    ''' </summary>
    Private mDB7 As Double
    ''' <summary>
    ''' Saved Dry Bulb 8 Value
    ''' </summary>
    Private mDB8 As Double
    ''' <summary>
    ''' Saved Dry Bulb 9 Value
    ''' </summary>
    Private mDB9 As Double
    ''' <summary>
    ''' Saved Dry Bulb 10 Value
    ''' </summary>
    Private mDB10 As Double
#End Region

#Region "Shared"

#End Region

#End Region

#Region "Properties"

#Region "Public"
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 1 Value
    ''' </summary>
    Public Property Dry_Bulb_1() As Double
        Get
            ' Returns 0 for a slot never written, which reads the same as a real zero-degree
            ' value.
            Return mDB1
        End Get
        Protected Friend Set(ByVal value As Double)
            ' The Protected Friend setter lets only this assembly or derived classes write, while
            ' others read only. Any Double is accepted without a range check.
            mDB1 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 2 Value
    ''' </summary>
    Public Property Dry_Bulb_2() As Double
        Get
            Return mDB2
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB2 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 3 Value
    ''' </summary>
    Public Property Dry_Bulb_3() As Double
        Get
            Return mDB3
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB3 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 4 Value
    ''' </summary>
    Public Property Dry_Bulb_4() As Double
        Get
            Return mDB4
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB4 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 5 Value
    ''' </summary>
    Public Property Dry_Bulb_5() As Double
        Get
            Return mDB5
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB5 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 6 Value
    ''' </summary>
    Public Property Dry_Bulb_6() As Double
        Get
            Return mDB6
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB6 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 7 Value
    ''' </summary>
    Public Property Dry_Bulb_7() As Double
        Get
            Return mDB7
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB7 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 8 Value
    ''' </summary>
    Public Property Dry_Bulb_8() As Double
        Get
            Return mDB8
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB8 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 9 Value
    ''' </summary>
    Public Property Dry_Bulb_9() As Double
        Get
            Return mDB9
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB9 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Dry Bulb 10 Value
    ''' </summary>
    Public Property Dry_Bulb_10() As Double
        Get
            Return mDB10
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB10 = value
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
