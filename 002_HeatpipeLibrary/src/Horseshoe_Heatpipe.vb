' Models a horseshoe heat pipe wrapped around a cooling coil. It holds four air states (precool
' on/off, reheat on/off) along with coil geometry and fin settings. Go checks the inputs with
' ErrorHandler, can pick rows and fins in selection mode, then runs the psychrometric steps and
' estimates weight. Most Horseshoe interface members are private and forward to Friend or Public
' members. When Unit_Type is IMP, inputs are converted on entry, so Unit_Type must be set before
' any setter call. The air setters also switch OptSelection and OptWetBulb, so whichever air
' setter runs last decides the mode that Go uses.
<Serializable()> Partial Public Class Horseshoe_Heatpipe
    Implements Horseshoe
    ''' <summary>
    ''' Positon_1 to Positon_4 are the storage behind the four Air_*_Properties properties; the
    ''' setter subs write their fields directly and Go reads them both ways, so both routes reach
    ''' the same data.
    ''' </summary>
    Dim Positon_1 As New AirProperties 'Precooling Air On
    Dim Positon_2 As New AirProperties 'Precooling Air Off
    Dim Positon_3 As New AirProperties 'Reheat Air On
    Dim Positon_4 As New AirProperties 'Reheat Air Off
    Dim mPaybackDesign As New PaybackDesign
    Dim mGeneralArrangement As New GeneralArrangement
    ''' <summary>
    ''' Backing field for Application_Type; writing it through the property also resets tube
    ''' diameter and pitches.
    ''' </summary>
    Dim mAT As ApplicationType
    Dim mUT As UT
    ''' <summary>
    ''' Used only when Unit_Type is IMP, to turn imperial inputs into mm, m3/s and Celsius before
    ''' they are stored.
    ''' </summary>
    Dim Myconversion As New Conversion

    'Setting to 0, these will be re-initialized to ZERO on instantiation (defaul = null and 0 for int)

    Dim mSuppliermargin As Double

    Private Property Suppliermargin() As Double
        Get
            Return mSuppliermargin
        End Get
        Set(ByVal value As Double)
            mSuppliermargin = value
        End Set
    End Property
    Dim mTotalBlockPriceCost As Double

    Private Property TotalBlockPriceCost() As Double
        Get
            Return mTotalBlockPriceCost
        End Get
        Set(ByVal value As Double)
            mTotalBlockPriceCost = value
        End Set
    End Property
    Dim misLicExpired As Boolean

    ''' <summary>
    ''' Set only by CreateInstance: True when the password passes the plain check but fails the
    ''' dated one.
    ''' </summary>
    Private Property isLicExpired() As Boolean
        Get
            Return misLicExpired
        End Get
        Set(ByVal value As Boolean)
            misLicExpired = value
        End Set
    End Property
    Dim mTotalRegirentAmount As Double

    Private Property TotalRegirentAmount() As Double
        Get
            Return mTotalRegirentAmount
        End Get
        Set(ByVal value As Double)
            mTotalRegirentAmount = value
        End Set
    End Property
    Dim mTotalWrapAroundCost As Double

    Private Property TotalWrapAroundCost() As Double
        Get
            Return mTotalWrapAroundCost
        End Get
        Set(ByVal value As Double)
            mTotalWrapAroundCost = value
        End Set
    End Property
    Dim mJalratoManufacturingCost As Double

    Private Property JalratoManufacturingCost() As Double
        Get
            Return mJalratoManufacturingCost
        End Get
        Set(ByVal value As Double)
            mJalratoManufacturingCost = value
        End Set
    End Property
    ''' <summary>
    ''' Auto-implemented costing storage with no validation; each reads as 0, Nothing or False until
    ''' some caller assigns it.
    ''' </summary>
    Friend Property CostingType() As String
    Friend Property CopperWeight() As Double
    Friend Property CopperCost() As Double
    Friend Property WeightofFins() As Double
    Friend Property FinCost() As Double
    Friend Property CoatingArea() As Double
    Friend Property TotalCoatingCost() As Double
    Friend Property TotalGIWeightWithScrap() As Double
    Friend Property TotalGIMaterialCost() As Double
    Friend Property TotalConnectionPipes() As Double
    Friend Property ConnectionPipeweightpercircuit() As Double
    Friend Property ConnectionPipeweight() As Double
    Friend Property TotalConnectionPipeweight() As Double
    Friend Property TotalConnectionPipeChargesInAED() As Double
    Friend Property BrazingCharge() As Double
    Friend Property RefrigerentQty() As Double
    Friend Property RefrigerentRatePerKG() As Double
    Friend Property TotalRefrigerantCost() As Double
    Friend Property NoOfManHoursPerCoil() As Double
    Friend Property TotalCostofHeatPipeAssembly() As Double
    Friend Property LabourCostHPDcompleteassembly() As Double
    Friend Property PackingType() As String
    Friend Property PackingCost() As Double
    Friend Property CostPrice() As Double
    Friend Property OptKoolax() As Boolean

#Region "Koolax Coil Variables Defined"
    Friend Property CV5() As Double
    Friend Property CV28() As Double
    Friend Property CV29() As Double
    Friend Property CV30() As Double
    Friend Property CV1() As Double
    Friend Property CV2() As Double
    Friend Property CV3() As Double
    Friend Property CV4() As Double
    Friend Property CV6() As Double
    Friend Property CV7() As Double
    Friend Property CV8() As Double
    Friend Property CV9() As Double
    Friend Property CV10() As Double
    Friend Property CV11() As Double
    Friend Property CV12() As Double
    Friend Property CV13() As Double
    Friend Property CV14() As Double
    Friend Property CV15() As Double
    Friend Property CV16() As Double
    Friend Property CV17() As Double
    Friend Property CV18() As Double
    Friend Property CV19() As Double
    Friend Property CV23() As Double
    Friend Property CV24() As Double
    Friend Property CV25() As Double
    Friend Property CV26() As Double
    Friend Property CV27() As Double
    Friend Property CV20() As Double
#End Region
    Dim mKoolax_Var5 As Double

    Friend Property Koolax_Var5() As Double
        Get
            Return mKoolax_Var5
        End Get
        Set(ByVal value As Double)
            mKoolax_Var5 = value
        End Set
    End Property

    ''' <summary>
    ''' Always returns True, whatever the object's state.
    ''' </summary>
    Friend ReadOnly Property inDebugMode() As Boolean
        Get
            Return True
        End Get
    End Property
    Dim mInternalAuthenticatedValue As Boolean

    ''' <summary>
    ''' Becomes True only when Authentication sees the admin name and password; no member here sets
    ''' it back to False.
    ''' </summary>
    Friend ReadOnly Property InternalIsAuthenticated() As Boolean
        Get
            Return mInternalAuthenticatedValue
        End Get
    End Property
    Dim authenticatedValue As Boolean

    ''' <summary>
    ''' Holds the result of the most recent userInfo lookup, so a failed later call overwrites an
    ''' earlier success.
    ''' </summary>
    Friend ReadOnly Property IsAuthenticated() As Boolean
        Get
            Return authenticatedValue
        End Get
    End Property

    ''' <summary>
    ''' Shares mEX with Ex_Works_Price_UK, so a write through either name changes both.
    ''' </summary>
    Friend Property Ex_Works_Price() As Double
        Get
            Return mEX
        End Get
        Set(ByVal value As Double)
            mEX = value
        End Set
    End Property

    ''' <summary>
    ''' Both comparisons are always evaluated because And does not short-circuit; the lookup result
    ''' replaces authenticatedValue on every call, while the admin flag can only be turned on.
    ''' </summary>
    Friend Overloads Sub Authentication(ByVal Username As String, ByVal Password As String)
        authenticatedValue = IsValidNameAndPassword(Username, Password)
        If Username = "Admin" And Password = "<ADMIN_PASSWORD>" Then
            mInternalAuthenticatedValue = True
        End If
    End Sub
    Private Sub Horseshoe_Authentication(ByVal Username As String, ByVal Password As String) Implements Horseshoe.Authentication
        Call Authentication(Username, Password)
    End Sub

    ''' <summary>
    ''' Any exception from userInfo.Find is swallowed and reported as a failed login rather than
    ''' passed to the caller.
    ''' </summary>
    Private Function IsValidNameAndPassword(ByVal username As String, ByVal password As String) As Boolean
        Try
            Return userInfo.Find(username, password)
        Catch ex As Exception
            'for test purposes
            Return False
        End Try

    End Function
    'No need to change this property, this return the coolingcoil values from the EXCEL FILE.
    Dim mCC As Combination

    ''' <summary>
    ''' Anyone can read the combination, but only this assembly or derived types can replace it.
    ''' </summary>
    Public Property CoolingCoil() As Combination
        Get
            Return mCC
        End Get
        Protected Friend Set(ByVal value As Combination)
            mCC = value
        End Set
    End Property
    Dim mOptWater As Boolean

    Public Property optWater() As Boolean Implements Horseshoe.optWater
        Get
            Return mOptWater
        End Get
        Set(ByVal value As Boolean)
            mOptWater = value
        End Set
    End Property
    Dim mCoating As CoatingType

    Public Property Coating() As CoatingType Implements Horseshoe.Coating
        Get
            Return mCoating
        End Get
        Set(ByVal value As CoatingType)
            mCoating = value
        End Set
    End Property
    Dim mSize As String

    Friend Property Size() As String
        Get
            Return mSize
        End Get
        Set(ByVal value As String)
            mSize = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the application type also forces Tube_Diameter to 1/2, which in turn resets
    ''' Tube_Pitch to 31.75 and Row_Pitch to 27.5. Any custom pitch must therefore be set after this
    ''' property.
    ''' </summary>
    Friend Property Application_Type() As ApplicationType
        Get
            Return mAT
        End Get
        Set(ByVal value As ApplicationType)
            mAT = value
            Me.Tube_Diameter = TubeDia.Tube_Dia_1_2
        End Set
    End Property
    Friend Property Unit_Type() As UT
        Get
            Return mUT
        End Get
        Set(ByVal value As UT)
            mUT = value
        End Set
    End Property
    Private Property Air_on_Heatpipe_Precool_Properties() As AirProperties Implements Horseshoe.Air_on_Heatpipe_Precool_Properties
        Get
            Return Positon_1
        End Get
        Set(ByVal value As AirProperties)

            Positon_1 = value
        End Set
    End Property
    Friend Property Air_off_Heatpipe_Precool_Properties() As AirProperties
        Get
            Return Positon_2
        End Get
        Set(ByVal value As AirProperties)
            Positon_2 = value
        End Set
    End Property
    Friend Property Air_On_Heatpipe_Reheat_Properties() As AirProperties
        Get
            Return Positon_3
        End Get
        Set(ByVal value As AirProperties)
            Positon_3 = value
        End Set
    End Property
    Friend Property Air_off_Heatpipe_Reheat_Properties() As AirProperties
        Get
            Return Positon_4
        End Get
        Set(ByVal value As AirProperties)
            Positon_4 = value
        End Set
    End Property
    ''' <summary>
    ''' Five-argument form: converts height and width to mm and flow to m3/s for IMP, then stores
    ''' them. No_Of_Rows and Fins_Per_Inch keep their earlier values, which are 0 on a new instance
    ''' until set or chosen by selection mode.
    ''' </summary>
    Friend Overloads Sub Heatpipe_Properties(ByVal Coil_Height_mm As Double, ByVal Coil_Width_mm As Double, ByVal Air_Flow_Rate As Double, ByVal Fin_Material As FinMat, ByVal Fin_Type As FinType)
        If Unit_Type = UT.IMP Then
            Coil_Height_mm = Myconversion.mm(Coil_Height_mm)
            Coil_Width_mm = Myconversion.mm(Coil_Width_mm)
            Air_Flow_Rate = Myconversion.m3s(Air_Flow_Rate)
        End If
        Me.Height = Coil_Height_mm
        Me.Width = Coil_Width_mm
        Me.Air_Flow_Rate = Air_Flow_Rate
        Me.Fin_Material = Fin_Material
        Me.Fin_Type = Fin_Type
    End Sub
    Private Sub Horseshoe_Heatpipe_Properties(ByVal Coil_Height_mm As Double, ByVal Coil_Width_mm As Double, ByVal Air_Flow_Rate As Double, ByVal Fin_Material As FinMat, ByVal Fin_Type As FinType) Implements Horseshoe.Heatpipe_Properties
        Call Heatpipe_Properties(Coil_Height_mm, Coil_Width_mm, Air_Flow_Rate, Fin_Material, Fin_Type)
    End Sub

    ''' <summary>
    ''' Seven-argument form: same conversion as the shorter overload, plus rows and FPI, which are
    ''' counts and so are stored unconverted.
    ''' </summary>
    Public Overloads Sub Heatpipe_Properties(ByVal Coil_Height_mm As Double, ByVal Coil_Width_mm As Double, ByVal Air_Flow_Rate As Double, ByVal Fin_Material As FinMat, ByVal Fin_Type As FinType, ByVal No_Of_Rows As Integer, ByVal Fins_Per_Inch As Integer) Implements Horseshoe.Heatpipe_Properties
        If Unit_Type = UT.IMP Then
            Coil_Height_mm = Myconversion.mm(Coil_Height_mm)
            Coil_Width_mm = Myconversion.mm(Coil_Width_mm)
            Air_Flow_Rate = Myconversion.m3s(Air_Flow_Rate)
        End If
        Me.Height = Coil_Height_mm
        Me.Width = Coil_Width_mm
        Me.Air_Flow_Rate = Air_Flow_Rate
        Me.Fin_Material = Fin_Material
        Me.Fin_Type = Fin_Type
        Me.No_Of_Rows = No_Of_Rows
        Me.Fins_Per_Inch = Fins_Per_Inch
    End Sub
    ''' <summary>
    ''' Writes the entering precool air (Positon_1) and switches to wet-bulb mode. It leaves
    ''' OptSelection as it was.
    ''' </summary>
    Private Sub Air_On_Heatpipe_PrecoolWB(ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) Implements Horseshoe.Air_On_Heatpipe_PrecoolWB
        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
            Wet_Bulb = Myconversion.Celcius(Wet_Bulb)
        End If
        Positon_1.Dry_Bulb = Dry_Bulb
        Positon_1.Wet_Bulb = Wet_Bulb
        'Setting WetBulb Mode.
        mOptWetBulb = True
    End Sub

    ''' <summary>
    ''' Relative humidity is stored unconverted because it carries no temperature unit; only the dry
    ''' bulb is converted for IMP.
    ''' </summary>
    Private Sub Air_On_Heatpipe_PrecoolRH(ByVal Dry_Bulb As Double, ByVal Relative_Humidity As Double) Implements Horseshoe.Air_On_Heatpipe_PrecoolRH
        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)

        End If
        Positon_1.Dry_Bulb = Dry_Bulb
        Positon_1.Relative_Humidity = Relative_Humidity
        'Setting WetBulb Mode = FALSE (RH MODE)
        mOptWetBulb = False
    End Sub
    ''' <summary>
    ''' Writes Positon_3, the air leaving the cooling coil and entering reheat. Clearing
    ''' OptSelection makes Go validate and use this given state instead of sizing the coil.
    ''' </summary>
    Private Sub Air_Off_Heatpipe_WB(ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) Implements Horseshoe.Air_Off_Heatpipe_WB
        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
            Wet_Bulb = Myconversion.Celcius(Wet_Bulb)
        End If
        Positon_3.Dry_Bulb = Dry_Bulb
        Positon_3.Wet_Bulb = Wet_Bulb
        'Ensures no selection can be done.
        mOptSelection = False
        'Setting WetBulb Mode.
        mOptWetBulb = True
    End Sub
    ''' <summary>
    ''' RH counterpart of Air_Off_Heatpipe_WB: same position, same mode switches, and only the dry
    ''' bulb is converted.
    ''' </summary>
    Private Sub Air_Off_Heatpipe_RH(ByVal Dry_Bulb As Double, ByVal Rel_Humidity As Double) Implements Horseshoe.Air_Off_Heatpipe_RH
        If Unit_Type = UT.IMP Then Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
        Positon_3.Dry_Bulb = Dry_Bulb
        Positon_3.Relative_Humidity = Rel_Humidity
        'Ensures no selection can be done.
        mOptSelection = False
        'Setting WetBulb Mode = FALSE (RH MODE)
        mOptWetBulb = False
    End Sub
    ''' <summary>
    ''' Sets only the coil-leaving dry bulb and leaves the wet-bulb/RH mode and the stored wet bulb
    ''' or RH untouched, so the mode comes from an earlier call.
    ''' </summary>
    Private Sub Air_Off_Cooling_Coil(ByVal Dry_Bulb As Double) Implements Horseshoe.Air_Off_Cooling_Coil
        If Unit_Type = UT.IMP Then Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
        Positon_3.Dry_Bulb = Dry_Bulb
        'Ensures no selection can be done.
        mOptSelection = False
    End Sub
    ''' <summary>
    ''' Writes the target leaving air (Positon_4). Setting OptSelection makes Go call SelectionMode,
    ''' which works out Positon_3 and the rows and FPI from this state.
    ''' </summary>
    Private Sub Air_On_Heatpipe_ReheatWB(ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) Implements Horseshoe.Air_On_Heatpipe_ReheatWB
        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
            Wet_Bulb = Myconversion.Celcius(Wet_Bulb)
        End If
        Positon_4.Dry_Bulb = Dry_Bulb
        Positon_4.Wet_Bulb = Wet_Bulb
        'Forces Selection!!!
        mOptSelection = True
        'Setting WetBulb Mode.
        mOptWetBulb = True
    End Sub
    ''' <summary>
    ''' RH counterpart of the reheat WB setter, again forcing selection mode.
    ''' </summary>
    Private Sub Air_On_Heatpipe_ReheatRH(ByVal Dry_Bulb As Double, ByVal Relative_Humidity As Double) Implements Horseshoe.Air_On_Heatpipe_ReheatRH
        If Unit_Type = UT.IMP Then Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
        Positon_4.Dry_Bulb = Dry_Bulb
        Positon_4.Relative_Humidity = Relative_Humidity
        'Forces Selection!!!
        mOptSelection = True
        'Setting WetBulb Mode = FALSE (RH MODE)
        mOptWetBulb = False
    End Sub
    Dim mDimensions As String

    ''' <summary>
    ''' Rebuilt on every read as Height x Width x Depth_HP, e.g. 1000x1200x150 for a 2-row coil.
    ''' </summary>
    Friend ReadOnly Property Dimension() As String
        Get
            Me.mDimensions = Height & "x" & Width & "x" & Depth_HP
            Return Me.mDimensions
        End Get
    End Property

    Dim mHeight As Double

    Friend Property Height() As Double
        Get
            Return mHeight
        End Get
        Set(ByVal value As Double)
            mHeight = value
        End Set
    End Property
    Dim mWidth As Double

    Public Property Width() As Double Implements Horseshoe.Width
        Get
            Return mWidth
        End Get
        Set(ByVal value As Double)
            mWidth = value
        End Set
    End Property
    Dim mAir_Flow_Rate As Double

    Public Property Air_Flow_Rate() As Double Implements Horseshoe.Air_Flow_Rate
        Get
            Return mAir_Flow_Rate
        End Get
        Set(ByVal value As Double)
            mAir_Flow_Rate = value
        End Set
    End Property
    Dim mFinMaterial As FinMat

    Friend Property Fin_Material() As FinMat
        Get
            Return mFinMaterial
        End Get
        Set(ByVal value As FinMat)
            mFinMaterial = value
        End Set
    End Property
    Dim mFinType As FinType

    Friend Property Fin_Type() As FinType
        Get
            Return mFinType
        End Get
        Set(ByVal value As FinType)
            mFinType = value
        End Set
    End Property
    Dim mNoOfRows As Integer

    Friend Property No_Of_Rows() As Integer
        Get
            Return mNoOfRows

        End Get
        Set(ByVal value As Integer)
            mNoOfRows = value

        End Set
    End Property
    Dim mFPI As Integer

    Friend Property Fins_Per_Inch() As Integer
        Get
            Return mFPI
        End Get
        Set(ByVal value As Integer)
            mFPI = value
        End Set
    End Property
    Dim mTubeDia As TubeDia

    Friend Property Tube_Diameter() As TubeDia
        Get
            Return mTubeDia
        End Get
        Set(ByVal value As TubeDia)
            mTubeDia = value
            Me.Tube_Pitch = 31.75F
            Me.Row_Pitch = 27.5F
        End Set
    End Property
    Dim mTubePitch As Single

    Friend Property Tube_Pitch() As Single
        Get
            Return mTubePitch
        End Get
        Set(ByVal value As Single)
            mTubePitch = value
        End Set
    End Property
    Dim mRowPitch As Single

    Friend Property Row_Pitch() As Single
        Get
            Return mRowPitch
        End Get
        Set(ByVal value As Single)
            mRowPitch = value
        End Set
    End Property
    Dim mTubeHighDubai As Integer

    ''' <summary>
    ''' Truncates Height by a fixed 31.75 pitch rather than Tube_Pitch: 1000 / 31.75 = 31.49 gives
    ''' 31.
    ''' </summary>
    Friend ReadOnly Property Tubes_High_Dubai() As Integer
        Get
            mTubeHighDubai = CInt(Fix(Me.Height / 31.75))
            Return mTubeHighDubai
        End Get
    End Property

    Dim mActualFaceHeight As Double

    ''' <summary>
    ''' Rounds the height down to whole tube pitches: 1000 mm at 31.75 gives 31 x 31.75 = 984.25 mm.
    ''' </summary>
    Friend ReadOnly Property ActualFaceHeight() As Double
        Get
            mActualFaceHeight = Fix(Height / Tube_Pitch) * Tube_Pitch
            Return Me.mActualFaceHeight
        End Get
    End Property
    Dim mActualFaceArea As Double

    ''' <summary>
    ''' Converts mm to metres before multiplying: 0.98425 x 1.2 = 1.1811 m2 for a 1000 x 1200 coil.
    ''' </summary>
    Friend ReadOnly Property ActualFaceArea() As Double
        Get
            mActualFaceArea = (Me.ActualFaceHeight / 1000) * (Width / 1000)
            Return Me.mActualFaceArea
        End Get
    End Property
    Dim mActualFaceVelocity As Double

    ''' <summary>
    ''' Flow in m3/s over face area: 2.5 / 1.1811 is about 2.12 m/s. A zero area, from a zero width
    ''' or a height below one pitch, makes this Double division return Infinity rather than throw.
    ''' </summary>
    Friend ReadOnly Property ActualFaceVelocity() As Double
        Get
            mActualFaceVelocity = Me.Air_Flow_Rate / Me.ActualFaceArea
            Return mActualFaceVelocity
        End Get
    End Property
    Dim mEffectiveness As Double
    Dim mPressureDrop As Long

    ''' <summary>
    ''' Rows x FPI x velocity^1.86, doubled for the two coil sections, with 0.6 for Louvre fins on
    ''' Dubai and 0.467 otherwise. At 10 FPI, 2 rows, 2.0 m/s on Louvre/Dubai: 10 x 0.6 x 3.630 x 2
    ''' x 2 = 87.1, stored in a Long as 87.
    ''' </summary>
    Friend ReadOnly Property Pressure_Drop() As Long
        Get
            If Fin_Type = FinType.Louvre And Application_Type = ApplicationType.Dubai Then
                mPressureDrop = Me.Fins_Per_Inch * 0.6 * (Me.ActualFaceVelocity ^ 1.86) * Me.No_Of_Rows * 2
            Else
                mPressureDrop = Me.Fins_Per_Inch * 0.467 * (Me.ActualFaceVelocity ^ 1.86) * Me.No_Of_Rows * 2
            End If
            Return Me.mPressureDrop
        End Get
    End Property
    'this can now be a user confiigurable property (ON/OFF and Save). Thought this should be hidden from the UI
    '  and forced into the interface. It is vital to the calcualtions, but given the error checking, incorrect use could lead to silly results (-3C ice box).

    Dim mOptUseDesignConditions As Boolean

    Public Property OptUseDesignConditions() As Boolean Implements Horseshoe.OptUseDesignConditions
        Get
            Return mOptUseDesignConditions
        End Get
        Set(ByVal value As Boolean)
            mOptUseDesignConditions = value
        End Set
    End Property

    Dim mOptCoolingCoil As Boolean

    Public Property OptCoolingCoil() As Boolean Implements Horseshoe.OptCoolingCoil
        Get
            Return mOptCoolingCoil
        End Get
        Set(ByVal value As Boolean)
            mOptCoolingCoil = value
        End Set
    End Property

    Dim mOptSelection As Boolean

    ''' <summary>
    ''' Besides direct writes, the Positon_3 setters clear this and the Positon_4 setters set it.
    ''' </summary>
    Public Property OptSelection() As Boolean Implements Horseshoe.OptSelection
        Get
            Return mOptSelection
        End Get
        Set(ByVal value As Boolean)
            mOptSelection = value
        End Set
    End Property

    Dim mOptWetBulb As Boolean

    Public Property OptWetBulb() As Boolean Implements Horseshoe.OptWetBulb
        Get
            Return mOptWetBulb
        End Get
        Set(ByVal value As Boolean)
            mOptWetBulb = value
        End Set
    End Property
    Dim mOptCooling As Boolean

    Public Property OptCooling() As Boolean Implements Horseshoe.OptCooling
        Get
            Return Me.mOptCooling
        End Get
        Set(ByVal value As Boolean)
            mOptCooling = value
        End Set
    End Property

    Dim mWorkingFluid As String

    Public Property WorkingFluid() As String Implements Horseshoe.WorkingFluid
        Get
            Return mWorkingFluid
        End Get
        Set(ByVal value As String)
            mWorkingFluid = value
        End Set
    End Property

    Dim is_errorchecked As Boolean

    ''' <summary>
    ''' Go sets this True at its start, before any check runs, so it means Go has run, not that the
    ''' inputs passed.
    ''' </summary>
    Public Property isErrorChecked() As Boolean
        Get
            Return Me.is_errorchecked
        End Get
        Private Set(ByVal value As Boolean)
            Me.is_errorchecked = value
        End Set
    End Property

    ''' <summary>
    ''' Runs checks first, then calculates; on any error it copies ExceptionCollection into
    ''' mErrorCol and returns without calculating. Results from a previous run then remain on the
    ''' object.
    ''' </summary>
    Friend Overridable Sub Go()
        ' Clears the shared collection that Error_List hands out, so errors from an earlier Go do
        ' not carry over.
        ExceptionCollection.Clear()
        Dim er As ErrorHandler = New ErrorHandler
        is_errorchecked = True
        'Geneal Errors that apply to all Modes
        er.ApplicationTypeCheck(Me.Application_Type)

        er.Fin_Material(Me.Application_Type, Fin_Material, Me.GetType.Name, mFinType)
        ' These checks run in every mode, before the mode-specific checks of the coil-leaving air.
        er.AirFlowRateCheckHS(Me.Air_Flow_Rate)

        'ROWS
        er.RowsGreaterThen4(Me.No_Of_Rows)
        'Height and Width of HS?
        er.HeightAndWidthHS(Me.Height, Me.Width)

        'Air Off Heatpipe Precool is not needed.

        If Not Me.OptSelection Then
            'make sure it is not selection mode 
            er.Check_Air_off_Cooling_Coil_Properties_Dry_bulb(Me.Air_On_Heatpipe_Reheat_Properties.Dry_Bulb)

            ' Only the humidity value the user actually supplied for Positon_3 (wet bulb or RH) is
            ' checked.
            If Me.OptWetBulb Then
                er.Check_Air_off_Cooling_Coil_Properties_Wet_Bulb(Me.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb, Me.Air_On_Heatpipe_Reheat_Properties.Dry_Bulb)
            Else
                er.Check_Air_off_Cooling_Coil_Properties_RH(Me.Air_On_Heatpipe_Reheat_Properties.Relative_Humidity)
            End If
        End If
        ' Internal_Depth reads 0 until set, because its setter refuses 0; both depth checks see
        ' that default if it was never assigned.
        er.InternalDepthCheck(Me.Internal_Depth)
        er.InternalDepthCheckwithFinnedLength(Me.Internal_Depth, Me.Width)

        ' Passes every position's temperatures and the mode flags together, so the range check can
        ' compare states across positions in one call.
        er.checkTemperatureRanges(Me.OptSelection, Me.Positon_1.Dry_Bulb, Me.Positon_3.Dry_Bulb, Me.Positon_4.Dry_Bulb, Me.Positon_4.Wet_Bulb, Me.mOptWetBulb, Me.Positon_4.Relative_Humidity, Me.Positon_1.Wet_Bulb, Me.Positon_1.Relative_Humidity, Me.Positon_3.Wet_Bulb)
        ' FPI is checked here only when the user supplied it; in selection mode HeatpipeSizing
        ' checks the FPI it picks.
        If Not OptSelection Then
            er.FPI(Application_Type, Fins_Per_Inch, Fin_Material, mFinType)
        End If
        If er.Error_Encounted Then
            mErrorCol = ExceptionCollection
            Exit Sub
        End If
        ' Selection mode must fill Positon_3, No_Of_Rows and Fins_Per_Inch before the calculation
        ' chain, which reads them.
        If OptSelection Then
            'Calculate Number of Rows and FPI.
            SelectionMode()
        End If

        ' The four state calculations always run in this fixed order, then the weight; Duty and
        ' the humidity-ratio comparison read what these steps leave in Positon_2 and Positon_3.
        Cal_Air_On_Heatpipe_Precool()
        ' RHFixed picks the RH395 variant; as written, its body matches Cal_Air_Off_Cooling_Coil
        ' line for line.
        If Not _RHFixed Then
            Cal_Air_Off_Cooling_Coil()
        Else
            Cal_Air_Off_Cooling_CoilRH395()
        End If
        Cal_Air_On_Heatpipe_Reheat()
        Cal_Air_off_Heatpipe_Precool()
        'Finally check for HumidityRation rules.
        CalcualateWeight()

        ' Second error gate after calculation; it compares the humidity ratio of the coil-leaving
        ' air with that of the precool-leaving air.
        er.Compare_HumidityRatio(Air_On_Heatpipe_Reheat_Properties.Humidity_Ratio, Air_off_Heatpipe_Precool_Properties.Humidity_Ratio)
        If er.Error_Encounted Then
            mErrorCol = ExceptionCollection
            Exit Sub
        End If

    End Sub
    Private Sub Horseshoe_Go() Implements Horseshoe.Go

        Call Go()
    End Sub
    ''' <summary>
    ''' Derives the humidity ratio of the target leaving air (Positon_4) from its wet bulb or RH. It
    ''' writes that ratio to both Positon_4 and Positon_3, treating reheat as a temperature change
    ''' only. It then gets the coil-leaving dry bulb from that ratio alone and sizes the coil.
    ''' </summary>
    Friend Sub SelectionMode()
        Dim ps As New Psychrometric
        Dim dbPre As Double = Me.Air_off_Heatpipe_Reheat_Properties.Dry_Bulb
        Dim hum As Double

        If OptWetBulb Then
            Dim wbPrePost As Double = Me.Air_off_Heatpipe_Reheat_Properties.Wet_Bulb
            hum = ps.Humidity_Ratio_WB(wbPrePost, dbPre)
        Else
            Dim rhPrePost As Double = Me.Air_off_Heatpipe_Reheat_Properties.Relative_Humidity
            hum = ps.Humidity_Ratio_RH(dbPre, rhPrePost)
        End If
        Me.Air_off_Heatpipe_Reheat_Properties.Humidity_Ratio = hum
        Me.Air_On_Heatpipe_Reheat_Properties.Humidity_Ratio = hum
        ' Cal_Air_Off_Cooling_Coil later treats this point as saturated (RH 100), so the dry bulb
        ' found here sets the coil-leaving state.
        Me.Air_On_Heatpipe_Reheat_Properties.Dry_Bulb = ps.Air_Off_Cooling_Coil_Dry_Bulb(hum)

        HeatpipeSizing()

    End Sub
    ''' <summary>
    ''' Searches upward for the smallest coil whose predicted effectiveness beats the required
    ''' fraction, trying fins before rows.
    ''' </summary>
    Private Sub HeatpipeSizing()
        'Sizes the Heatpipe based on efficiency of Cooling Coil.

        'Main calculations from excel area
        'Effectiveness is 56% to start, VBA code ensures correct starting position..

        '1)  Set efficiency either directly or from user entered changed = Effectiveness
        'fins are 8 to start
        'rows always start at 1.

        Dim efficiency As Double
        Dim rowsc, finsc As Integer
        Dim heatpipeV As Double
        Dim PsycE As New Psychrometric
        Dim er As New ErrorHandler

        ' Effectiveness is a percentage, so 56 becomes 0.56 for comparison with the psychrometric
        ' result.
        efficiency = Me.Effectiveness / 100

        ' The search starts at 1 row and 8 FPI; if that first combination already beats the
        ' target, no step is taken.
        rowsc = 1
        finsc = 8
        heatpipeV = Me.ActualFaceVelocity

        'Mainsizing is done via rows first, at 8 fpi.
        'then fins

        Do Until PsycE.Effectiveness(Me.Fin_Type, finsc, rowsc, heatpipeV, Me.Heat_Transfer_Coefficient_Factor, Me.Fin_Resistance(finsc), Me.Tube_Pitch, Me.Row_Pitch, Me.Heat_Transfer_Coefficient_Index, Me.optWater, Me.Application_Type, Me.Width) > efficiency Or rowsc > 4
            ' Order for Louvre: (1,8) to (1,12), then (2,8) and so on up to 4 rows; Ripple runs to
            ' 14 FPI per row. If the target is first beaten at 2 rows and 10 FPI, the result is
            ' rows 2, FPI 10. Fin_Resistance is re-evaluated each pass because it depends on FPI.
            finsc += 1
            'increment fins if we are then look at rows.
            Select Case Me.Fin_Type
                Case Heatpipe_Library.FinType.Louvre
                    If finsc > 12 Then
                        rowsc += 1
                        finsc = 8
                    End If
                Case Heatpipe_Library.FinType.Ripple
                    If finsc > 14 Then
                        rowsc += 1
                        finsc = 8
                    End If
            End Select
            ' Past 4 rows the handler records the failure and the loop stops with rowsc at 5 and
            ' finsc at 8; those values are then stored.
            If rowsc > 4 Then
                er.RowsGreaterThen4Selection(rowsc)
                Exit Do
            End If
        Loop
        ' The chosen FPI goes through the same FPI check that Go applies to user-supplied FPI
        ' outside selection mode.
        er.FPI(Me.Application_Type, finsc, Me.Fin_Material, mFinType)
        Me.No_Of_Rows = rowsc
        Me.Fins_Per_Inch = finsc

    End Sub

    ''' <summary>
    ''' With given inputs, it derives whichever of wet bulb or RH was not supplied, then the
    ''' humidity ratio and enthalpy. In selection mode the coil-leaving air is taken as saturated,
    ''' with the humidity ratio copied from the target leaving air by SelectionMode.
    ''' </summary>
    Friend Sub Cal_Air_Off_Cooling_Coil()

        Dim ps As New Psychrometric
        Dim db, rh, hum, entho, wb As Double
        db = Me.Air_On_Heatpipe_Reheat_Properties.Dry_Bulb
        If Not Me.OptSelection Then
            If Not Me.OptWetBulb Then 'Relative Humidity perspective
                rh = Me.Air_On_Heatpipe_Reheat_Properties.Relative_Humidity
                hum = ps.Humidity_Ratio_RH(db, rh)
                wb = ps.Wet_Bulb_Temperature(db, rh, hum)
                Me.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb = wb
            Else
                wb = Me.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb
                hum = ps.Humidity_Ratio_WB(wb, db)
                rh = ps.Relative_Humidity(db, hum)
                Me.Air_On_Heatpipe_Reheat_Properties.Relative_Humidity = rh
            End If
            Me.Air_On_Heatpipe_Reheat_Properties.Humidity_Ratio = hum
            entho = ps.Enthalpy(db, hum)
            Me.Air_On_Heatpipe_Reheat_Properties.Enthaply = entho
        Else
            rh = 100
            hum = Me.Air_off_Heatpipe_Reheat_Properties.Humidity_Ratio
            entho = ps.Enthalpy(db, hum)
            wb = ps.Wet_Bulb_Temperature(db, rh, hum)
            Me.Air_On_Heatpipe_Reheat_Properties.Humidity_Ratio = hum
            Me.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb = wb
            Me.Air_On_Heatpipe_Reheat_Properties.Relative_Humidity = rh
            Me.Air_On_Heatpipe_Reheat_Properties.Enthaply = entho
        End If
    End Sub

    ''' <summary>
    ''' Alternative coil-leaving calculation chosen by Go when RHFixed is True; it produces the same
    ''' outputs as Cal_Air_Off_Cooling_Coil.
    ''' </summary>
    Friend Sub Cal_Air_Off_Cooling_CoilRH395()

        Dim ps As New Psychrometric
        Dim db, rh, hum, entho, wb As Double
        db = Me.Air_On_Heatpipe_Reheat_Properties.Dry_Bulb
        If Not Me.OptSelection Then
            If Not Me.OptWetBulb Then 'Relative Humidity perspective
                rh = Me.Air_On_Heatpipe_Reheat_Properties.Relative_Humidity
                hum = ps.Humidity_Ratio_RH(db, rh)
                wb = ps.Wet_Bulb_Temperature(db, rh, hum)
                Me.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb = wb
            Else
                wb = Me.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb
                hum = ps.Humidity_Ratio_WB(wb, db)
                rh = ps.Relative_Humidity(db, hum)
                Me.Air_On_Heatpipe_Reheat_Properties.Relative_Humidity = rh
            End If
            Me.Air_On_Heatpipe_Reheat_Properties.Humidity_Ratio = hum
            entho = ps.Enthalpy(db, hum)
            Me.Air_On_Heatpipe_Reheat_Properties.Enthaply = entho
        Else
            rh = 100
            hum = Me.Air_off_Heatpipe_Reheat_Properties.Humidity_Ratio
            entho = ps.Enthalpy(db, hum)
            wb = ps.Wet_Bulb_Temperature(db, rh, hum)
            Me.Air_On_Heatpipe_Reheat_Properties.Humidity_Ratio = hum
            Me.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb = wb
            Me.Air_On_Heatpipe_Reheat_Properties.Relative_Humidity = rh
            Me.Air_On_Heatpipe_Reheat_Properties.Enthaply = entho
        End If
    End Sub

    Dim mPreCoolSave As Double
    Dim mReHeatSaving As Double

    'When Selection ON, this gives @200Pa and 232C = 20%

    Private ReadOnly Property Re_Heat_Saving() As Double Implements Horseshoe.Re_Heat_Saving
        Get
            ' Returns the precool saving value unchanged and caches it in mReHeatSaving.
            mReHeatSaving = Me.Pre_Cool_Saving
            Return mReHeatSaving

        End Get
    End Property

    Friend Overridable ReadOnly Property Duty() As Double

        Get
            ' Enthalpy drop from precool-off air to coil-off air, times 1.2 and the flow: 60 and
            ' 45 at 2.5 m3/s gives 15 x 1.2 x 2.5 = 45. Qt scales this by 1000.
            Dim HpEntho As Double = Me.Air_off_Heatpipe_Precool_Properties.Enthaply
            Dim HsEntho As Double = Me.Air_On_Heatpipe_Reheat_Properties.Enthaply
            'Delta Enthalpy in kj /kJ/kgas

            mDuty = (HpEntho - HsEntho) * 1.2 * Me.Air_Flow_Rate
            Return mDuty


        End Get
    End Property
    Dim mDuty As Double
    Dim mQt As Double

    Friend ReadOnly Property Qt() As Double
        Get
            mQt = Me.Duty * 1000
            Return mQt
        End Get
    End Property
    Dim mTubeHigh As Integer

    ''' <summary>
    ''' CInt rounds instead of truncating, so tiny floating error in ActualFaceHeight / Tube_Pitch
    ''' cannot drop a tube: 984.25 / 31.75 gives 31.
    ''' </summary>
    Friend ReadOnly Property Tubes_High() As Integer
        Get
            'This need the real Face height to be calculated.
            mTubeHigh = CInt(Me.ActualFaceHeight / Tube_Pitch)
            Return mTubeHigh
        End Get
    End Property

    Dim mCM As CasingMat

    Friend Property Casing_Mat() As CasingMat
        Get
            Return mCM
        End Get
        Set(ByVal value As CasingMat)
            mCM = value
        End Set
    End Property
    Dim mNCSP As Integer

    ''' <summary>
    ''' Width over 3000 mm gives 2 plates and over 1500 gives 1; narrower coils get 1 only when more
    ''' than 23 tubes high. A 1200 mm wide, 31-tube coil gets 1.
    ''' </summary>
    Friend ReadOnly Property No_Of_CSP() As Integer
        'If greater than 3 then uses 2 casing support plates
        Get
            If Me.Width > 3000 Then
                mNCSP = 2
            ElseIf Me.Width > 1500 Then
                mNCSP = 1
            ElseIf Me.Tubes_High > 23 Then
                mNCSP = 1
            Else
                mNCSP = 0
            End If
            Return Me.mNCSP
        End Get
    End Property
    Dim mDepth As Integer

    ''' <summary>
    ''' 150 mm depth for 1 or 2 rows and 185 mm from 3 rows up; this feeds Dimension.
    ''' </summary>
    Friend ReadOnly Property Depth_HP() As Integer
        Get
            If Me.No_Of_Rows < 3 Then
                mDepth = 150
            Else
                mDepth = 185
            End If
            Return mDepth
        End Get
    End Property
    Dim _RCost As Double
    Public ReadOnly Property Var1() As Double Implements Horseshoe.Var1
        Get
            Return _RCost
        End Get
    End Property

    Dim _Refrig As Double
    Public ReadOnly Property Var7() As Double Implements Horseshoe.Var7
        Get
            Return _Refrig
        End Get
    End Property
    Dim _WrapArounds As Double
    Public ReadOnly Property Var8() As Double Implements Horseshoe.Var8
        Get
            Return _WrapArounds
        End Get
    End Property
    Dim _Tube As Double
    Public ReadOnly Property Var9() As Double Implements Horseshoe.Var9
        Get
            Return _Tube
        End Get
    End Property

    Dim _LabCost As Double
    Public ReadOnly Property Var2() As Double Implements Horseshoe.Var2
        Get
            Return _LabCost
        End Get
    End Property

    Dim _BlockCost As Double

    Public ReadOnly Property Var3() As Double Implements Horseshoe.Var3
        Get
            Return _BlockCost
        End Get
    End Property

    Dim _PrimeCost As Double
    Friend ReadOnly Property Var10() As Double
        Get
            Return _PrimeCost
        End Get
    End Property
    Dim minternal_Depth As Double

    ''' <summary>
    ''' Rejects 0 with ArgumentNullException but accepts any other value, negatives included; the
    ''' getter returns 0 until a valid set.
    ''' </summary>
    Friend Property Internal_Depth() As Double
        Get
            Return minternal_Depth
        End Get
        Set(ByVal value As Double)
            If value = 0 Then
                Throw New ArgumentNullException("Internal Depth is not set")
            Else
                minternal_Depth = value
            End If
        End Set
    End Property
    Dim _RHFixed As Boolean

    Friend Property RHFixed() As Boolean

        Get
            Return _RHFixed
        End Get

        Set(ByVal value As Boolean)
            _RHFixed = value
        End Set

    End Property
    Friend Sub WriteLog(ByVal mess As String)
        Dim lWriter As IO.StreamWriter

        Try
            lWriter.WriteLine(mess)

            lWriter.Close()
        Catch ex As Exception

        End Try
    End Sub
    Dim mLC As Double

    ''' <summary>
    ''' Values below 40 are raised to 40 unless OptKoolax is True, so OptKoolax must be set before
    ''' this property for a lower value to be kept: 25 becomes 40 when OptKoolax is False.
    ''' </summary>
    Friend Property Var5() As Double
        Get
            Return mLC
        End Get
        Set(ByVal value As Double)
            If (value < 40 And Me.OptKoolax = False) Then
                mLC = 40
            Else
                mLC = value
            End If
        End Set
    End Property
    Dim mBlockLab As Double

    Friend Property Var13() As Double
        Get
            Return mBlockLab
        End Get
        Set(ByVal value As Double)
            mBlockLab = value
        End Set
    End Property
    Dim mHPLab As Double

    Friend Property Var14() As Double
        Get
            Return mHPLab
        End Get
        Set(ByVal value As Double)
            mHPLab = value
        End Set
    End Property
    Dim mLeminar As Double

    Friend Property Var11() As Double
        Get
            Return mLeminar
        End Get
        Set(ByVal value As Double)
            mLeminar = value

        End Set
    End Property
    Dim mJALRATOMat As Double

    Friend Property Var12() As Double
        Get
            Return mJALRATOMat
        End Get
        Set(ByVal value As Double)
            mJALRATOMat = value

        End Set
    End Property

    Dim mBC As Double

    Friend Property Var4() As Double
        Get
            Return mBC
        End Get
        Set(ByVal value As Double)
            mBC = value
        End Set
    End Property
    Dim mSMC As Double

    Friend Property Var6() As Double
        Get
            Return mSMC
        End Get
        Set(ByVal value As Double)
            mSMC = value
        End Set
    End Property
    Dim mHPF As Long

    ''' <summary>
    ''' UK price times exchange rate, rounded by CInt to a whole number and passed to Round_100. The
    ''' exchange rate is 0 until Payback_calulation runs, so the result is 0 before that; products
    ''' beyond the Integer range make CInt throw OverflowException.
    ''' </summary>
    Friend ReadOnly Property Ex_Works_Price_Forign() As Double
        Get
            mHPF = CInt(Ex_Works_Price_UK * Exchange_Rate)
            Dim myConversion As New Conversion
            mHPF = myConversion.Round_100(mHPF)
            myConversion = Nothing
            Return mHPF 'round to nearest 100 and not pennies!

        End Get
    End Property
    Dim mAC As Double

    Friend Property Ancillaries() As Double
        Get
            Return mAC
        End Get
        Set(ByVal value As Double)
            mAC = value
        End Set
    End Property
    Dim mEX As Double

    Friend Property Ex_Works_Price_UK() As Double
        Get
            Return mEX
        End Get
        Set(ByVal value As Double)
            mEX = value
        End Set
    End Property
    Dim mMargin As Double

    Friend Property Margin() As Double
        Get
            Return mMargin
        End Get
        Set(ByVal value As Double)
            mMargin = value
        End Set
    End Property

    ''' <summary>
    ''' Three-argument form fixes the exchange rate at 1, so the foreign price equals the UK price;
    ''' one of the two overloads must run before any payback or foreign-price figure is read.
    ''' </summary>
    Private Sub Payback_calulation(ByVal Country As Country, ByVal Energy_Cost As Double, ByVal Annual_Running_Hours As Double) Implements Horseshoe.Payback_calulation
        'initialise the need data.
        Me.Energy_Cost = Energy_Cost
        Me.Annual_Running_Hours = Annual_Running_Hours
        Me.Country = Country
        Me.Exchange_Rate = 1
    End Sub
    ''' <summary>
    ''' Four-argument form takes an explicit exchange rate for Ex_Works_Price_Forign.
    ''' </summary>
    Private Sub Payback_calulation(ByVal Country As Country, ByVal Exchange_Rate As Double, ByVal Energy_Cost As Double, ByVal Annual_Running_Hours As Double) Implements Horseshoe.Payback_calulation
        'initialise the need data.
        Me.Energy_Cost = Energy_Cost
        Me.Annual_Running_Hours = Annual_Running_Hours
        Me.Country = Country
        Me.Exchange_Rate = Exchange_Rate
    End Sub
    Dim mCountry As Country

    Public Property Country() As Country Implements Horseshoe.Country
        Get
            Return mCountry
        End Get
        Set(ByVal value As Country)
            mCountry = value
        End Set
    End Property
    Dim mER As Double

    Friend Property Exchange_Rate() As Double
        Get
            Return mER
        End Get
        Set(ByVal value As Double)
            mER = value
        End Set
    End Property

    Dim mARA As Double

    Friend Property Annual_Running_Hours() As Double
        Get
            Return mARA
        End Get
        Set(ByVal value As Double)
            mARA = value
        End Set
    End Property
    Dim mACS As Integer

    ''' <summary>
    ''' Each annual saving is rounded to an integer before adding, so the total can differ by one
    ''' from rounding the exact sum.
    ''' </summary>
    Friend ReadOnly Property Annual_Cost_Saving() As Integer
        Get

            mACS = CInt(Me.Annual_Pre_Cool_Saving) + CInt(Me.Annual_Re_Heat_Saving)
            Return mACS
        End Get
    End Property
    Dim mAPCS As Integer

    ''' <summary>
    ''' Rounds the precool saving, divides by 3, then multiplies by energy cost and hours: 30 / 3 x
    ''' 0.1 x 4000 = 4000.
    ''' </summary>
    Friend ReadOnly Property Annual_Pre_Cool_Saving() As Integer
        Get
            mAPCS = CInt(CInt(Me.Pre_Cool_Saving) / 3 * Me.Energy_Cost * Me.Annual_Running_Hours)
            Return mAPCS
        End Get
    End Property
    Dim mARHS As Integer

    ''' <summary>
    ''' Uses the same precool saving but without dividing by 3: 30 x 0.1 x 4000 = 12000, giving an
    ''' annual total of 16000 with the precool figure.
    ''' </summary>
    Friend ReadOnly Property Annual_Re_Heat_Saving() As Integer
        Get
            mARHS = CInt(Me.Pre_Cool_Saving) * Me.Energy_Cost * Me.Annual_Running_Hours
            Return mARHS
        End Get
    End Property
    Dim mFinMaterialText As String

    Friend Property FinMaterialText() As String
        Get
            Return mFinMaterialText
        End Get
        Set(ByVal value As String)
            mFinMaterialText = value
        End Set
    End Property
    Dim mPM As Integer

    ''' <summary>
    ''' Foreign price over total annual saving, in months: 8000 / 16000 x 12 = 6. A zero saving
    ''' makes the quotient infinite, and CInt then throws OverflowException.
    ''' </summary>
    Friend ReadOnly Property Payback_Months() As Integer

        Get
            mPM = CInt((Me.Ex_Works_Price_Forign / (Me.Annual_Pre_Cool_Saving + Me.Annual_Re_Heat_Saving)) * 12)
            Return mPM
        End Get

    End Property
    Dim mEnergyCost As Double

    Friend Property Energy_Cost() As Double
        Get
            Return mEnergyCost
        End Get
        Set(ByVal value As Double)
            mEnergyCost = value
        End Set
    End Property
    Friend Property Payback_Design() As PaybackDesign
        Get
            Return mPaybackDesign
        End Get
        Set(ByVal value As PaybackDesign)
            mPaybackDesign = value
        End Set
    End Property

    Dim mBD As BinData

    ''' <summary>
    ''' Builds a new BinData from the country, effectiveness as a fraction, coil-leaving dry bulb,
    ''' flow, energy cost and foreign price, replacing any earlier one. Payback_calulation must run
    ''' first for the price to be non-zero.
    ''' </summary>
    Friend Overloads Sub BinData()
        'As in Excal liye is the effectivness as a decminal.
        Dim eff As Double = Me.Effectiveness / 100
        Dim bd As New BinData(Me.Country, eff, Me.Air_On_Heatpipe_Reheat_Properties.Dry_Bulb, Me.Air_Flow_Rate, Me.Energy_Cost, Me.Ex_Works_Price_Forign)
        mBD = bd
    End Sub
    Private Sub Horseshoe_BinData() Implements Horseshoe.BinData
        Call BinData()
    End Sub

    Friend Property Bin_Data() As BinData
        Get
            Return mBD
        End Get
        Set(ByVal value As BinData)
            mBD = value
        End Set
    End Property


    ''' <summary>
    ''' Louvre fins use 42 and all other fin types 30; HeatpipeSizing passes this to the
    ''' effectiveness calculation.
    ''' </summary>
    Friend ReadOnly Property Heat_Transfer_Coefficient_Factor() As Double
        Get
            'Mainly used to calc the efficiency of cooling coil.
            If Me.Fin_Type = FinType.Louvre Then
                mHTCF = 42
            Else
                mHTCF = 30
            End If

            Return mHTCF
        End Get
    End Property

    ''' <summary>
    ''' Both branches give 0.79, so fin type does not change this index at present.
    ''' </summary>
    Friend ReadOnly Property Heat_Transfer_Coefficient_Index() As Double
        Get

            If Me.Fin_Type = FinType.Louvre Then
                mHTCI = 0.79
            Else
                mHTCI = 0.79
            End If
            Return mHTCI
        End Get
    End Property
    Dim mHTCF As Double
    Dim mHTCI As Double
    ''' <summary>
    ''' Aluminium, Vinyl and any other material give 0.0033 and Copper 0.0028. Aluminium at exactly
    ''' 6 FPI is overridden to 0.0048. Each call also leaves the result in mFR.
    ''' </summary>
    Public Overloads Function Fin_Resistance(ByVal FPI As Integer) As Double

        Select Case Me.Fin_Material
            Case FinMat.Aluminium, FinMat.Vinyl
                mFR = 0.0033
            Case FinMat.Copper
                mFR = 0.0028
            Case Else
                mFR = 0.0033
        End Select
        If Me.Fin_Material = FinMat.Aluminium And FPI = 6 Then
            mFR = 0.0048
        End If

        Fin_Resistance = mFR
    End Function
    Dim mFR As Double
    Dim mErrorCol As New ArrayList

    ''' <summary>
    ''' Returns the ExceptionCollection list object itself, so a list a caller holds is emptied by
    ''' the next Go.
    ''' </summary>
    Public ReadOnly Property Error_List() As ArrayList Implements Horseshoe.Error_List
        Get
            mErrorCol = Nothing 'Make a new list.
            mErrorCol = ExceptionCollection 'set new list up with the MAIN exceptioncollection.
            Return mErrorCol
        End Get
    End Property

    Friend Property General_Arrangement() As GeneralArrangement
        Get
            Return mGeneralArrangement
        End Get
        Set(ByVal value As GeneralArrangement)
            mGeneralArrangement = value
        End Set
    End Property
    ''' <summary>
    ''' Weight in kg is fins + tubes + casing + drain. Tubes: tubes high x rows x 2 straight lengths
    ''' of width in metres, plus tubes x rows x 0.7 m of fitting, times thp and 8910. For 31 tubes,
    ''' 2 rows and 1200 mm width: (148.8 + 43.4) x 0.00001546 x 8910 = 26.5 kg.
    ''' </summary>
    Private Sub CalcualateWeight()
        Dim FinWeight, HeatpipeWeight, CasingWeight, ToatlDischarge As Double
        FinWeight = 0
        HeatpipeWeight = 0
        CasingWeight = 0
        ToatlDischarge = 0

        'get dimenisons

        Dim FinLength As Double = 0.03175 'M
        Dim FinHeight As Double = 0.0275 'M

        Dim Fintkness As Double = 0.00014 'M

        Dim Nhp As Double = Me.Tubes_High

        ' thp multiplies a length in metres and a density, so it acts as the tube metal area in
        ' m2.
        Dim thp As Double = 0.00001546 'm

        ' Fin count is width x FPI / 25.4, each fin rows x 0.0275 x tubes x 0.03175 m2, doubled
        ' for both sections. For 1200 mm, 10 FPI, 2 rows and 31 tubes: 472.4 fins x 0.0541 m2 x
        ' 0.00014 x 2740 = 9.81, doubled to 19.6 kg.
        FinWeight = ((Me.Width * Me.Fins_Per_Inch / 25.4) * (Me.No_Of_Rows * FinHeight * Me.Tubes_High * FinLength) * Fintkness * 2740) * 2    ' 2740 is the material density of aluminium
        ' Copper fins scale the aluminium figure by 3.25; otherwise a 6 FPI coil scales it by
        ' 1.66, and the two factors never combine.
        If Me.Fin_Material = Heatpipe_Library.FinMat.Copper Then
            FinWeight = FinWeight * 3.25
        ElseIf Me.Fins_Per_Inch = 6 Then
            FinWeight = FinWeight * 1.66
        End If

        'Heatpipe weight

        HeatpipeWeight = ((((Me.Tubes_High * Me.No_Of_Rows * 2) * (Me.Width / 1000) * thp) + ((Me.Tubes_High * Me.No_Of_Rows) * thp * 0.7)) * 8910)
        'Fictious 70% adjustment facotr for fitting of the tubes.


        'Casingweight



        Dim thk As Double

        ' The casing plate depth follows Depth_HP: 0.155 m below 3 rows and 0.19 m from 3 rows;
        ' the same variable is reused for lifting gear below.
        If Me.No_Of_Rows < 3 Then
            thk = 0.155
        Else
            thk = 0.19
        End If

        'cSP
        ' casing support plates

        Dim CSPWeight As Double = (((Me.Tubes_High * FinLength) + 0.05) * thk) * 0.0016
        ' Coils wider than 1500 mm count 8 plates, others 6. For 31 tubes and 2 rows: (0.984 +
        ' 0.05) x 0.155 x 0.0016 x 6 = 0.00154 m3.
        If Me.Width > 1500 Then
            CSPWeight = CSPWeight * 8
        Else
            CSPWeight = CSPWeight * 6
        End If

        'Lifting Gear.

        Dim LiftingGear As Double = 0
        If Me.No_Of_Rows < 3 Then
            thk = 0.125
        Else
            thk = 0.16
        End If

        ' Four lifting pieces across the width: 1.2 x 0.125 x 0.0016 x 4 = 0.00096 m3 for a 2-row,
        ' 1200 mm coil.
        LiftingGear = (Me.Width / 1000) * thk * 0.0016
        LiftingGear = LiftingGear * 4

        'Side Sheets. 
        Dim SideSheet As Double = (Me.Tubes_High * FinLength * 0.7) * 0.0016
        ' Plates, lifting gear and side sheets are summed as volumes, times 7200, plus a fixed 2
        ' kg. Drain is tubes x rows x width / 8000, and CInt rounds the total. Example: 0.0047 x
        ' 7200 + 2 = 35.9, drain 9.3, total 19.6 + 26.5 + 35.9 + 9.3 = 91 kg.
        Dim SideSheetWeight As Double = (SideSheet * 2)
        'TOP AND BOTTOM
        CasingWeight = (CSPWeight + LiftingGear + SideSheetWeight) * 7200
        'Side Sheets
        'add for bullnoses ( FIXED 2KG)
        CasingWeight = CasingWeight + 2

        'Drainpans
        'number of drain trays
        ToatlDischarge = (Me.Tubes_High * Me.No_Of_Rows) * (Me.Width / 8000)
        ''END DRAIN PAN

        Me.Weight = CInt(FinWeight + HeatpipeWeight + CasingWeight + ToatlDischarge)

    End Sub
    Dim mWeight As Double
    Friend Property Weight() As Double
        Get
            Return mWeight
        End Get
        Set(ByVal value As Double)
            mWeight = value
        End Set
    End Property

#Region "Constructor"
    ''' <summary>
    ''' Public field defaulting to 1; CreateInstance replaces it only when the dated licence check
    ''' passes.
    ''' </summary>
    Public _costMultiplier As Double = 1

    Private Property CostMultiplier() As Double
        Get
            Return _costMultiplier
        End Get
        Set(ByVal value As Double)
            'If the password is OK the cost is returned and set.
            _costMultiplier = value
        End Set
    End Property
    Dim _password As String
    ''' <summary>
    ''' Parameterless construction does no licence check: the multiplier stays 1 and isLicExpired
    ''' stays False. Setting Dubai here also fixes tube diameter and pitches.
    ''' </summary>
    Public Sub New()
        Application_Type = ApplicationType.Dubai
    End Sub
    ''' <summary>
    ''' Stores the password only; CreateInstance sets the application type afterwards, so pitches
    ''' are not set until then.
    ''' </summary>
    Private Sub New(ByVal password As String)
        'If password is valid then allow 
        _password = password
    End Sub
    ''' <summary>
    ''' Returns Nothing when the password fails. When only the dated check fails, the instance is
    ''' marked expired and keeps multiplier 1; otherwise it gets the retrieved cost factor. Dubai is
    ''' set last in both cases so tube pitches are defined.
    ''' </summary>
    Public Shared Function CreateInstance(ByVal password As String) As Horseshoe_Heatpipe
        Dim sdll As New SecurityDLL
        Dim hs_hp As Horseshoe_Heatpipe
        If sdll.veryfyPassword(password) Then
            'Set expireDate
            hs_hp = New Horseshoe_Heatpipe(password)
            If Not sdll.veryfyPasswordWithDate(password) Then
                hs_hp.isLicExpired = True
            Else
                'else get the cost multiplier
                hs_hp.CostMultiplier = sdll.RetrieveCostFactor(password)
                hs_hp.isLicExpired = False

            End If
            'This could be done outside of the DLL, but as creation should be done with this wea will set the default here for the hs = Dubai.
            hs_hp.Application_Type = ApplicationType.Dubai
            Return hs_hp
        Else
            Return Nothing
        End If
    End Function

#End Region

    ''' <summary>
    ''' Drops the cooling-coil combination and then invokes Finalize on this instance directly.
    ''' </summary>
    Sub Dispose()
        mCC = Nothing
        Me.Finalize()
    End Sub
End Class
