Option Strict On

''' <summary>
''' Holds ten energy-saving results in fixed slots numbered 1 to 10, with no array or index, so a
''' new reading needs its own field and property. The class is Serializable, and with the runtime's
''' binary serialization the private names mOKS_1 to mOKS_10 are the stored names, so renaming one
''' leaves earlier saved data unloaded for that slot. Values are kept exactly as passed, with no
''' unit conversion on write.
''' </summary>
<Serializable()> _
Public Class Overall_kWh_Saving

#Region "Variables"

#Region "Private"
    ''' <summary>
    ''' Saved Overall_kWh_Saving 1 Value
    ''' </summary>
    Private mOKS_1 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 2 Value
    ''' </summary>
    Private mOKS_2 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 3 Value
    ''' </summary>
    Private mOKS_3 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 4 Value
    ''' </summary>
    Private mOKS_4 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 5 Value
    ''' </summary>
    Private mOKS_5 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 6 Value
    ''' </summary>
    Private mOKS_6 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 7 Value
    ''' </summary>
    Private mOKS_7 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 8 Value
    ''' </summary>
    Private mOKS_8 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 9 Value
    ''' </summary>
    Private mOKS_9 As Double
    ''' <summary>
    ''' Saved Overall_kWh_Saving 10 Value
    ''' </summary>
    Private mOKS_10 As Double
#End Region

#Region "Shared"

#End Region

#End Region

#Region "Properties"

#Region "Public"
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 1 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_1() As Double
        Get
            ' An unwritten slot returns 0, the Double default, which cannot be told apart from a
            ' real zero saving.
            Return mOKS_1
        End Get
        Protected Friend Set(ByVal value As Double)
            ' Only this assembly or a derived class can write, through Protected Friend, and other
            ' callers can only read. No range check is made, so negative savings, NaN or infinity
            ' are stored unchanged.
            mOKS_1 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 2 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_2() As Double
        Get
            Return mOKS_2
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_2 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 3 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_3() As Double
        Get
            Return mOKS_3
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_3 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 4 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_4() As Double
        Get
            Return mOKS_4
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_4 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 5 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_5() As Double
        Get
            Return mOKS_5
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_5 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 6 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_6() As Double
        Get
            Return mOKS_6
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_6 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 7 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_7() As Double
        Get
            Return mOKS_7
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_7 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 8 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_8() As Double
        Get
            Return mOKS_8
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_8 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 9 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_9() As Double
        Get
            Return mOKS_9
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_9 = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or Sets the Overall_kWh_Saving 10 Value
    ''' </summary>
    Public Property Overall_kWh_Saving_10() As Double
        Get
            Return mOKS_10
        End Get
        Protected Friend Set(ByVal value As Double)
            mOKS_10 = value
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
