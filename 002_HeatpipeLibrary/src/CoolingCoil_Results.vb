''' <summary>
''' Three serializable result holders: CoolingCoil carries the selected coil's geometry, fluid
''' figures, pressure drops and connection sizes; AdditionalInfo carries intermediate thermal
''' figures; GeneralArrangementCC carries layout dimensions. Most CoolingCoil and AdditionalInfo
''' setters are Protected Friend, so only code in the same assembly or a derived class fills them
''' in, while any caller can read them. The few public setters, and every setter in
''' GeneralArrangementCC, let outside callers supply those values themselves. The state to serialize
''' is the private backing fields, so renaming one changes the stored shape of saved objects.
''' </summary>
<Serializable()> _
Public Class CoolingCoil

#Region "PROPERTIES"

    ''' <summary>
    ''' The setter is public, unlike most properties in this class, so a caller outside the assembly
    ''' can choose the tube directly.
    ''' </summary>
    Private mTT As Tube  'Tube Type
    Public Property Tube_Type() As Tube
        Get
            Return mTT
        End Get
        Set(ByVal value As Tube)
            mTT = value
        End Set
    End Property  'Tube Type

    ''' <summary>
    ''' The setter is public, so outside callers can pick the drain pan type as well as the tube.
    ''' </summary>
    Private mDPType As DrainpanType
    Public Property Drainpan_Type() As DrainpanType
        Get
            Return mDPType
        End Get
        Set(ByVal value As DrainpanType)
            mDPType = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as Long, although the costing methods take rows as Integer, so handing this value to
    ''' them needs a narrowing conversion.
    ''' </summary>
    Private mRows As Long
    Public Property No_Of_Rows() As Long
        Get
            Return mRows
        End Get
        Protected Friend Set(value As Long)
            mRows = value
        End Set
    End Property  'No. of rows

    Private mNSC As Long
    Public Property No_Sets_Connections() As Long
        Get
            Return mNSC
        End Get
        Protected Friend Set(value As Long)
            mNSC = value
        End Set
    End Property 'No. Sets Connections

    ''' <summary>
    ''' String results such as this code read as Nothing until assembly code assigns them, so
    ''' readers should allow for a missing value rather than expect an empty string.
    ''' </summary>
    Private mCC As String
    Public Property Cooling_Coil_Code() As String
        Get
            Return mCC
        End Get
        Protected Friend Set(value As String)
            mCC = value
        End Set
    End Property 'Cooling Coil Code

    ''' <summary>
    ''' An unset Integer reads as 0, which cannot be told apart from a real result of zero.
    ''' </summary>
    Private mFPI As Integer
    Public Property Fins_Per_Inch() As Integer
        Get
            Return mFPI
        End Get
        Protected Friend Set(value As Integer)
            mFPI = value
        End Set
    End Property 'FPI

    Private mAPD As Double
    Public Property Air_Pressure_Drop() As Double
        Get
            Return mAPD
        End Get
        Protected Friend Set(value As Double)
            mAPD = value
        End Set
    End Property 'Airside Pressure Drop

    Private mFFR As Double
    Public Property Fluid_Flow_Rate() As Double
        Get
            Return mFFR
        End Get
        Protected Friend Set(value As Double)
            mFFR = value
        End Set
    End Property 'Fluid Flow Rate

    ''' <summary>
    ''' Numeric results default to 0 until set, so a read before the selection has filled them in
    ''' returns zero rather than failing.
    ''' </summary>
    Private mDuty As Double
    Public Property Duty() As Double
        Get
            Return mDuty
        End Get
        Protected Friend Set(value As Double)
            mDuty = value
        End Set
    End Property 'Duty

    Private mFPD As Double
    Public Property Fluid_Pressure_Drop() As Double
        Get
            Return mFPD
        End Get
        Protected Friend Set(value As Double)
            mFPD = value
        End Set
    End Property  'Fluid Pressure Drop

    Private mTPD As Double
    Public Property Total_Pressure_Drop() As Double
        Get
            Return mTPD
        End Get
        Protected Friend Set(value As Double)
            mTPD = value
        End Set
    End Property 'Total Pressure Drop

    ''' <summary>
    ''' Connection sizes are kept as text, so any arithmetic or comparison on them must parse the
    ''' string first.
    ''' </summary>
    Private mCS As String
    Public Property Connection_Size() As String
        Get
            Return mCS
        End Get
        Protected Friend Set(value As String)
            mCS = value
        End Set
    End Property  'Connection Size

    Private mICS As String
    Public Property Inlet_Connection_Size() As String
        Get
            Return mICS
        End Get
        Protected Friend Set(value As String)
            mICS = value
        End Set
    End Property  'Inlet Connection Size

    Private mOCS As String
    Public Property Outlet_Connection_Size() As String
        Get
            Return mOCS
        End Get
        Protected Friend Set(value As String)
            mOCS = value
        End Set
    End Property  'Outlet Connection Size

    ''' <summary>
    ''' Moisture carryover is held as a string rather than a number, so it carries whatever text the
    ''' assembly code assigns.
    ''' </summary>
    Private mMC As String
    Public Property Moisture_Carryover() As String
        Get
            Return mMC
        End Get
        Protected Friend Set(value As String)
            mMC = value
        End Set
    End Property  'Moisture Carryover

    ''' <summary>
    ''' Inlet and outlet temperatures are independent fields; nothing here checks that one is above
    ''' the other.
    ''' </summary>
    Private mIWT As Double
    Public Property Inlet_Water_Temp() As Double
        Get
            Return mIWT
        End Get
        Protected Friend Set(value As Double)
            mIWT = value
        End Set
    End Property  'Inlet Water Temp

    Private mOWT As Double
    Public Property Outlet_Water_Temp() As Double
        Get
            Return mOWT
        End Get
        Protected Friend Set(value As Double)
            mOWT = value
        End Set
    End Property  'Outlet Water Temp

    Private mFT As FinType
    Public Property Fin_Type() As FinType
        Get
            Return mFT
        End Get
        Protected Friend Set(value As FinType)
            mFT = value
        End Set
    End Property  'Fin Type

    ''' <summary>
    ''' This stays 0 unless assembly code sets it, so a coil that never sets it reports zero.
    ''' </summary>
    Private mET As Double
    Public Property Evaporating_Temp() As Double
        Get
            Return mET
        End Get
        Protected Friend Set(value As Double)
            mET = value
        End Set
    End Property  'Evaporating Temp


    ''' <summary>
    ''' The setter is public and the type is Integer, while No_Of_Rows is Long and internally set.
    ''' </summary>
    Private mTH As Integer  'Tubes High
    ''' <summary>
    ''' Number of tubes high
    ''' </summary>
    ''' <remarks>Gets or sets -- int --</remarks>
    Public Property Tubes_High() As Integer
        Get
            Return mTH
        End Get
        Set(ByVal value As Integer)
            mTH = value
        End Set
    End Property  'Tubes High

#End Region

End Class


''' <summary>
''' Intermediate thermal figures kept alongside a CoolingCoil result; every setter is Protected
''' Friend except Effective_Fin_Resistance.
''' </summary>
<Serializable()> _
Public Class AdditionalInfo

#Region "PROPERTIES"

    Private mLMED As Double
    Public Property Log_Mean_Enthaply_Diff() As Double
        Get
            Return mLMED
        End Get
        Protected Friend Set(value As Double)
            mLMED = value
        End Set
    End Property 'LMED


    Private mASR As Double  'Airside Resistance
    Public Property Airside_Resistance() As Double
        Get
            Return mASR
        End Get
        Protected Friend Set(value As Double)
            mASR = value
        End Set
    End Property  'Airside Resistance

#Disable Warning IDE1006 ' Naming Styles
    Private mLF As Double  'L at mean Coil Fluid Temp
#Enable Warning IDE1006 ' Naming Styles
    Public Property L_At_Mean_Fluid_Temp() As Double
        Get
            Return mLF
        End Get
        Protected Friend Set(value As Double)
            mLF = value
        End Set
    End Property  'L at mean Coil Fluid Temp

    Private mMCFT As Double
    Public Property Mean_Coil_Fluid_Temp() As Double
        Get
            Return mMCFT
        End Get
        Protected Friend Set(value As Double)
            mMCFT = value
        End Set
    End Property  'Mean Coil Fluid Temp

    ''' <summary>
    ''' Kept in its own field, separate from CoolingCoil.Fluid_Flow_Rate; nothing here keeps the two
    ''' values equal.
    ''' </summary>
    Private mFFR As Double
    Public Property Fluid_Flow_Rate() As Double
        Get
            Return mFFR
        End Get
        Protected Friend Set(value As Double)
            mFFR = value
        End Set
    End Property 'Fluid Flow Rate

#Disable Warning IDE1006 ' Naming Styles
    Private mTV As Double  'Tube Velocity
#Enable Warning IDE1006 ' Naming Styles
    Public Property Tube_Velocity() As Double
        Get
            Return mTV
        End Get
        Protected Friend Set(value As Double)
            mTV = value
        End Set
    End Property  'Tube Velocity

    Private mHTC As Double
    Public Property Internal_Tube_Heat_Transfer_Coefficient() As Double
        Get
            Return mHTC
        End Get
        Protected Friend Set(value As Double)
            mHTC = value
        End Set
    End Property 'Internal Tube Heat Transfer Coefficient

    ''' <summary>
    ''' Set only from inside the assembly or a subclass; reads 0 until then.
    ''' </summary>
    Private mRSA As Double
    Public Property Required_Surface_Area() As Double
        Get
            Return mRSA
        End Get
        Protected Friend Set(value As Double)
            mRSA = value
        End Set
    End Property 'Required Surface Area

    Private mWTR As Double
    Public Property Wet_Thermal_Resistance() As Double
        Get
            Return mWTR
        End Get
        Protected Friend Set(value As Double)
            mWTR = value
        End Set
    End Property 'Wet Thermal Resistance

#Disable Warning IDE1006 ' Naming Styles
    Private mWHTC As Double  'Wet Heat Transfer Coefficient
#Enable Warning IDE1006 ' Naming Styles
    Public Property Wet_Heat_Transfer_Coefficient() As Double
        Get
            Return mWHTC
        End Get
        Protected Friend Set(value As Double)
            mWHTC = value
        End Set
    End Property  'Wet Heat Transfer Coefficient

#Disable Warning IDE1006 ' Naming Styles
    Private mEFR As Double  'Effective Fin Resistance Kw/sq.M K
#Enable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' The only public setter in this class, so outside code can overwrite this value.
    ''' </summary>
    Public Property Effective_Fin_Resistance() As Double
        Get
            Return mEFR
        End Get
        Set(ByVal value As Double)
            mEFR = value
        End Set
    End Property  'Effective Fin Resistance Kw/sq.M K

#End Region

End Class


''' <summary>
''' Layout dimensions for the coil; every setter is public and none checks its value, so negative or
''' empty input is stored as given.
''' </summary>
<Serializable()> _
Public Class GeneralArrangementCC

#Region "PROPERTIES"

    Private mOverallHeight As Integer
    Public Property Overall_Height() As Integer
        Get
            Return mOverallHeight
        End Get
        Set(ByVal value As Integer)
            mOverallHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Baffle sizes are Integer, so fractional values cannot be held here.
    ''' </summary>
    Private mReturnBaffle As Integer
    Public Property Return_Baffle() As Integer
        Get
            Return mReturnBaffle
        End Get
        Set(ByVal value As Integer)
            mReturnBaffle = value
        End Set
    End Property  'Return Baffle

    Private mFrontBaffle As Integer
    Public Property Front_Baffle() As Integer
        Get
            Return mFrontBaffle
        End Get
        Set(ByVal value As Integer)
            mFrontBaffle = value
        End Set
    End Property  'Front Baffle

    ''' <summary>
    ''' Connection length is text rather than a number, unlike the Integer heights and baffles
    ''' above.
    ''' </summary>
    Private mConnectionLength As String
    Public Property Connection_Length() As String
        Get
            Return mConnectionLength
        End Get
        Set(ByVal value As String)
            mConnectionLength = value
        End Set
    End Property  'Connection Length

    ''' <summary>
    ''' Airflow direction is free text with no fixed set of values enforced here.
    ''' </summary>
    Private mDOA As String
    Public Property Direction_Of_AirFlow() As String
        Get
            Return mDOA
        End Get
        Set(ByVal value As String)
            mDOA = value
        End Set
    End Property  'DOA

#End Region

End Class
