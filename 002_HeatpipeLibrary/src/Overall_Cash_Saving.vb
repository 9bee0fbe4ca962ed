Option Strict On

''' <summary>
''' Holds ten cash-saving results in fixed slots numbered 1 to 10, with no collection or index. No
''' currency unit is stored with the values, so whatever code fills them decides the unit, and
''' readers must use the same one. The class is Serializable, and under the runtime's binary
''' serialization the private names mOCS_1 to mOCS_10 are what gets written, so renaming a field
''' breaks loading of earlier saved data into it.
''' </summary>
<Serializable()> _
Public Class Overall_Cash_Saving

#Region "Variables"

#Region "Private"
    ''' <summary>
    ''' Saved Overall_Cash_Saving 1 Value
    ''' </summary>
    Private mOCS_1 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 2 Value
    ''' </summary>
    Private mOCS_2 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 3 Value
    ''' </summary>
    Private mOCS_3 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 4 Value
    ''' </summary>
    Private mOCS_4 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 5 Value
    ''' </summary>
    Private mOCS_5 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 6 Value
    ''' </summary>
    Private mOCS_6 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 7 Value
    ''' </summary>
    Private mOCS_7 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 8 Value
    ''' </summary>
    Private mOCS_8 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 9 Value
    ''' </summary>
    Private mOCS_9 As Double
    ''' <summary>
    ''' Saved Overall_Cash_Saving 10 Value
    ''' </summary>
    Private mOCS_10 As Double
#End Region

#Region "Shared"

#End Region

#End Region

#Region "Properties"

#Region "Public"
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 1 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_1() As Double
        Get
            ' Returns 0 for a slot never written, so a zero saving and a missing one look the
            ' same.
            Return mOCS_1
        End Get
        Protected Friend Set(ByVal value As Double)
            ' The Protected Friend setter limits writes to this assembly and derived classes,
            ' while outside callers only read. Amounts are held as Double, so a sum such as 0.1
            ' plus 0.2 gives 0.30000000000000004, not exactly 0.3.
            mOCS_1 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 2 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_2() As Double
        Get
            Return mOCS_2
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_2 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 3 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_3() As Double
        Get
            Return mOCS_3
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_3 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 4 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_4() As Double
        Get
            Return mOCS_4
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_4 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 5 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_5() As Double
        Get
            Return mOCS_5
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_5 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 6 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_6() As Double
        Get
            Return mOCS_6
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_6 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 7 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_7() As Double
        Get
            Return mOCS_7
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_7 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 8 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_8() As Double
        Get
            Return mOCS_8
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_8 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 9 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_9() As Double
        Get
            Return mOCS_9
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_9 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_Cash_Saving 10 Value
    ''' </summary>
    Public Property Overall_Cash_Saving_10() As Double
        Get
            Return mOCS_10
        End Get
        Protected Friend Set(ByVal value As Double)
            mOCS_10 = value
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
