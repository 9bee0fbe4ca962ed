Imports Heatpipe_Library.Globel
Imports System.Math
Imports Heatpipe_Library.C_Functions


''' <summary>
''' Binary serialization stores every instance field, including the authentication flags, licence
''' state, cost multiplier and costing results, so a deserialized instance carries the same access
''' as the one it came from.
''' </summary>
<Serializable()> _
Public Class Heat_Recovery_Heatpipe
    Implements Heat_Recovery
    ''' <summary>
    ''' The four air states: input methods fill the On pair, sizing in Go writes the Off dry bulbs,
    ''' and Cal_Supply_And_Extract_Properties then completes humidity ratio, relative humidity, wet
    ''' bulb and enthalpy on all four. The *_Properties setters can replace these objects outright.
    ''' </summary>
    Dim mSupply_On As New Air_Conditions
    Dim mSupply_Off As New Air_Conditions
    Dim mExtract_On As New Air_Conditions
    Dim mExtract_Off As New Air_Conditions
    ''' <summary>
    ''' Read by every input method; when it is UT.IMP, temperatures, volumes and lengths are
    ''' converted before storage, so it has to be set before those calls.
    ''' </summary>
    Dim mUT As UT
    ''' <summary>
    ''' Shared converter used for the Celsius, m3s and mm conversions of imperial input.
    ''' </summary>
    Dim Myconversion As New Conversion
    Dim mAT As ApplicationType
    Dim mGAHR As New GeneralArrangementHR

#Region " Costing Variables"
    ''' <summary>
    ''' Private costing state: CreateInstance sets isLicExpired and the cost multiplier, and Costing
    ''' reads _costMultiplier directly for CV26 and Margin.
    ''' </summary>
    Dim mSuppliermargin As Double
    Dim mTotalBlockPriceCost As Double
    Dim misLicExpired As Boolean
    Dim _costMultiplier As Double
    Dim mTotalRegirentAmount As Double
    Dim mTotalWrapAroundCost As Double
    Dim mJalratoManufacturingCost As Double

    Private Property Suppliermargin() As Double
        Get
            Return mSuppliermargin
        End Get
        Set(ByVal Value As Double)
            mSuppliermargin = Value
        End Set
    End Property

    Private Property TotalBlockPriceCost() As Double
        Get
            Return mTotalBlockPriceCost
        End Get
        Set(ByVal Value As Double)
            mTotalBlockPriceCost = Value
        End Set
    End Property

    Private Property isLicExpired() As Boolean
        Get
            Return misLicExpired
        End Get
        Set(ByVal Value As Boolean)
            misLicExpired = Value
        End Set
    End Property

    Private Property CostMultiplier() As Double
        Get
            Return _costMultiplier
        End Get
        Set(ByVal Value As Double)
            _costMultiplier = Value
        End Set
    End Property

    Private Property TotalRegirentAmount() As Double
        Get
            Return mTotalRegirentAmount
        End Get
        Set(ByVal Value As Double)
            mTotalRegirentAmount = Value
        End Set
    End Property

    Private Property TotalWrapAroundCost() As Double
        Get
            Return mTotalWrapAroundCost
        End Get
        Set(ByVal Value As Double)
            mTotalWrapAroundCost = Value
        End Set
    End Property

    Private Property JalratoManufacturingCost() As Double
        Get
            Return mJalratoManufacturingCost
        End Get
        Set(ByVal Value As Double)
            mJalratoManufacturingCost = Value
        End Set
    End Property

    Dim mCostingType As String
    Friend Property CostingType() As String
        Get
            Return mCostingType
        End Get
        Set(ByVal Value As String)
            mCostingType = Value
        End Set
    End Property

    ''' <summary>
    ''' Written by Costing from its tube weight estimate and rounded to two decimals, so a value set
    ''' beforehand is replaced on the next Costing run.
    ''' </summary>
    Dim mCopperWeight As Double
    Friend Property CopperWeight() As Double
        Get
            Return mCopperWeight
        End Get
        Set(ByVal Value As Double)
            mCopperWeight = Value
        End Set
    End Property

    Dim mCopperCost As Double
    Friend Property CopperCost() As Double
        Get
            Return mCopperCost
        End Get
        Set(ByVal Value As Double)
            mCopperCost = Value
        End Set
    End Property

    Dim mWeightofFins As Double
    Friend Property WeightofFins() As Double
        Get
            Return mWeightofFins
        End Get
        Set(ByVal Value As Double)
            mWeightofFins = Value
        End Set
    End Property

    ''' <summary>
    ''' Fin cost as weight with scrap times the material service factor, rounded to whole units
    ''' inside Costing before it is stored here.
    ''' </summary>
    Dim mFinCost As Double
    Friend Property FinCost() As Double
        Get
            Return mFinCost
        End Get
        Set(ByVal Value As Double)
            mFinCost = Value
        End Set
    End Property

    Dim mCoatingArea As Double
    Friend Property CoatingArea() As Double
        Get
            Return mCoatingArea
        End Get
        Set(ByVal Value As Double)
            mCoatingArea = Value
        End Set
    End Property

    Dim mTotalCoatingCost As Double
    Friend Property TotalCoatingCost() As Double
        Get
            Return mTotalCoatingCost
        End Get
        Set(ByVal Value As Double)
            mTotalCoatingCost = Value
        End Set
    End Property

    Dim mTotalGIWeightWithScrap As Double
    Friend Property TotalGIWeightWithScrap() As Double
        Get
            Return mTotalGIWeightWithScrap
        End Get
        Set(ByVal Value As Double)
            mTotalGIWeightWithScrap = Value
        End Set
    End Property

    Dim mTotalGIMaterialCost As Double
    Friend Property TotalGIMaterialCost() As Double
        Get
            Return mTotalGIMaterialCost
        End Get
        Set(ByVal Value As Double)
            mTotalGIMaterialCost = Value
        End Set
    End Property

    ''' <summary>
    ''' Costing stores tubes × rows / 2 here, e.g. 20 tubes and 4 rows give 40 connection pipes.
    ''' </summary>
    Dim mTotalConnectionPipes As Double
    Friend Property TotalConnectionPipes() As Double
        Get
            Return mTotalConnectionPipes
        End Get
        Set(ByVal Value As Double)
            mTotalConnectionPipes = Value
        End Set
    End Property
    Dim mConnectionPipeweightpercircuit As Double
    Friend Property ConnectionPipeweightpercircuit() As Double
        Get
            Return mConnectionPipeweightpercircuit
        End Get
        Set(ByVal Value As Double)
            mConnectionPipeweightpercircuit = Value
        End Set
    End Property
    Dim mConnectionPipeweight As Double
    Friend Property ConnectionPipeweight() As Double
        Get
            Return mConnectionPipeweight
        End Get
        Set(ByVal Value As Double)
            mConnectionPipeweight = Value
        End Set
    End Property

    Dim mTotalConnectionPipeweight As Double
    Friend Property TotalConnectionPipeweight() As Double
        Get
            Return mTotalConnectionPipeweight
        End Get
        Set(ByVal Value As Double)
            mTotalConnectionPipeweight = Value
        End Set
    End Property

    ''' <summary>
    ''' Costing fills the field directly with connection pipes × CV5, rounded to two decimals.
    ''' </summary>
    Dim mTotalConnectionPipeChargesInAED As Double
    Friend Property TotalConnectionPipeChargesInAED() As Double
        Get
            Return mTotalConnectionPipeChargesInAED
        End Get
        Set(ByVal Value As Double)
            mTotalConnectionPipeChargesInAED = Value
        End Set
    End Property

    Dim mBrazingCharge As Double
    Friend Property BrazingCharge() As Double
        Get
            Return mBrazingCharge
        End Get
        Set(ByVal Value As Double)
            mBrazingCharge = Value
        End Set
    End Property
    Dim mRefrigerentQty As Double
    Friend Property RefrigerentQty() As Double
        Get
            Return mRefrigerentQty
        End Get
        Set(ByVal Value As Double)
            mRefrigerentQty = Value
        End Set
    End Property
    Dim mRefrigerentRatePerKG As Double
    Friend Property RefrigerentRatePerKG() As Double
        Get
            Return mRefrigerentRatePerKG
        End Get
        Set(ByVal Value As Double)
            mRefrigerentRatePerKG = Value
        End Set
    End Property

    Dim mTotalRefrigerantCost As Double
    Friend Property TotalRefrigerantCost() As Double
        Get
            Return mTotalRefrigerantCost
        End Get
        Set(ByVal Value As Double)
            mTotalRefrigerantCost = Value
        End Set
    End Property

    ''' <summary>
    ''' Total labour minutes from Costing divided by 60, e.g. 570 minutes is stored as 9.5.
    ''' </summary>
    Dim mNoOfManHoursPerCoil As Double
    Friend Property NoOfManHoursPerCoil() As Double
        Get
            Return mNoOfManHoursPerCoil
        End Get
        Set(ByVal Value As Double)
            mNoOfManHoursPerCoil = Value
        End Set
    End Property

    Dim mTotalCostofHeatPipeAssembly As Double
    Friend Property TotalCostofHeatPipeAssembly() As Double
        Get
            Return mTotalCostofHeatPipeAssembly
        End Get
        Set(ByVal Value As Double)
            mTotalCostofHeatPipeAssembly = Value
        End Set
    End Property

    Dim mLabourCostHPDcompleteassembly As Double
    Friend Property LabourCostHPDcompleteassembly() As Double
        Get
            Return mLabourCostHPDcompleteassembly
        End Get
        Set(ByVal Value As Double)
            mLabourCostHPDcompleteassembly = Value
        End Set
    End Property

    Dim mPackingType As String
    Friend Property PackingType() As String
        Get
            Return mPackingType
        End Get
        Set(ByVal Value As String)
            mPackingType = Value
        End Set
    End Property

    Dim mPackingCost As Double
    Friend Property PackingCost() As Double
        Get
            Return mPackingCost
        End Get
        Set(ByVal Value As Double)
            mPackingCost = Value
        End Set
    End Property
    Dim mCostPrice As Double
    Friend Property CostPrice() As Double
        Get
            Return mCostPrice
        End Get
        Set(ByVal Value As Double)
            mCostPrice = Value
        End Set
    End Property
    Dim mOptKoolax As Boolean

    Friend Property OptKoolax() As Boolean
        Get
            Return mOptKoolax
        End Get
        Set(ByVal Value As Boolean)
            mOptKoolax = Value
        End Set
    End Property

    ''' <summary>
    ''' Costing reads CV5 both as the per-pipe connection charge and, divided by 100, as the margin
    ''' factor for Var7, but never assigns it, so its value comes only from this setter and is 0 by
    ''' default.
    ''' </summary>
    Dim mCV5 As Double
    Friend Property CV5() As Double
        Get
            Return mCV5
        End Get
        Set(ByVal Value As Double)
            mCV5 = Value
        End Set
    End Property

    ''' <summary>
    ''' Costing never assigns CV28; it divides the gross cost by (1 - CV28 / 100), so 0 leaves the
    ''' cost unchanged and 20 turns 1000 into 1250.
    ''' </summary>
    Dim mCV28 As Double
    Friend Property CV28() As Double
        Get
            Return mCV28
        End Get
        Set(ByVal Value As Double)
            mCV28 = Value
        End Set
    End Property

    Dim mCV29 As Double
    Friend Property CV29() As Double
        Get
            Return mCV29
        End Get
        Set(ByVal Value As Double)
            mCV29 = Value
        End Set
    End Property

    Dim mCV30 As Double
    Friend Property CV30() As Double
        Get
            Return mCV30
        End Get
        Set(ByVal Value As Double)
            mCV30 = Value
        End Set
    End Property

    ''' <summary>
    ''' Costing reassigns CV1 to CV4, CV6 to CV20, and CV23 to CV30 other than CV28 with fixed
    ''' values at the start of each call, so values set here beforehand do not survive it.
    ''' </summary>
    Dim mCV1 As Double
    Friend Property CV1() As Double
        Get
            Return mCV1
        End Get
        Set(ByVal Value As Double)
            mCV1 = Value
        End Set
    End Property

    Dim mCV2 As Double
    Friend Property CV2() As Double
        Get
            Return mCV2
        End Get
        Set(ByVal Value As Double)
            mCV2 = Value
        End Set
    End Property

    Dim mCV3 As Double
    Friend Property CV3() As Double
        Get
            Return mCV3
        End Get
        Set(ByVal Value As Double)
            mCV3 = Value
        End Set
    End Property

    Dim mCV4 As Double
    Friend Property CV4() As Double
        Get
            Return mCV4
        End Get
        Set(ByVal Value As Double)
            mCV4 = Value
        End Set
    End Property

    Dim mCV6 As Double
    Friend Property CV6() As Double
        Get
            Return mCV6
        End Get
        Set(ByVal Value As Double)
            mCV6 = Value
        End Set
    End Property

    Dim mCV7 As Double
    Friend Property CV7() As Double
        Get
            Return mCV7
        End Get
        Set(ByVal Value As Double)
            mCV7 = Value
        End Set
    End Property

    Dim mCV8 As Double
    Friend Property CV8() As Double
        Get
            Return mCV8
        End Get
        Set(ByVal Value As Double)
            mCV8 = Value
        End Set
    End Property

    Dim mCV9 As Double
    Friend Property CV9() As Double
        Get
            Return mCV9
        End Get
        Set(ByVal Value As Double)
            mCV9 = Value
        End Set
    End Property

    Dim mCV10 As Double
    Friend Property CV10() As Double
        Get
            Return mCV10
        End Get
        Set(ByVal Value As Double)
            mCV10 = Value
        End Set
    End Property

    Dim mCV11 As Double
    Friend Property CV11() As Double
        Get
            Return mCV11
        End Get
        Set(ByVal Value As Double)
            mCV11 = Value
        End Set
    End Property

    Dim mCV12 As Double
    Friend Property CV12() As Double
        Get
            Return mCV12
        End Get
        Set(ByVal Value As Double)
            mCV12 = Value
        End Set
    End Property

    Dim mCV13 As Double
    Friend Property CV13() As Double
        Get
            Return mCV13
        End Get
        Set(ByVal Value As Double)
            mCV13 = Value
        End Set
    End Property

    Dim mCV14 As Double
    Friend Property CV14() As Double
        Get
            Return mCV14
        End Get
        Set(ByVal Value As Double)
            mCV14 = Value
        End Set
    End Property

    Dim mCV15 As Double
    Friend Property CV15() As Double
        Get
            Return mCV15
        End Get
        Set(ByVal Value As Double)
            mCV15 = Value
        End Set
    End Property

    Dim mCV16 As Double
    Friend Property CV16() As Double
        Get
            Return mCV16
        End Get
        Set(ByVal Value As Double)
            mCV16 = Value
        End Set
    End Property

    Dim mCV17 As Double
    Friend Property CV17() As Double
        Get
            Return mCV17
        End Get
        Set(ByVal Value As Double)
            mCV17 = Value
        End Set
    End Property

    Dim mCV18 As Double
    Friend Property CV18() As Double
        Get
            Return mCV18
        End Get
        Set(ByVal Value As Double)
            mCV18 = Value
        End Set
    End Property

    Dim mCV19 As Double
    Friend Property CV19() As Double
        Get
            Return mCV19
        End Get
        Set(ByVal Value As Double)
            mCV19 = Value
        End Set
    End Property

    Dim mCV23 As Double
    Friend Property CV23() As Double
        Get
            Return mCV23
        End Get
        Set(ByVal Value As Double)
            mCV23 = Value
        End Set
    End Property

    Dim mCV24 As Double
    Friend Property CV24() As Double
        Get
            Return mCV24
        End Get
        Set(ByVal Value As Double)
            mCV24 = Value
        End Set
    End Property

    Dim mCV25 As Double
    Friend Property CV25() As Double
        Get
            Return mCV25
        End Get
        Set(ByVal Value As Double)
            mCV25 = Value
        End Set
    End Property

    Dim mCV26 As Double
    Friend Property CV26() As Double
        Get
            Return mCV26
        End Get
        Set(ByVal Value As Double)
            mCV26 = Value
        End Set
    End Property

    Dim mCV27 As Double
    Friend Property CV27() As Double
        Get
            Return mCV27
        End Get
        Set(ByVal Value As Double)
            mCV27 = Value
        End Set
    End Property

    Dim mCV20 As Double
    Friend Property CV20() As Double
        Get
            Return mCV20
        End Get
        Set(ByVal Value As Double)
            mCV20 = Value
        End Set
    End Property

    ''' <summary>
    ''' Costing stores its ancillary total here: brazing charge, fixed eliminator price, refrigerant
    ''' cost, soldering cost and the optional eliminator costing.
    ''' </summary>
    Dim mAC As Double
    Friend Property Ancillaries() As Double
        Get
            Return mAC
        End Get
        Set(ByVal Value As Double)
            mAC = Value
        End Set
    End Property
#End Region

#Region "Authentication"
    ''' <summary>
    ''' Only Authentication sets this flag, when the fixed internal pair matches, and nothing in the
    ''' class clears it; Costing, Payback_Calculation and Var3 gate their output on it.
    ''' </summary>
    Dim mInternalAuthenticatedValue As Boolean
    ''' <summary>
    ''' Result of the user-list check, exposed through IsAuthenticated; the costing and payback code
    ''' in this class reads the internal flag instead.
    ''' </summary>
    Dim authenticatedValue As Boolean

    Friend ReadOnly Property InternalIsAuthenticated() As Boolean
        Get
            Return mInternalAuthenticatedValue
        End Get
    End Property

    Friend ReadOnly Property IsAuthenticated() As Boolean
        Get
            Return authenticatedValue
        End Get
    End Property

    ''' <summary>Autheticates password for giving access to costing ,Cost of material  
    ''' </summary>
    ''' <param name="Username">Username for autheticating</param> 
    ''' <param name="Password">Password for autheticating</param> 
    Friend Sub Authentication(ByVal Username As String, ByVal Password As String) Implements Heat_Recovery.Authentication
        ' Each call replaces the user-list result, so a later failed login turns IsAuthenticated
        ' off again, while the internal flag keeps its value.
        authenticatedValue = IsValidNameAndPassword(Username, Password)

        ' A single fixed username and password pair raises the internal flag, independently of the
        ' user-list result above.
        If Username = "Admin" And Password = "ADMIN_PASSWORD_PLACEHOLDER" Then
            mInternalAuthenticatedValue = True

        End If
    End Sub
    Private Function IsValidNameAndPassword(ByVal username As String, ByVal password As String) As Boolean
        Try
            ' Any exception from the user lookup is reported as a failed login rather than
            ' propagated.
            Return Globel.userInfo.Find(username, password)
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region " Properties"
    'Add Global declarations here
    Dim mLeminar As Double
    Dim mJALRATOMat As Double

    Dim mDPMat As CasingMat
    Dim mCoating As CoatingType
    Dim mOR As OrientationType
    Dim _Tube As Double
    Dim mWeight As Double
    Dim mFS As Double
    Dim mFH As Integer
    Dim mWidth As Integer
    Dim mFinMaterialText As String 'This will be used for displaying FinMaterail

    Dim mEFF As Double
    Dim mHR As Double
    Dim mFLS As Double
    Dim mFHS As Double
    Dim mFLE As Double
    Dim mFHE As Double
    Dim mAVS As Double
    Dim mAVE As Double
    Dim mFinMaterial As FinMat
    Dim mFinType As FinType
    Dim mNoOfRows As Integer
    Dim mFPI As Integer
    Dim mTubeHighDubai As Integer
    Dim mTubeHigh As Integer
    Dim mTubeDia As TubeDia
    Dim mTubePitch As Single
    Dim mRowPitch As Single
    Dim mSAV As Double
    Dim mEAV As Double
    Dim mSFA As Double
    Dim mEFA As Double
    Dim mMFRS As Double
    Dim mMFRE As Double
    ''' <summary>
    ''' Holds a reference to the global ExceptionCollection itself, not a copy; Go and Error_List
    ''' both reassign it.
    ''' </summary>
    Dim mErrorCol As ArrayList
    Dim mWorkingFluid As String

    Dim mOptWater As Boolean
    Dim mOptUseDesignConditions As Boolean
    Dim mOptWetBulb As Boolean ' ========== Added for Wetbulk Checking==========
    Dim mOptEff As Boolean
    Dim mOptSelection As Boolean
    Dim mSPD As Double
    Dim mEPD As Double
    Dim mCC As String
    ''' <summary>
    ''' _PrimeCost and _Refrig are produced by Costing and exposed read-only as Var8 and Var5.
    ''' </summary>
    Dim _PrimeCost, _Refrig As Double
    Dim mCM As CasingMat
    Dim mEliminators As Eliminators
    Dim mOptCooling As Boolean
    Dim mOptH As OptHeating
    Dim mSize As String
    Dim mDPType As DrainpanType
    Dim mDepth As Integer
    ''' <summary>
    ''' Backing fields of Var7, Block_Cost, Var11, Var12 and Var13 in that order.
    ''' </summary>
    Dim mLC, mBC, mSMC, mBlockLab, mHPLab As Double
    Dim mNCSP As Integer
    Dim mEX As Double
    Dim mHPF As Long
    Dim mMargin As Double
    Dim mER As Double
    Dim mARA As Double
    Dim mCountry As Country
    Dim mAES As Long
    Dim mES As Double
    Dim mACS As Long
    Dim mEC As Double
    Dim mPM As Integer
    Dim mBD As BinData

    Friend Property Var9() As Double
        Get
            Return mLeminar
        End Get
        Set(ByVal Value As Double)
            mLeminar = Value
        End Set
    End Property
    Friend Property Var10() As Double
        Get
            Return mJALRATOMat
        End Get
        Set(ByVal Value As Double)
            mJALRATOMat = Value
        End Set
    End Property
    Friend Property Drainpan_Mat() As CasingMat
        Get
            Return mDPMat
        End Get
        Set(ByVal Value As CasingMat)
            mDPMat = Value
        End Set
    End Property
    Public Property Coating() As CoatingType Implements Heat_Recovery.Coating
        Get
            Return mCoating
        End Get
        Set(ByVal Value As CoatingType)
            mCoating = Value
        End Set
    End Property

    Friend Property Orientation() As OrientationType
        Get
            Return mOR
        End Get
        Set(ByVal Value As OrientationType)
            mOR = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the tube weight that Costing copied from Globel.TubeWeight; it stays 0 until Costing
    ''' has run.
    ''' </summary>
    Public ReadOnly Property Var6() As Double Implements Heat_Recovery.Var6
        Get
            Return _Tube
        End Get
    End Property
    ''' <summary>
    ''' Estimates the unit weight from fins, tubes, side casing with drain pans and end casing, and
    ''' stores the rounded sum in Weight. Go calls it last because it reads the final No_Of_Rows and
    ''' Fins_Per_Inch that selection may have changed.
    ''' </summary>
    Private Sub CalcualateWeight()

        Dim FinWeight As Double = 0
        Dim TubeWeight As Double = 0
        Dim SideCasingWeight As Double = 0
        Dim endcasingweight As Double = 0

        ' Fin depth per row in metres; the same 0.0275 reappears in the casing and drain pan terms
        ' below.
        Dim FinPitch As Double = 0.0275 'bring it as per tube pitch



        Dim FinDensity As Double = 2740  'Density of aluminium
        Dim TubeThickness As Double = 0.00014
        Dim TubeDiameter As Double = 0.03175
        ' CInt rounds to the nearest whole count, with ties to even; a Finned_Size of 635 gives 20
        ' tubes.
        Dim NumberOfTubehigh As Integer = CInt(Finned_Size / 31.75)
        Dim FinD_Density As Double = 0.00001546
        ' Calculating the Fin weight
        Dim TotalLength As Long = Finned_Length_Supply + Finned_Length_Extract

        ' Fin count along the combined length times fin area per fin, thickness and aluminium
        ' density. Example: 2000 mm, 10 FPI, 4 rows and 20 tubes give about 787.4 × 0.06985 ×
        ' 0.00014 × 2740 ≈ 21.1.
        FinWeight = ((TotalLength * Fins_Per_Inch) / 25.4 * (No_Of_Rows * FinPitch * NumberOfTubehigh * TubeDiameter)) * TubeThickness * FinDensity
        'New Calculation
        If Fin_Material = FinMat.Copper Then
            ' Copper fins scale the aluminium figure by 3.25 and 6 FPI by a further 1.66; both
            ' factors apply together for a copper 6 FPI coil.
            FinWeight = FinWeight * 3.25
        End If
        If Fins_Per_Inch = 6 Then
            FinWeight = FinWeight * 1.66
        End If
        'end of New Calculation

        'Calculating the Tube Weight
        TubeWeight = (NumberOfTubehigh * No_Of_Rows) * (TotalLength / 1000) * FinD_Density * 8910

        'calculating the weight of the side casing,drainpan and endcasing
        Dim sidecasingweight_perm As Double = ((No_Of_Rows * 0.0275) + 0.2) * ((Tubes_High * 0.03175) + 0.1) * 0.0016 * 3
        ' Drain pan sheet over coil depth plus 0.2 and length plus 0.1, doubled on the next lines
        ' for two pans before it joins the side casing in the 7200 multiplication.
        Dim drainpanweight As Double = 0
        drainpanweight = ((No_Of_Rows * 0.0275) + 0.2) * ((TotalLength / 1000) + 0.1) * 0.0016
        drainpanweight = 2 * drainpanweight
        ' The side casing term uses Tubes_High, derived from Finned_Height_Supply, while the fin
        ' and tube terms use the count from Finned_Size; the total stored in Weight is
        ' CInt-rounded, so fractions are dropped.
        SideCasingWeight = (sidecasingweight_perm + drainpanweight) * 7200

        'calculating the weight of the end casing
        endcasingweight = (NumberOfTubehigh * No_Of_Rows) * (TotalLength / 8000) / 3
        'Return the total weight
        Weight = CInt(FinWeight + TubeWeight + SideCasingWeight + endcasingweight) 'total weight
    End Sub
    Friend Property Weight() As Double
        Get
            Return mWeight
        End Get
        Set(ByVal Value As Double)
            mWeight = Value
        End Set
    End Property
    Friend Property Finned_Size() As Double
        Get
            Return mFS
        End Get
        Set(ByVal Value As Double)
            mFS = Value
        End Set
    End Property
    Friend Property FaceHeightHOR() As Integer
        Get
            Return mFH
        End Get
        Set(ByVal Value As Integer)
            mFH = Value
        End Set
    End Property
    Friend Property Width() As Double
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Double)
            mWidth = Value
        End Set
    End Property

    Friend Property General_Arrangement() As GeneralArrangementHR
        Get
            Return mGAHR
        End Get
        Set(ByVal Value As GeneralArrangementHR)
            mGAHR = Value
        End Set
    End Property

    Friend Property Application_Type() As ApplicationType
        Get
            Return mAT
        End Get
        Set(ByVal Value As ApplicationType)
            mAT = Value
        End Set
    End Property

    Friend Property Unit_Type() As UT
        Get
            Return mUT
        End Get
        Set(ByVal Value As UT)
            mUT = Value
        End Set
    End Property

    Friend Property FinMaterialText() As String
        Get
            Return mFinMaterialText
        End Get
        Set(ByVal Value As String)
            mFinMaterialText = Value
        End Set
    End Property
#End Region

#Region " INPUT Block. "

    ''' <summary>
    ''' Adds Supply On Conditions to the Heat Recovery (Heat Pipe) instance. They are stored in the Supply_On
    ''' class variable. Prerequisites for layer validation routines are set here.
    ''' </summary>
    ''' <param name="Dry_Bulb">Dry Bulb of Supply On Conditions</param>
    ''' <param name="Wet_Bulb">Wet Bulb of Supply On Conditions</param>
    Friend Sub Supply_OnWB(ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) Implements Heat_Recovery.Supply_OnWB
        ' Imperial temperatures are converted to Celsius before storage; the relative humidity
        ' variants convert only the dry bulb.
        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
            Wet_Bulb = Myconversion.Celcius(Wet_Bulb)

        End If
        mSupply_On.Dry_Bulb = Dry_Bulb
        mSupply_On.Wet_Bulb = Wet_Bulb

        ' This flag decides, for supply and extract alike, whether
        ' Cal_Supply_And_Extract_Properties starts from wet bulb or relative humidity. The extract
        ' methods do not set it, so extract data must be given in the same form as the last supply
        ' call.
        mOptWetBulb = True  '========== Added for Wetbulk Checking==========    

    End Sub
    ''' <summary>
    ''' Relative humidity is stored unchanged in either unit system.
    ''' </summary>
    Friend Sub Supply_OnRH(ByVal Dry_Bulb As Double, ByVal Relative_Humidity As Double) Implements Heat_Recovery.Supply_OnRH
        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)

        End If
        mSupply_On.Dry_Bulb = Dry_Bulb
        mSupply_On.Relative_Humidity = Relative_Humidity
        mOptWetBulb = False  '========== Added for Wetbulk Checking==========

    End Sub
    ''' <summary>
    ''' Selection by target leaving dry bulb: Heatpipe_Sizing_Selection later derives the efficiency
    ''' from this temperature.
    ''' </summary>
    Friend Sub Supply_Off(ByVal Dry_Bulb As Double) Implements Heat_Recovery.Supply_Off

        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)

        End If
        mSupply_Off.Dry_Bulb = Dry_Bulb
        OptEfficiency = False
        ' Both Supply_Off overloads switch Go to selection mode; rating runs only while
        ' mOptSelection is still False.
        mOptSelection = True
    End Sub

    Friend Sub Supply_Off(ByVal Efficiency As Long) Implements Heat_Recovery.Supply_Off
        ' Stored as a percentage, as the other modes report it. A Long cannot carry fractional
        ' percentages.
        Heatpipe_Efficiency = Efficiency

        OptEfficiency = True  ' defines that the heat Pipe is sized based on efficiency
        mOptSelection = True
    End Sub
    ''' <summary>
    ''' Stores the extract entering conditions after unit conversion; unlike Supply_OnWB, it leaves
    ''' mOptWetBulb untouched.
    ''' </summary>
    Friend Sub Extract_OnWB(ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) Implements Heat_Recovery.Extract_OnWB

        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)
            Wet_Bulb = Myconversion.Celcius(Wet_Bulb)

        End If
        mExtract_On.Dry_Bulb = Dry_Bulb
        mExtract_On.Wet_Bulb = Wet_Bulb

    End Sub

    Friend Sub Extract_OnRH(ByVal Dry_Bulb As Double, ByVal Relative_Humidity As Double) Implements Heat_Recovery.Extract_OnRH

        If Unit_Type = UT.IMP Then
            Dry_Bulb = Myconversion.Celcius(Dry_Bulb)


        End If
        mExtract_On.Dry_Bulb = Dry_Bulb
        mExtract_On.Relative_Humidity = Relative_Humidity

    End Sub
#End Region

#Region " OUTPUT Block"
    ''' <summary>
    ''' Held as a percentage: both sizing paths store eff × 100, and Supply_Off(Long) stores the
    ''' caller's percentage directly.
    ''' </summary>
    Friend Property Heatpipe_Efficiency() As Double
        Get
            Return mEFF
        End Get
        Set(ByVal Value As Double)
            mEFF = Value
        End Set
    End Property
    ''' <summary>
    ''' Each read recomputes the duty from the current air states with a fixed factor of 1.2, while
    ''' Air_Density gives 1.21, so a value stored through the setter is replaced on the next read.
    ''' </summary>
    Friend Property Heat_Recovered() As Double
        Get

            Dim sDB As Double = Supply_On_Properties.Dry_Bulb
            Dim sOffDB As Double = Supply_Off_Properties.Dry_Bulb
            Dim sAv As Double = Air_Volume_Supply
            Dim sOffOfRH As Double = Supply_Off_Properties.Relative_Humidity
            'calculating enthalpies for humidification acase

            Dim supplyonEnth As Double = Supply_On_Properties.Enthalpy
            Dim supplyoffenth As Double = Supply_Off_Properties.Enthalpy

            ' Cooling case, where the supply enters warmer than the extract: the enthalpy drop is
            ' used when the leaving supply is saturated, the sensible drop otherwise. Example: 35
            ' °C in, 28 °C out and 2 m3/s give (35 - 28) × 2 × 1.2 = 16.8.
            If OptHeating = OptHeating.No Then

                ' Exact comparison with 100 works because Cal_Supply_And_Extract_Properties sets
                ' the leaving supply humidity to exactly 100 when it clamps that state to
                ' saturation.
                If sOffOfRH = 100 Then

                    mHR = (supplyonEnth - supplyoffenth) * sAv * 1.2

                Else

                    mHR = (sDB - sOffDB) * sAv * 1.2

                End If


            Else

                ' Heating case: leaving minus entering, so the result is positive when the supply
                ' is warmed.
                mHR = (sOffDB - sDB) * sAv * 1.2

            End If

            Return mHR

        End Get
        Set(ByVal Value As Double)
            mHR = Value
        End Set
    End Property
    Friend Property Finned_Length_Supply() As Double
        Get

            Return mFLS

        End Get
        Set(ByVal Value As Double)

            mFLS = Value

        End Set
    End Property
    Friend Property Finned_Height_Supply() As Double
        Get
            Return mFHS

        End Get
        Set(ByVal Value As Double)

            mFHS = Value

        End Set
    End Property
    Friend Property Finned_Length_Extract() As Double
        Get
            Return mFLE
        End Get
        Set(ByVal Value As Double)
            mFLE = Value
        End Set
    End Property
    Friend Property Finned_Height_Extract() As Double
        Get
            Return mFHE
        End Get
        Set(ByVal Value As Double)
            mFHE = Value
        End Set
    End Property
    Friend Property Air_Volume_Supply() As Double
        Get
            Return mAVS
        End Get
        Set(ByVal Value As Double)
            mAVS = Value
        End Set
    End Property
    Friend Property Air_Volume_Extract() As Double
        Get
            Return mAVE
        End Get

        Set(ByVal Value As Double)
            mAVE = Value
        End Set
    End Property
#End Region

#Region " CONFIG Block"
    'will be handled through global variables 
#End Region

#Region " Air_Density Block"
    ''' <summary>
    ''' Fixed density used for both mass flow rates.
    ''' </summary>
    Friend ReadOnly Property Air_Density() As Double
        Get
            Return 1.21
        End Get
    End Property

#End Region

#Region " Muiltiple Parameters"

    Friend Property Fin_Material() As FinMat
        Get
            Return mFinMaterial
        End Get
        Set(ByVal Value As FinMat)
            mFinMaterial = Value
        End Set
    End Property

    Friend Property Fin_Type() As FinType
        Get
            Return mFinType
        End Get
        Set(ByVal Value As FinType)
            mFinType = Value
        End Set
    End Property

    Friend Property No_Of_Rows() As Integer
        Get
            Return mNoOfRows
        End Get
        Set(ByVal Value As Integer)
            mNoOfRows = Value
        End Set
    End Property

    Friend Property Fins_Per_Inch() As Integer
        Get
            Return mFPI
        End Get
        Set(ByVal Value As Integer)
            mFPI = Value
        End Set
    End Property
    ''' <summary>
    ''' Tube count across the face used by Coil_Code: Finned_Size for vertical units and Width
    ''' otherwise, truncated by Fix. Example: 635 gives 20, and 650 also gives 20.
    ''' </summary>
    Friend ReadOnly Property Tubes_High_Dubai() As Integer
        Get
            Dim tubehighdubai As Integer = 0
            If Me.Orientation = OrientationType.Vertical Then
                tubehighdubai = CInt(Fix(Finned_Size / 31.75))
            Else
                tubehighdubai = CInt(Fix(Width / 31.75))
            End If
            mTubeHighDubai = tubehighdubai
            Return mTubeHighDubai

        End Get
    End Property

    ''' <summary>
    ''' Supply finned height over the current pitch, rounded when stored as an Integer; 635 / 31.75
    ''' gives 20. A zero pitch makes the quotient infinite, and the Integer conversion throws
    ''' OverflowException.
    ''' </summary>
    Friend ReadOnly Property Tubes_High() As Integer
        Get
            mTubeHigh = Finned_Height_Supply / Tube_Pitch
            Return mTubeHigh
        End Get
    End Property

    Friend Property Tube_Diameter() As TubeDia
        Get
            Return mTubeDia
        End Get
        Set(ByVal Value As TubeDia)
            mTubeDia = Value
            ' Setting the diameter resets both pitches, so a custom tube or row pitch must be set
            ' after Tube_Diameter.
            Tube_Pitch = 31.75 '  assigns default tubepitch for the respective Tube Diameter.
            Row_Pitch = 27.5
        End Set
    End Property

    Friend Property Tube_Pitch() As Single
        Get
            Return mTubePitch
        End Get
        Set(ByVal Value As Single)
            mTubePitch = Value
        End Set
    End Property

    Friend Property Row_Pitch() As Single
        Get
            Return mRowPitch
        End Get
        Set(ByVal Value As Single)
            mRowPitch = Value
        End Set
    End Property
#End Region

#Region "Calculated Properties"

    Friend ReadOnly Property Air_Velocity_Supply() As Double

        Get
            Dim supplyFaceArea As Double

            ' Face area in m² from lengths in mm. Example: 1.5 m3/s over 1000 × 635 mm (0.635 m²)
            ' gives about 2.36. Before geometry is set the area is 0, and the Double division
            ' gives infinity or NaN rather than an exception.
            supplyFaceArea = (Finned_Length_Supply / 1000) * (Finned_Height_Supply / 1000)


            mSAV = Air_Volume_Supply / supplyFaceArea
            Return mSAV

        End Get

    End Property
    Friend ReadOnly Property Air_Velocity_Extract() As Double

        Get
            Dim extractFaceArea As Double
            extractFaceArea = (Finned_Length_Extract / 1000) * (Finned_Height_Extract / 1000)

            mEAV = Air_Volume_Extract / extractFaceArea
            Return mEAV
        End Get
    End Property
    ''' <summary>
    ''' Face areas in m²; Effectiveness compares the two sides through these.
    ''' </summary>
    Friend ReadOnly Property Supply_Face_Area() As Double
        Get
            mSFA = (Finned_Length_Supply / 1000) * (Finned_Height_Supply / 1000)
            Return mSFA
        End Get
    End Property
    Friend ReadOnly Property Extract_Face_Area() As Double
        Get
            mEFA = (Finned_Length_Extract / 1000) * (Finned_Height_Extract / 1000)
            Return mEFA
        End Get
    End Property
    ''' <summary>
    ''' Volume × 1.21; multiplied by Air_CP of 1000, it becomes the capacity rate used by sizing and
    ''' Energy_Saving.
    ''' </summary>
    Friend ReadOnly Property Mass_Flow_Rate_Supply() As Double
        Get
            mMFRS = Air_Volume_Supply * Air_Density
            Return mMFRS
        End Get
    End Property
    Friend ReadOnly Property Mass_Flow_Rate_Extract() As Double
        Get
            mMFRE = Air_Volume_Extract * Air_Density
            Return mMFRE
        End Get
    End Property
    Friend ReadOnly Property Air_CP() As Integer
        Get
            Return 1000
        End Get
    End Property
    ''' <summary>
    ''' Returns the global ExceptionCollection itself, so all instances share one list and a Go on
    ''' any instance clears it.
    ''' </summary>
    Public ReadOnly Property Error_List() As ArrayList Implements Heat_Recovery.Error_List
        Get
            mErrorCol = ExceptionCollection
            Return mErrorCol
        End Get
    End Property
#End Region

#Region " Go Logic"

    ''' <summary>
    ''' The order matters: errors are cleared and inputs validated, heating or cooling is chosen
    ''' from the entering dry bulbs, sizing writes the leaving dry bulbs, and only then are
    ''' humidity, enthalpy and weight computed. Geometry, volumes and the On states must be set
    ''' before the call.
    ''' </summary>
    Public Sub Go() Implements Heat_Recovery.Go
        ExceptionCollection.Clear() 'Clears the Exception collection before any processing , The ExceptionCollection class varible is globally declared in the Globel Module

        ' ErrorHandler adds its findings to ExceptionCollection and raises Error_Encounted; the
        ' velocity checks read the face velocities, so geometry and volumes must already be in
        ' place.
        Dim eh As New ErrorHandler
        eh.Fin_Material(Application_Type, Fin_Material, Me.GetType.Name, mFinType)
        eh.checkTempRangesHPHR(OptSelection, OptWetBulb, OptCooling, mExtract_Off.Dry_Bulb, mExtract_Off.Wet_Bulb, mExtract_Off.Relative_Humidity, mExtract_On.Dry_Bulb, mExtract_On.Wet_Bulb, mExtract_On.Relative_Humidity, mSupply_On.Dry_Bulb, mSupply_On.Wet_Bulb, mSupply_On.Relative_Humidity, mSupply_Off.Wet_Bulb, mSupply_Off.Dry_Bulb, mSupply_Off.Relative_Humidity, Air_Velocity_Supply, Air_Velocity_Extract, Air_Volume_Supply, Air_Volume_Extract) '========== Added for Wetbulk Checking==========
        eh.SupplyExtractFinnedLengthRatio(Finned_Length_Supply, Finned_Length_Extract)
        eh.HeightAndWidthHPHR(Finned_Length_Supply, Finned_Length_Extract, Width)
        eh.SupplySideFaceVelocityCheckHR(Air_Velocity_Supply)
        eh.ExtractSideFaceVelocityCheckHR(Air_Velocity_Extract)
        eh.NoOfRowsCheckStraight(No_Of_Rows)
        ' Fin spacing is checked only for rating; in selection mode the sizing loop chooses the
        ' FPI itself.
        If Not mOptSelection Then eh.FPIStraight(Application_Type, Fins_Per_Inch, Fin_Material, mFinType)

        'checking the Errors that occured due to the methods called above.
        '---------------------------------------

        If eh.Error_Encounted Then
            ' On any validation error Go returns before sizing, so the Off states, efficiency and
            ' weight keep the values of any earlier run.
            mErrorCol = ExceptionCollection
            Exit Sub
        End If
        ' Strict comparison: equal entering dry bulbs, such as 22 and 22, count as heating.
        If Supply_On_Properties.Dry_Bulb > Extract_On_Properties.Dry_Bulb Then
            OptHeating = OptHeating.No
        Else
            OptHeating = OptHeating.Yes

        End If

        ' Selection derives rows and FPI from a target; rating keeps the caller's rows and FPI and
        ' derives the leaving temperatures.
        If mOptSelection Then
            Heatpipe_Sizing_Selection()
        Else
            Heatpipe_Sizing_Rating()

        End If
        ' Must follow sizing, because the leaving properties are built from the Off dry bulbs that
        ' sizing just wrote.
        Cal_Supply_And_Extract_Properties()
        CalcualateWeight()


    End Sub

    ''' <summary>
    ''' Computes leaving dry bulbs for the given rows and FPI with the effectiveness method and
    ''' stores the efficiency as a percentage.
    ''' </summary>
    Private Sub Heatpipe_Sizing_Rating()
        Dim eff, mCPmin, MCpSupply, MCpExtract, TObj_In_Extract_Dry_Bulb, TObj_Out_Dry_Bulb_Extract, TObj_Out_Dry_Bulb_SA As Double
        Dim TSA_IN_ST As Double

        TSA_IN_ST = Supply_On_Properties.Dry_Bulb
        TObj_In_Extract_Dry_Bulb = Extract_On_Properties.Dry_Bulb
        eff = 0
        ' Capacity rates are mass flow × 1000; the smaller one, mCPmin, limits the duty.
        MCpSupply = (Mass_Flow_Rate_Supply * Air_CP)
        MCpExtract = (Mass_Flow_Rate_Extract * Air_CP)

        '==========================================================================
        'EffecIveness Calculations
        '==========================================================================
        If MCpSupply <= MCpExtract Then
            ' When both rates are equal, the two tests pick the same value, and one of them always
            ' matches, so mCPmin is always set.
            mCPmin = MCpSupply
        End If
        If MCpExtract <= MCpSupply Then
            mCPmin = MCpExtract
        End If

        eff = Effectiveness(Fin_Type, Fins_Per_Inch, mCPmin, No_Of_Rows, MCpSupply, MCpExtract)
        ' Same energy balance on both streams: the duty eff*Cmin*(extract on - supply on) leaves
        ' one stream and enters the other, each divided by its own capacity rate.
        TObj_Out_Dry_Bulb_Extract = TObj_In_Extract_Dry_Bulb - (eff * mCPmin * (TObj_In_Extract_Dry_Bulb - TSA_IN_ST) / MCpExtract)
        ' Example: supply 10 °C, extract 25 °C, equal rates and eff 0.6 give a supply off of 19
        ' and an extract off of 16.
        TObj_Out_Dry_Bulb_SA = TSA_IN_ST + (eff * mCPmin * (TObj_In_Extract_Dry_Bulb - TSA_IN_ST) / MCpSupply)
        eff = 0
        ' Recomputing from the leaving supply temperature gives back the effectiveness used above,
        ' since that line uses the same terms; with equal entering temperatures both parts of the
        ' ratio are 0 and the result is NaN.
        eff = Math.Abs(MCpSupply * (TSA_IN_ST - TObj_Out_Dry_Bulb_SA)) / Math.Abs(mCPmin * (TObj_In_Extract_Dry_Bulb - TSA_IN_ST))

        Extract_Off_Properties.Dry_Bulb = TObj_Out_Dry_Bulb_Extract
        Supply_Off_Properties.Dry_Bulb = TObj_Out_Dry_Bulb_SA
        Heatpipe_Efficiency = eff * 100
    End Sub
    ''' <summary>
    ''' Finds either the efficiency or the leaving supply temperature from the target, sets the
    ''' extract leaving temperature, then steps through rows and FPI until Effectiveness reaches
    ''' that efficiency.
    ''' </summary>
    Private Sub Heatpipe_Sizing_Selection()
        Dim eff As Double
        Dim iRows As Integer
        Dim ifpi As Integer
        Dim mCPmin, MCpSupply, MCpExtract, TObj_In_Extract_Dry_Bulb, TObj_Out_Dry_Bulb_Extract, TObj_Out_Dry_Bulb_SA As Double
        Dim TSA_IN_ST, TSA_Obj_Ray, TS_min As Double


        TSA_IN_ST = Supply_On_Properties.Dry_Bulb
        TS_min = 0
        TObj_In_Extract_Dry_Bulb = Extract_On_Properties.Dry_Bulb
        eff = 0
        MCpSupply = (Mass_Flow_Rate_Supply * Air_CP)
        MCpExtract = (Mass_Flow_Rate_Extract * Air_CP)

        '==========================================================================
        'EffecIveness Calculations
        '==========================================================================
        If MCpSupply <= MCpExtract Then
            mCPmin = MCpSupply
        End If
        If MCpExtract <= MCpSupply Then
            mCPmin = MCpExtract

        End If

        'When the object ST is not known
        If OptEfficiency = False Then

            ' Target temperature mode: the efficiency follows from the supply rise over the
            ' entering difference, weighted by MCpSupply / Cmin.
            TObj_Out_Dry_Bulb_SA = Supply_Off_Properties.Dry_Bulb

            ' Format rounds the rise to two decimals before it is converted back to Double.
            TSA_Obj_Ray = Format(TObj_Out_Dry_Bulb_SA - TSA_IN_ST, "0.00")
            TS_min = TObj_In_Extract_Dry_Bulb - TSA_IN_ST
            ' Example with the supply as the smaller stream: 10 to 20 °C against a 25 °C extract
            ' gives 10 / 15 = 0.667, stored as 66.7.
            eff = MCpSupply * TSA_Obj_Ray / (mCPmin * TS_min)
            Heatpipe_Efficiency = eff * 100
            ' When the Efficiency is known
        Else

            ' Supply_Off(Long) stored this as a percentage; 65 is used as 0.65.
            eff = Heatpipe_Efficiency / 100

            ' Example with the supply as Cmin: eff 0.65, supply 10 °C and extract 25 °C give 10 +
            ' 0.65 × 15 = 19.75.
            TObj_Out_Dry_Bulb_SA = TSA_IN_ST + (eff * mCPmin * (TObj_In_Extract_Dry_Bulb - TSA_IN_ST) / MCpSupply)
            Supply_Off_Properties.Dry_Bulb = TObj_Out_Dry_Bulb_SA

        End If

        ' The extract loses the same duty divided by its own capacity rate; with equal rates it
        ' falls by as much as the supply rises.
        TObj_Out_Dry_Bulb_Extract = TObj_In_Extract_Dry_Bulb - (eff * mCPmin * (TObj_In_Extract_Dry_Bulb - TSA_IN_ST) / MCpExtract)
        Extract_Off_Properties.Dry_Bulb = TObj_Out_Dry_Bulb_Extract
        ' The search starts at 1 row and 6 FPI; Effectiveness reads the face areas and velocities,
        ' so the result depends on the geometry set before Go.
        iRows = 1
        ifpi = 6

        ' The loop ends when the target is met or rows reach 12; reaching 12 leaves 12 rows at 6
        ' FPI whether or not the target was met.
        While Effectiveness(Fin_Type, ifpi, mCPmin, iRows, MCpSupply, MCpExtract) < eff And iRows < 12

            ifpi += 1
            ' Amcoil fins step from 6 to 12 FPI per row count and Ripple from 6 to 14; past the
            ' top value the row count rises and FPI restarts at 6. Any other fin type only raises
            ' FPI and keeps 1 row.
            If Fin_Type = FinType.Amcoil Then
                If ifpi > 12 Then
                    iRows = iRows + 1
                    ' Row counts 5 and 7 are skipped, so the sequence is 1, 2, 3, 4, 6, 8, 9, 10,
                    ' 11, 12.
                    If iRows = 5 Or iRows = 7 Then
                        iRows = iRows + 1
                    End If
                    ifpi = 6
                End If
            Else
                If Fin_Type = FinType.Ripple Then
                    If ifpi > 14 Then
                        iRows = iRows + 1
                        If iRows = 5 Or iRows = 7 Then
                            iRows = iRows + 1
                        End If
                        ifpi = 6
                    End If

                End If

            End If
        End While
        ' The chosen rows and FPI overwrite any values set before Go.
        No_Of_Rows = iRows
        Fins_Per_Inch = ifpi
    End Sub
    Public Property WorkingFluid() As String Implements Heat_Recovery.WorkingFluid
        Get
            Return mWorkingFluid
        End Get
        Set(ByVal Value As String)
            mWorkingFluid = Value
        End Set
    End Property
    ''' <summary>
    ''' Shares mEX with Ex_Works_Price_UK, so both names read and write the same value.
    ''' </summary>
    Friend Property Ex_Works_Price() As Double
        Get
            Return mEX
        End Get
        Set(ByVal Value As Double)
            mEX = Value
        End Set
    End Property
    ''' <summary>
    ''' Computes NTU from an area-weighted heat exchange factor and turns it into effectiveness. The
    ''' sizing loop calls it with trial rows and FPI, while every other input comes from the current
    ''' geometry and volumes.
    ''' </summary>
    Friend Function Effectiveness(ByVal FT As FinType, ByVal FPI As Integer, ByVal mCpmin As Double, ByVal Rows As Integer, ByVal MCpSupply As Double, ByVal MCpExtract As Double) As Double
        Dim NtObj As Double = 0
        Dim mArea_Fins As Integer = 0
        ' Fixed resistance term added once for each side in the exchange factor.
        Dim RFA As Single = 0.0033 ' fin thickness
        Dim mmaximum, mministface, mminface As Double
        Dim msuppliervel, mextractvel, mSupplylowvel, mextractlowvel As Double
        msuppliervel = 0 : mextractvel = 0 : mSupplylowvel = 0 : mextractlowvel = 0
        Dim mAREATIMESAV As Double = 0
        Dim n As Double = 0
        Dim m As Double = 0

        ' Fin factor for each side's coefficient: 42 for Amcoil and 30 for every other fin type.
        If FT = FinType.Amcoil Then
            mArea_Fins = 42
        Else
            mArea_Fins = 30
        End If


        m = 2.17
        n = 0.79

        ' mmaximum and mminface are the larger and smaller face areas; their ratio, mministface,
        ' is at least 1.
        If Supply_Face_Area >= Extract_Face_Area Then
            mmaximum = Supply_Face_Area
            mminface = Extract_Face_Area
        Else
            mmaximum = Extract_Face_Area
            mminface = Supply_Face_Area

        End If

        mministface = mmaximum / mminface
        ' The exchange area grows linearly with the larger face, FPI, rows and the constant 2.17.
        ' Example: 0.635 m², 10 FPI and 4 rows give about 55.1.
        mAREATIMESAV = mmaximum * FPI * Rows * m

        ' Each side's coefficient is velocity to the power 0.79 times the fin factor, e.g.
        ' 2.36^0.79 × 30 ≈ 59.1.
        mextractvel = Air_Velocity_Extract ^ n * mArea_Fins
        msuppliervel = Air_Velocity_Supply ^ n * mArea_Fins

        ' The side with the larger face goes to mSupplylowvel unscaled, and the smaller-face side
        ' goes to mextractlowvel, whose resistance is multiplied by the area ratio below.
        If Extract_Face_Area >= Supply_Face_Area Then
            mSupplylowvel = mextractvel
            mextractlowvel = msuppliervel
        Else
            mSupplylowvel = msuppliervel
            mextractlowvel = mextractvel

        End If

        Dim BruttoAreaEfficiency As Double = 0

        ' optWater raises the area efficiency from 0.8 to 0.95.
        If optWater Then
            BruttoAreaEfficiency = 0.95
        Else
            BruttoAreaEfficiency = 0.8
        End If

        ' Series combination of the two side resistances, the smaller-face side scaled by the area
        ' ratio, plus RFA, also scaled on that side, all under the area efficiency.
        Dim heatExchangeFactor As Double = BruttoAreaEfficiency / ((1 / mSupplylowvel) + (mministface / mextractlowvel) + RFA + (RFA * mministface))
        Dim X As Double = 0
        ' NTU = factor × area / Cmin, so larger air volumes raise Cmin and lower the NTU.
        NtObj = heatExchangeFactor * mAREATIMESAV / mCpmin

        '==========================================================================
        'Calculation of Effectiveness
        '=================================================
        If MCpSupply = MCpExtract Then
            ' Balanced streams use NTU / (1 + NTU); NTU 1 gives 0.5.
            Effectiveness = NtObj / (1 + NtObj)
        Else

            If MCpSupply < MCpExtract Then
                X = MCpSupply / MCpExtract
            Else
                X = MCpExtract / MCpSupply
            End If
            ' Counter-flow effectiveness with 2.718 for e: X 0.5 and NTU 1 give (1 - 0.6065) / (1
            ' - 0.3033) ≈ 0.565.
            Effectiveness = ((1 - 2.718 ^ (-NtObj * (1 - X))) / (1 - X * 2.718 ^ (-NtObj * (1 - X))))
        End If


    End Function

    Public Property optWater() As Boolean Implements Heat_Recovery.optWater
        Get
            Return mOptWater
        End Get
        Set(ByVal Value As Boolean)
            mOptWater = False

        End Set
    End Property

    Public Property OptUseDesignConditions() As Boolean Implements Heat_Recovery.OptUseDesignConditions
        Get
            Return mOptUseDesignConditions
        End Get
        Set(ByVal Value As Boolean)
            mOptUseDesignConditions = Value
        End Set
    End Property

#Region "Added for Wetbulk Checking"
    Friend Property OptWetBulb() As Boolean
        Get
            Return mOptWetBulb
        End Get
        Set(ByVal Value As Boolean)
            mOptWetBulb = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' True after Supply_Off(Long) and False after Supply_Off(Double); chooses which target
    ''' Heatpipe_Sizing_Selection works from.
    ''' </summary>
    Friend Property OptEfficiency() As Boolean
        Get
            Return mOptEff
        End Get
        Set(ByVal Value As Boolean)
            mOptEff = Value

        End Set
    End Property

    Private Property OptSelection() As Boolean Implements Heat_Recovery.OptSelection
        Get

            Return mOptSelection
        End Get
        Set(ByVal Value As Boolean)
            mOptSelection = False
        End Set
    End Property

    ''' <summary>
    ''' Replacing this object changes where the input methods, sizing and the psychrometric step
    ''' write.
    ''' </summary>
    Friend Property Supply_On_Properties() As Air_Conditions
        Get
            Return mSupply_On
        End Get
        Set(ByVal Value As Air_Conditions)
            mSupply_On = Value
        End Set
    End Property
    Friend Property Supply_Off_Properties() As Air_Conditions
        Get
            Return mSupply_Off
        End Get
        Set(ByVal Value As Air_Conditions)
            mSupply_Off = Value
        End Set
    End Property

    Friend Property Extract_On_Properties() As Air_Conditions
        Get
            Return mExtract_On
        End Get
        Set(ByVal Value As Air_Conditions)
            mExtract_On = Value
        End Set
    End Property

    Friend Property Extract_Off_Properties() As Air_Conditions
        Get
            Return mExtract_Off
        End Get
        Set(ByVal Value As Air_Conditions)
            mExtract_Off = Value
        End Set
    End Property

    ''' <summary>
    ''' WRAPPER FOR HEATPIPE INPUT ROUTINE
    ''' </summary>
    ''' <param name="Fin_Material"></param>
    ''' <param name="Fin_Type"></param>
    ''' <param name="Vertical"></param>
    ''' <param name="Supply_Height"></param>
    ''' <param name="Extract_Height"></param>
    ''' <param name="Width"></param>
    ''' <param name="Air_Volume_Supply"></param>
    ''' <param name="Air_Volume_Extract"></param>
    ''' <remarks></remarks>
    Public Sub Heatpipe_Properties(ByVal Fin_Material As FinMat, ByVal Fin_Type As FinType, ByVal Vertical As Vertical_Only, ByVal Supply_Height As Double, ByVal Extract_Height As Double, ByVal Width As Double, ByVal Air_Volume_Supply As Double, ByVal Air_Volume_Extract As Double) Implements Heat_Recovery.Heatpipe_Properties
        ' Imperial volumes and lengths are converted before anything is stored, so Unit_Type must
        ' already be set.
        If Unit_Type = UT.IMP Then

            Air_Volume_Supply = Myconversion.m3s(Air_Volume_Supply)
            Air_Volume_Extract = Myconversion.m3s(Air_Volume_Extract)
            Supply_Height = Myconversion.mm(Supply_Height)
            Extract_Height = Myconversion.mm(Extract_Height)
            Width = Myconversion.mm(Width)
        End If
        ' Setting the diameter also resets Tube_Pitch to 31.75, which the Width division below
        ' relies on.
        Tube_Diameter = TubeDia.Tube_Dia_1_2
        Me.Fin_Type = Fin_Type
        Me.Fin_Material = Fin_Material
        Me.Air_Volume_Supply = Air_Volume_Supply
        Me.Air_Volume_Extract = Air_Volume_Extract
        ' For vertical units the supply and extract heights become the finned lengths, and Width
        ' sets the finned height.
        Finned_Length_Supply = Supply_Height
        Finned_Length_Extract = Extract_Height
        Dim Tubehighdubai As Double
        ' Width is cut to whole tubes: 650 mm gives Fix(20.47) = 20 tubes, so both finned heights
        ' and Finned_Size become 635 mm.
        Tubehighdubai = Fix(Width / Tube_Pitch)
        Finned_Height_Supply = Tubehighdubai * 31.75
        Finned_Height_Extract = Tubehighdubai * 31.75
        Finned_Size = Tubehighdubai * 31.75
        ' Width keeps the raw figure, rounded to an Integer on storage, and Tubes_High_Dubai uses
        ' it when Orientation is not vertical.
        Me.Width = Width
    End Sub
    ''' <summary>
    ''' Horizontal variant: the supply and extract widths become the finned lengths, and two tube
    ''' pitches are taken off the height for the finned area.
    ''' </summary>
    Public Sub Heatpipe_Properties(ByVal Fin_Material As FinMat, ByVal Fin_Type As FinType, ByVal Horizontal As Horizontal_Only, ByVal Supply_Width As Double, ByVal Extract_Width As Double, ByVal Height As Double, ByVal Air_Volume_Supply As Double, ByVal Air_Volume_Extract As Double) Implements Heat_Recovery.Heatpipe_Properties
        If Unit_Type = UT.IMP Then
            Air_Volume_Supply = Myconversion.m3s(Air_Volume_Supply)
            Air_Volume_Extract = Myconversion.m3s(Air_Volume_Extract)
            Supply_Width = Myconversion.mm(Supply_Width)
            Extract_Width = Myconversion.mm(Extract_Width)
            Height = Myconversion.mm(Height)
        End If
        Tube_Diameter = TubeDia.Tube_Dia_1_2
        Me.Fin_Type = Fin_Type
        Me.Fin_Material = Fin_Material
        Me.Air_Volume_Supply = Air_Volume_Supply
        Me.Air_Volume_Extract = Air_Volume_Extract
        Finned_Length_Extract = Extract_Width
        Finned_Length_Supply = Supply_Width

        ' Example: a Height of 700 mm gives Fix(22.05) = 22 tubes, minus 2 leaves 20, so both
        ' finned heights and Finned_Size are 635 mm.
        Finned_Height_Supply = (Fix(Height / 31.75) - 2) * 31.75
        Finned_Height_Extract = (Fix(Height / 31.75) - 2) * 31.75
        Finned_Size = (Fix(Height / 31.75) - 2) * 31.75
        ' The face height keeps all 22 pitches, 698.5 mm, rounded on storage because FaceHeightHOR
        ' is an Integer.
        FaceHeightHOR = Fix(Height / 31.75) * 31.75
        ' No parameter is named Width here, so this assigns the Width property, and Height also
        ' serves as Width.
        Width = Height
    End Sub
#Region " Calculated Parameters"
    ''' <summary>
    ''' Pressure drop = FPI × coefficient × velocity^1.86 × rows, with 0.6 for Amcoil and 0.46
    ''' otherwise. Example: 10 FPI, 2.5 m/s and 4 rows give about 101, or 132 for Amcoil.
    ''' </summary>
    Friend ReadOnly Property Supply_Presssure_Drop() As Double

        Get
            If Fin_Type = FinType.Amcoil Then
                mSPD = Fins_Per_Inch * 0.6 * Air_Velocity_Supply ^ 1.86 * No_Of_Rows
            Else
                mSPD = Fins_Per_Inch * 0.46 * Air_Velocity_Supply ^ 1.86 * No_Of_Rows
            End If
            Return mSPD
        End Get
    End Property

    ''' <summary>
    ''' Same relation applied to the extract face velocity.
    ''' </summary>
    Friend ReadOnly Property Extract_Presssure_Drop() As Double

        Get
            If Fin_Type = FinType.Amcoil Then
                mEPD = Fins_Per_Inch * 0.6 * Air_Velocity_Extract ^ 1.86 * No_Of_Rows
            Else
                mEPD = Fins_Per_Inch * 0.46 * Air_Velocity_Extract ^ 1.86 * No_Of_Rows
            End If

            Return mEPD
        End Get
    End Property

#End Region

#Region " Support Funtions"
    ''' <summary>
    ''' Fills humidity ratio, relative humidity, wet bulb and enthalpy for all four states from the
    ''' dry bulbs, then corrects the cooled stream if it would be supersaturated. The Off states
    ''' first keep the humidity ratio of their On states, since only sensible exchange is assumed.
    ''' </summary>
    Friend Sub Cal_Supply_And_Extract_Properties()

        Dim ps As New Psychrometric
        Dim sBS, sAS, eBS, eAs, sASOFRh, sAsOfWB, eASOfWb As Double
        Dim sAsEnth, easEnth As Double

        ' The dry bulbs are read first; the saturation correction below may replace the leaving
        ' dry bulb of one stream.
        Dim ssDB As Double = Supply_On_Properties.Dry_Bulb
        Dim ssOffDB As Double = Supply_Off_Properties.Dry_Bulb
        Dim esDB As Double = Extract_On_Properties.Dry_Bulb
        Dim esOffDB As Double = Extract_Off_Properties.Dry_Bulb

        Dim sWetAir As Double = 0
        Dim eWetAir As Double = 0
        Dim sWetAirReturn As Double = 0
        Dim eWetAirReturn As Double = 0
        Dim sEnthalpyReturn As Double = 0
        Dim eEnthalpyReturn As Double = 0
        '   calculating the Properties for  supply On Condition 

        If OptWetBulb Then
            ' Wet bulb mode: the humidity ratio comes from wet and dry bulb, then the relative
            ' humidity from it.
            sBS = Supply_On_Properties.Wet_Bulb
            sWetAir = ps.Humidity_Ratio_WB(sBS, ssDB)
            ' A negative humidity ratio is clamped to 0 before anything else uses it.
            If sWetAir < 0 Then sWetAir = 0
            sAsOfWB = ps.Relative_Humidity(ssDB, sWetAir)
            Supply_On_Properties.Relative_Humidity = sAsOfWB
        Else
            ' Relative humidity mode: the humidity ratio comes from dry bulb and RH, then the wet
            ' bulb from all three.
            sAS = Supply_On_Properties.Relative_Humidity


            sWetAir = ps.Humidity_Ratio_RH(ssDB, sAS)
            If sWetAir < 0 Then sWetAir = 0
            sBS = ps.Wet_Bulb_Temperature(ssDB, sAS, sWetAir)
            Supply_On_Properties.Wet_Bulb = sBS
        End If

        ' Enthalpy is stored once the humidity ratio is final; Heat_Recovered and the correction
        ' below read it.
        sEnthalpyReturn = ps.Enthalpy(ssDB, sWetAir)
        Supply_On_Properties.Humidity_Ratio = sWetAir
        Supply_On_Properties.Enthalpy = sEnthalpyReturn


        ' Calculating the Properties for Supply Off Condition 
        sWetAirReturn = sWetAir
        ' Same moisture at the new temperature: cooling the supply raises its relative humidity,
        ' possibly to 100 or more.
        sASOFRh = ps.Relative_Humidity(ssOffDB, sWetAirReturn)
        sAsOfWB = ps.Wet_Bulb_Temperature(ssOffDB, sASOFRh, sWetAirReturn)
        Supply_Off_Properties.Humidity_Ratio = sWetAirReturn
        Supply_Off_Properties.Relative_Humidity = sASOFRh
        Supply_Off_Properties.Wet_Bulb = sAsOfWB
        sAsEnth = ps.Enthalpy(ssOffDB, sWetAirReturn)
        Supply_Off_Properties.Enthalpy = sAsEnth

        'calculating the values for extract 
        'calculating the properties for extract condition 

        If OptWetBulb Then

            ' The extract follows the same mode flag, which only Supply_OnWB and Supply_OnRH set.
            eBS = Extract_On_Properties.Wet_Bulb
            eWetAir = ps.Humidity_Ratio_WB(eBS, esDB)
            If eWetAir < 0 Then eWetAir = 0
            eASOfWb = ps.Relative_Humidity(esDB, eWetAir)

            Extract_On_Properties.Relative_Humidity = eASOfWb
        Else


            eAs = Extract_On_Properties.Relative_Humidity


            eWetAir = ps.Humidity_Ratio_RH(esDB, eAs)
            If eWetAir < 0 Then eWetAir = 0
            eBS = ps.Wet_Bulb_Temperature(esDB, eAs, eWetAir)
            Extract_On_Properties.Wet_Bulb = eBS
        End If
        eEnthalpyReturn = ps.Enthalpy(esDB, eWetAir)
        Extract_On_Properties.Humidity_Ratio = eWetAir
        Extract_On_Properties.Enthalpy = eEnthalpyReturn

        ' calculating the Properties for extract off Condition
        eWetAirReturn = eWetAir

        ' The leaving extract also keeps its entering moisture; when the extract is cooled, as in
        ' the heating case, its RH can reach 100 or more.
        eASOfWb = ps.Relative_Humidity(esOffDB, eWetAirReturn)
        eBS = ps.Wet_Bulb_Temperature(esOffDB, eASOfWb, eWetAirReturn)
        Extract_Off_Properties.Humidity_Ratio = eWetAirReturn
        Extract_Off_Properties.Relative_Humidity = eASOfWb
        Extract_Off_Properties.Wet_Bulb = eBS
        easEnth = ps.Enthalpy(esOffDB, eWetAirReturn)
        Extract_Off_Properties.Enthalpy = easEnth
        ' Only the cooled stream is checked: the supply in the cooling case and the extract in the
        ' heating case.
        If OptHeating = OptHeating.No Then
            If sASOFRh >= 100 Then
                ' Supply leaving enthalpy = entering enthalpy minus the extract's enthalpy gain
                ' scaled by extract over supply volume. Example: equal volumes, a supply entering
                ' at 80 and an extract gain of 10 give 70.
                sAsEnth = sEnthalpyReturn - ((easEnth - eEnthalpyReturn) * (Air_Volume_Extract / Air_Volume_Supply))
                ' HR_Saturation_Temperature receives the enthalpy and the previous leaving dry
                ' bulb, and its result replaces the dry bulb. The state is then pinned to RH 100,
                ' with humidity ratio and wet bulb recomputed.
                ssOffDB = ps.HR_Saturation_Temperature(sAsEnth, ssOffDB)
                ' Exactly 100 is what Heat_Recovered tests to switch to the enthalpy difference.
                sASOFRh = 100
                sWetAirReturn = ps.Humidity_Ratio_RH(ssOffDB, sASOFRh)
                sAsOfWB = ps.Wet_Bulb_Temperature(ssOffDB, sASOFRh, sWetAirReturn)
                Supply_Off_Properties.Dry_Bulb = ssOffDB
                Supply_Off_Properties.Humidity_Ratio = sWetAirReturn
                Supply_Off_Properties.Relative_Humidity = sASOFRh
                Supply_Off_Properties.Wet_Bulb = sAsOfWB
                Supply_On_Properties.Enthalpy = sEnthalpyReturn
                Supply_Off_Properties.Enthalpy = sAsEnth

            End If
        Else

            If eASOfWb >= 100 Then

                ' Mirror of the supply case: extract leaving enthalpy = entering minus the supply
                ' enthalpy gain scaled by supply over extract volume.
                easEnth = eEnthalpyReturn - ((sAsEnth - sEnthalpyReturn) * (Air_Volume_Supply / Air_Volume_Extract))
                esOffDB = ps.HR_Saturation_Temperature(easEnth, esOffDB)
                eASOfWb = 100
                eWetAirReturn = ps.Humidity_Ratio_RH(esOffDB, eASOfWb)
                eBS = ps.Wet_Bulb_Temperature(esOffDB, eASOfWb, eWetAirReturn)

                Extract_Off_Properties.Dry_Bulb = esOffDB
                Extract_Off_Properties.Humidity_Ratio = eWetAirReturn
                Extract_Off_Properties.Relative_Humidity = eASOfWb
                Extract_Off_Properties.Wet_Bulb = eBS
                Extract_On_Properties.Enthalpy = eEnthalpyReturn
                Extract_Off_Properties.Enthalpy = easEnth


            End If
        End If

    End Sub

#End Region

    Friend ReadOnly Property Coil_Code() As String
        Get
            ' Example: 10 FPI, 4 rows, 20 tubes and 1000 + 1000 mm give 1/2HPS10.4-20Tx2100. Trim
            ' removes the leading space that Str$ puts before positive numbers.
            mCC = "1/2HPS" & Trim$(Str$(Fins_Per_Inch)) & "." & Trim$(Str$(No_Of_Rows)) & "-" & Trim$(Str$(Tubes_High_Dubai)) & "Tx" & (Finned_Length_Supply + Finned_Length_Extract + 100)
            Return mCC
        End Get
    End Property
    ''' <summary>
    ''' Prime cost from the last Costing run: Block_Cost plus Var11 and Var7 as they stand at the
    ''' end of that method, reset to 0 without internal authentication.
    ''' </summary>
    Friend ReadOnly Property Var8() As Double
        Get
            Return _PrimeCost
        End Get
    End Property

    ''' <summary>
    ''' Heat pipe  Costing Logic
    ''' </summary>
    ''' <param name="Casing_Material">Casing Material is Mild Stell or Stainless Steel. Used in the calculation of costing</param>
    ''' <param name="DrainpanType">Drainpan Type can be of three values : Perforated_Base_Galvanised_Sheet, Plain_Base_Galvanised_Sheet, Plain_Base_Stainless_Sheet. Drain pan Type is used in the calculation of costing logic</param>
    ''' <param name="OptEliminators">Opt eliminators is used to say whether the user selction of the operational variable Eliminators(with/without) </param>
    ''' <remarks></remarks>
    Private Sub Costing(ByVal Casing_Material As CasingMat, ByVal DrainpanType As DrainpanType, ByVal OptEliminators As Eliminators) Implements Heat_Recovery.Costing

        ' Builds a cost from fin, tube, refrigerant, brazing, coating, sheet metal, labour and
        ' packing estimates based on the sized rows, FPI, tube count and lengths, so it must run
        ' after Go. It fills the report properties along the way and finally asks StraightCosting
        ' for the ex-works price.
        Dim sc As New StraightCosting
        Dim Fins_Cost As Double = 0.0#
        Dim Var = 0.0#
        Dim Var1 = 0.0#
        Dim Var2 = 0.0#
        Dim Var3 As Double = 0.0#
        Dim solderingCost As Double = 0.0#
        Dim sheetMetalCost As Double = 0.0#
        Dim eliminatorCost As Double = 0.0#
        Dim endplate As Double = 0.0# 'end plate
        Dim sideplate As Double = 0.0# 'side plate
        Dim cspplate As Double = 0.0#
        Dim covers As Double = 0.0# ' covers
        Dim drainpan As Double = 0.0# 'Costing Drainpan
        Dim completeallsheetweightindrainpan As Double = 0.0#
        Dim mNominalLength As Long = 0
        Dim mNoOfTubesHigh As Integer = Tubes_High
        Dim mNoOfRows As Integer = No_Of_Rows
        Dim mFPI As Integer = Fins_Per_Inch
        ' The chosen options are stored first because Depth_HP, read a few lines down, depends on
        ' OptEliminators.
        Me.Casing_Mat = Casing_Material
        Me.OptEliminators = OptEliminators
        Me.Drainpan_Type = DrainpanType
        ' Read after OptEliminators is stored, so eliminators add their 180 mm to the depth used
        ' by the plate costs.
        Dim mDepth As Integer = Depth_HP
        ' The CV constants are reassigned on every call; CV5 and CV28 keep whatever their setters
        ' last stored.
        mCV20 = 18.5 ' Cost of R22
        CV1 = 18.61
        CV2 = 46.68
        CV3 = 22.61
        CV4 = 44.18
        CV6 = 2
        CV7 = 0.23
        CV8 = 9.76  ' Price of eliminators 3" / 4" 
        Dim eliminatorPrice As Double = CV8
        CV9 = 0.4
        CV10 = 29.78
        CV11 = 1
        CV12 = 0.4
        CV13 = 135 'Price of mild steel.  AED
        CV14 = 135 'Price of Galvanised Steel .   AED
        CV15 = 135 'Price of Stainless Steel.   AED
        CV16 = 148.5 ' D
        CV17 = 179.7 'E
        CV18 = 217.4 'F
        CV19 = 52
        CV23 = 5.65 ' Material cost
        CV24 = 20 ' Price of Stainless Steel
        CV25 = 12 ' Labour Cost 
        ' Comes from the licence cost factor, which stays 0 when CreateInstance found the licence
        ' expired.
        CV26 = Convert.ToDouble(_costMultiplier) ' margin(muliplying factor).
        CV27 = 24  'Multiplying factor for calculating the Price or return period
        CV29 = 0

        CV30 = 7.2

        Me.CostingType = "local quotation"

        '==========================================================================================
        'Fin Costing Calculation
        '=========================================================================================
        mNominalLength = CLng(Finned_Length_Supply + Finned_Length_Extract)
        ' The nominal length is the sum of both finned lengths, rounded to whole mm by CLng; the
        ' fin and tube terms use it plus 100.
        Fins_Cost = sc.Fin_Costing(mFPI, mNoOfRows, mNoOfTubesHigh, mNominalLength + 100, Fin_Material)
        ' Fin count along the coil: 2100 mm at 10 FPI gives 2100 / 25.4 × 10 ≈ 826.8.
        Dim Fins_Per_Meter As Double = (mNominalLength + 100) / 25.4 * mFPI 'Fin per meter total length of the fin
        ' Depth from the 27.5 mm row pitch; 4 rows give 4.33 in.
        Dim Coil_Depth_in_Inches As Double = Math.Round((27.5 / 25.4) * mNoOfRows, 2)

        ' Height in cm (tubes × 1.25 in) times depth in cm: 20 tubes and 4 rows give 63.5 × 11.0 ≈
        ' 698.5.
        Dim Coil_Height_in_Cms As Double = (mNoOfTubesHigh * 1.25 * 2.54) * (Coil_Depth_in_Inches * 2.54) 'height of coil in cms

        Dim serviceFactor As Double = 0
        Dim FinThickness As Double = 0

        ' Any material other than aluminium, vinyl or copper leaves both thickness and service
        ' factor at 0, so its fin weight and fin cost come out as 0.
        If Fin_Material = FinMat.Aluminium Or Fin_Material = FinMat.Vinyl Then
            FinThickness = 0.014 ' thickness of aluminium fin
        ElseIf Fin_Material = FinMat.Copper Then
            FinThickness = 0.011 ' thickness of the copper fin


        End If
        Select Case Fin_Material
            Case FinMat.Aluminium

                serviceFactor = 18.61 ' service factor for 'Aluminium'

            Case FinMat.Copper

                serviceFactor = 46.68  ' service factor for 'Copper'

            Case FinMat.Vinyl

                serviceFactor = 22.61 ' service factor for 'Vinyl'

        End Select

        Dim coilarea As Double = Coil_Height_in_Cms * FinThickness

        Dim FinMaterialWeight_perMeter As Double = 0
        If Fin_Material = FinMat.Copper Then
            FinMaterialWeight_perMeter = 8.96

        Else
            FinMaterialWeight_perMeter = 2.7 'kg per 1000 meter fin length

        End If

        Dim Weightbasedoncoilarea As Double = coilarea * FinMaterialWeight_perMeter
        ' Worked through for aluminium: 698.5 × 0.014 × 2.7 ≈ 26.4, times 826.8 fins / 1000 ≈
        ' 21.8, plus 9 % scrap ≈ 23.8, which at 18.61 gives a fin cost of 443.
        Dim FinweightbasedonFins As Double = (Fins_Per_Meter * Weightbasedoncoilarea) / 1000
        Dim ScrapPercentage As Double = 1.09
        Dim finweightwithscrap As Double = FinweightbasedonFins * ScrapPercentage

        WeightofFins = Math.Round(finweightwithscrap, 2)
        Fins_Cost = Math.Round(finweightwithscrap * serviceFactor, 0)
        FinCost = Math.Round(Fins_Cost, 2)
        Var = sc.Tube_Costing(mNominalLength + 100, mNoOfRows, mNoOfTubesHigh)

        'New calculations for tube weight and its cost

        Dim tubearea As Double = mNoOfTubesHigh * mNoOfRows
        Dim tubemasspermeter As Double = 155
        ' Tube mass for one tube with a 2 % length allowance: 155 × (2100 / 25.4 × 1.02) × 0.0254
        ' ≈ 332 for a 2100 mm coil.
        Dim copperweightper8000 As Double = tubemasspermeter * (((mNominalLength + 100) / 25.4) + (((mNominalLength + 100) / 25.4) * 0.02)) * 0.0254
        Dim coppertubeweight As Double = (tubearea * copperweightper8000)
        coppertubeweight = coppertubeweight / 1000

        ' For 20 tubes × 4 rows: 80 × 332 / 1000 ≈ 26.56.
        CopperWeight = Math.Round(coppertubeweight, 2)

        ' Copper cost at 44.18 per unit of weight: 26.56 × 44.18 ≈ 1173.
        Var = Math.Round(coppertubeweight * 44.18, 0)

        CopperCost = Math.Round(Var, 2)

        Var1 = 0.0#

        Var2 = sc.Braze_Costing(mNoOfRows, mNoOfTubesHigh)
        Var3 = sc.R22_Costing(mNoOfRows, mNoOfTubesHigh, mNominalLength, Finned_Length_Supply)

        'Refrigeratant weight changed
        Var3 = Math.Ceiling(1.04 * (10 ^ (-4)) * ((mNominalLength + 100) / 1000) * 0.67 * mNoOfTubesHigh * No_Of_Rows * 1200 * 1.2 * 1.05) * 0.75

        ' The refrigerant figure is rounded up before the 0.75 factor: 2100 mm, 20 tubes and 4
        ' rows give about 17.7, ceiling 18, so 13.5, which at 18.5 costs 249.75.
        RefrigerentQty = Math.Round(Var3, 2)
        'Multiply it by the Refrigeratant cost per kg for getting the price for Refrigerant for heatpipe costing
        Var3 = Var3 * 18.5
        RefrigerentRatePerKG = 18.5
        TotalRefrigerantCost = Math.Round(Var3, 2)
        solderingCost = 0.0#
        Dim noofSoldering As Double
        Dim even As Boolean
        ' Even tube counts give tubes × rows / 2 soldering points, and odd counts drop one tube
        ' first; 20 or 21 tubes with 4 rows both give 40.
        If (mNoOfTubesHigh * 0.5 = Int(mNoOfTubesHigh * 0.5)) Then
            even = True
        End If
        If even = True Then


            noofSoldering = (mNoOfTubesHigh * mNoOfRows) / 2
        Else

            noofSoldering = ((mNoOfTubesHigh - 1) * mNoOfRows) / 2
        End If
        mTotalConnectionPipes = noofSoldering
        ' Soldering at 0.4 per point enters Var10 and the ancillary total; it is set back to 0
        ' before the labour-side total.
        solderingCost = noofSoldering * 0.4

        'Heatpipe Cost  calculation logic

        noofSoldering = (mNoOfTubesHigh * mNoOfRows) / 2
        ' The pipe count is then recomputed as tubes × rows / 2 without the odd adjustment, and
        ' this is the value reported in TotalConnectionPipes.
        mTotalConnectionPipes = noofSoldering
        ' Brazing at 0.23 per pipe, using half the tube count rounded up: 80 tubes give 40 × 0.23
        ' = 9.2.
        Var2 = Math.Ceiling(tubearea / 2) * 0.23

        Dim TotalConnectionPipeChargesInAED As Double = 0

        ' The local variable declared above shadows the property of the same name; the property is
        ' filled through its field on the next line.
        TotalConnectionPipeChargesInAED = noofSoldering * CV5
        mTotalConnectionPipeChargesInAED = Math.Round(TotalConnectionPipeChargesInAED, 2)

        Dim connectionPipeCharges As Double = TotalConnectionPipeChargesInAED
        Dim coatingCost As Double = 0

        ' coating area without fins
        Dim coatingAreaInSqFt As Double = ((mNominalLength + 100) / 25.4) * (mNoOfTubesHigh * 1.25) / 144
        ' Heresite on the case costs 0.15 × 44 + 2.4 = 9.0 per square foot; the fin-only option
        ' below uses 0.12 × 44 + 1.92 = 7.2.
        Dim weightofendcasinginflater As Double = 0.15 * 44
        Dim glassfibertotalincft As Double = 2.4

        ' Square feet from length and coil height: 2100 mm and 20 tubes give 82.7 × 25 / 144 ≈
        ' 14.35.
        CoatingArea = Math.Round(coatingAreaInSqFt, 2)

        ' Example at 14.35 ft²: Heresite case ≈ 129, Heresite fins ≈ 103, and bronze glow with 4
        ' rows 40 × 14.35 ≈ 574.
        If Coating = CoatingType.None Then
            coatingCost = 0
        ElseIf Coating = CoatingType.Heresite_Case Then
            'calculations for heresite coating in 
            coatingCost = ((weightofendcasinginflater + glassfibertotalincft) * coatingAreaInSqFt)

        ElseIf Coating = CoatingType.Heresite_Fins Then
            ' calculations for heresite for fins only
            weightofendcasinginflater = 0.12 * 44
            glassfibertotalincft = 1.92
            coatingCost = ((weightofendcasinginflater + glassfibertotalincft) * coatingAreaInSqFt)

        ElseIf Coating = CoatingType.Bronze_Glow_Fins Or Coating = CoatingType.Bronze_Glow_Case Then
            ' bronze glow calculations
            If mNoOfRows <= 2 Then
                ' Bronze glow rates: 28 per square foot up to 2 rows, 33 for 3, 40 for 4 and 42
                ' above 4.
                weightofendcasinginflater = 24
                glassfibertotalincft = 4
                coatingCost = ((weightofendcasinginflater + glassfibertotalincft) * coatingAreaInSqFt)
            ElseIf mNoOfRows = 3 Then
                weightofendcasinginflater = 29
                glassfibertotalincft = 4
                coatingCost = ((weightofendcasinginflater + glassfibertotalincft) * coatingAreaInSqFt)
            ElseIf mNoOfRows = 4 Then
                weightofendcasinginflater = 35
                glassfibertotalincft = 5
                coatingCost = ((weightofendcasinginflater + glassfibertotalincft) * coatingAreaInSqFt)
            ElseIf mNoOfRows > 4 Then
                weightofendcasinginflater = 35
                glassfibertotalincft = 7
                coatingCost = ((weightofendcasinginflater + glassfibertotalincft) * coatingAreaInSqFt)
            End If

        End If

        TotalCoatingCost = Math.Round(coatingCost, 2)

        ' Eliminator costing is added only when eliminators were chosen, on top of the fixed
        ' eliminatorPrice that is always included.
        If Me.OptEliminators = Eliminators.Yes Then
            eliminatorCost = sc.Eliminator_Costing(Finned_Length_Supply, mNoOfTubesHigh, Tube_Pitch)
        End If

        Dim ancillaryCost As Double = Var2 + eliminatorPrice + Var3 + solderingCost + eliminatorCost
        ' Var9 and Var10 split the material costs, each taking half of the brazing charge.
        Var9 = Fins_Cost + Var + (Var2 * 0.5) + sheetMetalCost + Var1 + eliminatorPrice      ' Fins at CV1 Price/ Mtr3
        Var10 = Var3 + solderingCost + (Var2 * 0.5)
        Dim marginFactor As Double = CV5 / 100
        ' Block_Cost still holds the value from the previous Costing call, 0 on the first, because
        ' it is only assigned further down; with sheetMetalCost at 0, this is that block cost ×
        ' CV5 / 100.
        Var7 = ((Block_Cost - sheetMetalCost) * marginFactor) + (sheetMetalCost * 0.1)
        ' The estimate is split 65 / 35 into Var12 and Var13, after which Var7 is cleared, so the
        ' prime cost and ex-works price see 0 for it.
        Var12 = Var7 * 0.65
        Var13 = Var7 * 0.35
        Var7 = 0.0#

        'SIDE PLATE COST
        '===========================================================================
        endplate = sc.End_Plate_Cost(mNoOfTubesHigh, mNoOfRows, Casing_Mat, mDepth)
        ' Plate costs come from StraightCosting using the casing material and the depth read at
        ' the start.
        sideplate = sc.Side_Plate_Cost(mNominalLength, mNoOfRows, Casing_Mat, mDepth)
        cspplate = sc.CSP_Cost(mNoOfTubesHigh, Casing_Mat, mNoOfRows, mDepth)
        covers = sc.Cover_Plate_Cost(mNoOfTubesHigh, Casing_Mat, mNoOfRows, mDepth)
        ' With a drain pan, one side plate plus the pan is counted; without it, two side plates;
        ' either way the total gets a 1.3 factor. Var11 is replaced near the end by the casing
        ' weight cost plus drain pan.
        If Drainpan_Type <> DrainpanType.None Then
            If Drainpan_Type = DrainpanType.Perforated_Base_Galvanised_Sheet Or Drainpan_Type = DrainpanType.Perforated_Base_Stainless_Sheet Then
                drainpan = sc.Perforated_Base_Cost(Drainpan_Type, Drainpan_Mat, mNoOfRows, mNominalLength, mDepth)
            Else
                drainpan = sc.Drainpan_Cost(Drainpan_Type, Drainpan_Mat, mNoOfRows, mNominalLength, mDepth)
            End If
            Var11 = ((endplate * 2) + (sideplate) + drainpan + (covers * 2) + (cspplate * No_Of_CSP))
            Var11 = Var11 * 1.3
        Else
            Var11 = ((endplate * 2) + (sideplate * 2) + (covers * 2) + (cspplate * No_Of_CSP))
            Var11 = Var11 * 1.3
        End If

        ' labour cost calculation logic

        ' The labour cost for the block is an estimated assumption

        Dim Labour_Cost_For_Block As Double = (mNoOfTubesHigh * mNoOfRows * 0.1) * (CV25)

        ' Block labour from the global tube and fin weights: (TubeWeight + FinWeight) / 3.56 ×
        ' 11.5.
        Labour_Cost_For_Block = ((Globel.TubeWeight + Globel.FinWeight) / 3.56) * 11.5

        '  Drainpan and Wrap Around Labour  Cost Calculations
        Dim DrainpanandWrapAroundCost As Double = 0
        ' labour no of  hours required to do the side casing profiling,mounting and welding 

        Dim SideCasingAndDrainpanWrapAroundinmHr As Double = 0
        ' Minutes for casing and wrap-around: rows × tubes × 2 + 20 below 5 rows, and × 2.75 from
        ' 5 rows on.
        If mNoOfRows < 5 Then
            SideCasingAndDrainpanWrapAroundinmHr = ((mNoOfRows * Tubes_High) * 2) + 20
        Else
            SideCasingAndDrainpanWrapAroundinmHr = ((mNoOfRows * Tubes_High) * 2.75) + 20

        End If

        ' labour no of  hours required to do the columns of side casings with weld

        Dim SideCasingColumnLabourHours As Double = 0
        ' Column welding minutes by nominal length: 30 below 1200 mm, 45 below 2000 mm, 60 from
        ' 2000 mm.
        If mNominalLength < 1200 Then
            SideCasingColumnLabourHours = 30
        ElseIf mNominalLength < 2000 Then
            SideCasingColumnLabourHours = 45

        Else
            SideCasingColumnLabourHours = 60

        End If

        ' labour hours required to do the uncoiling 
        Dim UnCoilingLabour As Double = 0
        ' Uncoiling minutes: 240 below 1200 mm, 50 below 2000 mm, 60 otherwise.
        If mNominalLength < 1200 Then
            UnCoilingLabour = 240
        ElseIf mNominalLength < 2000 Then
            UnCoilingLabour = 50

        Else
            UnCoilingLabour = 60

        End If
        'labour hours required to do the brazing 

        Dim Brazinglabourhours As Double = 0
        ' Brazing minutes by tube count: 240 up to 100 tubes, 360 up to 150, 480 above.
        If mNoOfRows * mNoOfTubesHigh < 101 Then
            Brazinglabourhours = 240

        ElseIf mNoOfRows * mNoOfTubesHigh < 151 Then
            Brazinglabourhours = 360

        Else
            Brazinglabourhours = 480

        End If
        ' assumption for the cost of brazing in Minutes.
        Dim BrazingLabourAssumptionCost As Double = 0
        BrazingLabourAssumptionCost = 30
        ' assumption for the assembly of rows Labour Cost in Minutes.
        Dim _AssemblyofRowsLabourCost As Double = 0
        ' Row assembly adds 30 minutes only for coated coils.
        If Coating = CoatingType.None Then
            _AssemblyofRowsLabourCost = 0
        Else
            _AssemblyofRowsLabourCost = 30

        End If

        ' adding all the individual labour Cost
        Dim totalWrapandDraipanandcolumnLabour As Double = System.Math.Ceiling(SideCasingAndDrainpanWrapAroundinmHr + SideCasingColumnLabourHours + Brazinglabourhours + UnCoilingLabour + BrazingLabourAssumptionCost + _AssemblyofRowsLabourCost)

        ' Example: 4 rows, 20 tubes, 2000 mm, uncoated: 180 + 60 + 240 + 60 + 30 = 570 minutes, or
        ' 9.5 hours, × 12 = 114.
        DrainpanandWrapAroundCost = (totalWrapandDraipanandcolumnLabour / 60) * (CV25)


        '=====================================================================
        'calculating the no of hours of whole coil assembly 

        Me.NoOfManHoursPerCoil = Math.Round(totalWrapandDraipanandcolumnLabour / 60, 2)
        '=======================================================================
        ' accessories costing


        Dim var15 As Double = 0
        solderingCost = 0.0#

        ' Labour-side accessories: connection charges, refrigerant and wrap-around labour;
        ' soldering was zeroed just before, so it is not counted twice.
        var15 = connectionPipeCharges + Var3 + solderingCost + DrainpanandWrapAroundCost
        Me.LabourCostHPDcompleteassembly = Math.Round(DrainpanandWrapAroundCost, 2)

        Dim casingweightpermeter As Double
        ' Casing weight per metre: 185 below 4 rows, rows × 35 + 80 from 4 rows, which gives 200
        ' for 4.
        If mNoOfRows < 4 Then
            casingweightpermeter = 185 ' weight of the casing including the eliminators
        Else
            casingweightpermeter = (mNoOfRows * 35) + 80

        End If

        ' Complete casing weight estimate priced at CV23; together with the drain pan cost it
        ' becomes Var11 near the end.
        Dim completecasingweight As Double = 1.3 * ((Tubes_High * 0.03175 + 0.1) * (6 * (casingweightpermeter / 1000) + 0.6) + (((mNominalLength + 200) / 1000) + 0.1) * (2 * (casingweightpermeter / 1000) + 0.25)) * CV23
        Dim var16 As Double
        ' Sheet rate per casing material: 5.65 for mild steel, 20 for stainless 304, 24 for any
        ' other.
        Select Case Casing_Mat
            Case CasingMat.Mild_Steel

                var16 = 5.65 ' cost for mild steel

            Case CasingMat.Stainless_304

                var16 = 20 'Cost for stainless steel

            Case Else
                var16 = 24
        End Select

        ' we also have to calculate the revised side casing weight for the  Hold on headers.
        'this includes the side casing, drainpan ,rear cover plate, front cover plates. 1.05*1.2


        'width of the coil 2500 end caseing thick sheet 48 inside 25.4 and 50 and 100 for 

        'the casing too 
        Dim COILWIDTH As Double = (mNoOfTubesHigh * 31.75) + 100

        ' assuming that between the end plate and the start of the coil width side there is a 100 mm

        ' the defining the depth of the cover plate 

        Dim sheetdepthinmillimeters As Double = 0
        ' The sheet weights below use COILWIDTH = tubes × 31.75 + 100, 735 mm for 20 tubes, and
        ' fixed sheet depths, each with 15 % added for welding. Example for the two side casings:
        ' 735 × 3.508 × 0.15 × 0.0079 × 2 ≈ 6.11, or 7.03 with welding.
        sheetdepthinmillimeters = 350.79999999999995
        ' the actual depth of the sheet for the side casing front and back assuming  the thickness of sheet 3mm and their are 2 side casing 

        Dim sumofsheetdepthincasing As Double = COILWIDTH * (sheetdepthinmillimeters / 100) * 0.15 * 0.0079 * 2
        ' adding extra weight for the casing extra 15% for the welding 
        sumofsheetdepthincasing = ((sumofsheetdepthincasing * 0.15) + sumofsheetdepthincasing)

        ' assuming that top and the bottom of the coil cover plates have the same sheet depth 

        Dim cpsheetdepth As Double = sheetdepthinmillimeters

        ' Floor gives no top cover plates for coil widths under 1000 mm, so that term is 0 for a
        ' 735 mm width.
        Dim noofcoverplates As Double = Math.Floor(COILWIDTH / 1000)
        Dim sumofsheetdepthintopcover As Double = COILWIDTH * (cpsheetdepth / 100) * 0.15 * 0.0079 * noofcoverplates
        Dim topcoverweldweight As Double = sumofsheetdepthintopcover * 0.15
        sumofsheetdepthintopcover = sumofsheetdepthintopcover + topcoverweldweight

        ' this top,bottom,drainpan sheets are to be welded for the length and the width of them and their sheet depth is taken from the coil width 
        Dim sheetdepthfacedrainpan As Double = COILWIDTH + 21 + 21
        Dim cpsheetdepthfrontback As Double = 144
        Dim sumofsheetdepthforcoverplatefrontback As Double = sheetdepthfacedrainpan * (cpsheetdepthfrontback / 100) * 0.15 * 0.0079 * 1

        ' adding the extra 15 percent for welding for 1 for coverplate and 1for drainpain which are to be welded.
        sumofsheetdepthforcoverplatefrontback = sumofsheetdepthforcoverplatefrontback * 0.15 + sumofsheetdepthforcoverplatefrontback

        'for the rear and front coverplate the width is the length of the coil and casing length is the casing width 

        Dim copverplateextralength As Double = mNominalLength + 200 + 38 + 38
        ' Front and rear cover plates run the nominal length plus 200 and 2 × 38 mm, with a 0.2
        ' factor in place of 0.15.
        Dim sheetdepthforcoverplate As Double = 416.79999999999995
        Dim sumofsheetdepthincoverplate As Double = copverplateextralength * (sheetdepthforcoverplate / 100) * 0.2 * 0.0079 * 2
        ' Welding extra 15%
        sumofsheetdepthincoverplate = sumofsheetdepthincoverplate * 0.15 + sumofsheetdepthincoverplate
        '=================================================================================================================
        'For the drainpan profiling the sheet and sheet depth is equal to 2 side casing so extra is 100 similar to Coverplate
        '==================================================================================================================
        Dim drainpanextralength As Double = mNominalLength + 200 + 48 + 48
        ' The drain pan adds 48 mm on each side to both its length and its sheet depth.
        Dim extrasheetdepthfordrainpan As Double = sheetdepthinmillimeters + 48 + 48

        ' for single weld in the casing for joining 
        Dim sumofsheetdepthindrainpan As Double = drainpanextralength * (extrasheetdepthfordrainpan / 100) * 0.15 * 0.0079 * 2

        Dim drainpanweldweight As Double = sumofsheetdepthindrainpan * 0.15

        ' adding extra weld
        sumofsheetdepthindrainpan = sumofsheetdepthindrainpan + drainpanweldweight

        ' All sheet weights are summed and priced at the casing material rate; the unpriced sum is
        ' reported as TotalGIWeightWithScrap.
        completeallsheetweightindrainpan = (sumofsheetdepthincasing + sumofsheetdepthincoverplate + sumofsheetdepthforcoverplatefrontback + sumofsheetdepthintopcover + sumofsheetdepthindrainpan) * var16
        Me.TotalGIWeightWithScrap = Math.Round(sumofsheetdepthincasing + sumofsheetdepthincoverplate + sumofsheetdepthforcoverplatefrontback + sumofsheetdepthintopcover + sumofsheetdepthindrainpan, 2)
        Me.TotalGIMaterialCost = Math.Round(completeallsheetweightindrainpan, 2)
        Me.BrazingCharge = Math.Round(Var2, 2)
        ' Block cost covers fins, copper tubes, connection charges, brazing, sheet metal,
        ' eliminator price, block labour and coating; Var7 reads this value on the next call.
        Block_Cost = Fins_Cost + Var + TotalConnectionPipeChargesInAED + Var2 + completeallsheetweightindrainpan + eliminatorPrice + Labour_Cost_For_Block + coatingCost
        _PrimeCost = Block_Cost + Var11 + Var7
        Dim Var5 As Double = (2.5 * mNoOfRows) + (1.4 * Tubes_High) + (0.05 * (mNominalLength + 200))
        ' Packing area in square feet from the coil outline in inches plus allowances, priced at 4
        ' per square foot here and at 1.5 in the local branch below.
        Var5 = 4 * (2 * (Width / 25.4 + 10) * ((mNoOfTubesHigh * 1.25) + 15) / 144 + 2 * ((mNoOfTubesHigh * 1.25) + 15) * 22.716535433070867 / 144 + 2 * ((mNominalLength / 25.4) + 10) * 22.716535433070867 / 144)
        Me.PackingType = "Export : Fumigated"

        If "local quotation".ToLower = "local quotation" Then
            Me.PackingType = "Local : Cage"
            Var5 = 1.5 * (2 * (Width / 25.4 + 10) * ((mNoOfTubesHigh * 1.25) + 15) / 144 + 2 * ((mNoOfTubesHigh * 1.25) + 15) * 22.716535433070867 / 144 + 2 * ((mNominalLength / 25.4) + 10) * 22.716535433070867 / 144)
        End If
        Me.PackingCost = Math.Round(Var5, 2)
        ' Gross cost adds the block cost, the labour-side accessories and packing, and is then
        ' grossed up by CV28.
        Dim grossCost As Double = Block_Cost + var15 + Var5

        grossCost = grossCost / (1 - CV28 / 100)

        ' Var11 now holds the casing weight cost plus drain pan, in place of the plate sum, and
        ' the prime cost is recomputed from it with Var7 at 0.
        Var11 = completecasingweight + drainpan


        Me.CostPrice = Math.Round(grossCost, 2)
        _PrimeCost = Block_Cost + Var11 + Var7
        Me.TotalCostofHeatPipeAssembly = Math.Round(Var3 + Var2, 2)
        Margin = Convert.ToDouble(_costMultiplier)

        ' The ex-works price comes from StraightCosting with the licence margin and the gross
        ' cost; it lands in mEX, which Ex_Works_Price_UK shares.
        Ex_Works_Price = sc.Ex_Works_Price_UK(Margin, _
                grossCost, Var11, Var7, Fin_Material, Coating, "hphr", False)

        ' An expired licence zeroes the price and adds the marker "0" to ExceptionCollection,
        ' which Error_List exposes.
        If isLicExpired Then
            Ex_Works_Price = 0
            ExceptionCollection.Add("0")
        End If

        Ancillaries = ancillaryCost
        ' Refrigerant and tube figures are copied from Globel here, so Var5 and Var6 reflect the
        ' globals at the time of the last Costing call.
        _Refrig = Globel.Refrig


        _Tube = Globel.TubeWeight


        'This code checks if authentication access has been given. If not the following variables are reset to 0
        If Not InternalIsAuthenticated Then
            ' Without internal authentication the cost breakdown and margin are zeroed, while
            ' Ex_Works_Price, CostPrice and the report properties keep their values.
            _PrimeCost = 0
            Var7 = 0
            Var9 = 0
            Var10 = 0
            Var11 = 0
            Var12 = 0
            Var13 = 0
            Margin = 0
        End If

    End Sub

    ''' <summary>
    ''' Refrigerant figure copied from Globel.Refrig by Costing; 0 until Costing has run.
    ''' </summary>
    Public ReadOnly Property Var5() As Double Implements Heat_Recovery.Var5
        Get
            Return _Refrig
        End Get
    End Property
    Friend Property Casing_Mat() As CasingMat
        Get
            Return mCM
        End Get
        Set(ByVal Value As CasingMat)
            mCM = Value
        End Set
    End Property
    Friend Property OptEliminators() As Eliminators
        Get
            Return mEliminators
        End Get
        Set(ByVal Value As Eliminators)
            mEliminators = Value
        End Set
    End Property
    Public Property OptCooling() As Boolean Implements Heat_Recovery.OptCooling
        Get
            Return mOptCooling
        End Get
        Set(ByVal Value As Boolean)
            mOptCooling = Value
        End Set
    End Property

    Public Property OptHeating() As OptHeating
        Get
            Return mOptH
        End Get
        Set(ByVal Value As OptHeating)
            mOptH = Value
        End Set
    End Property

    Friend Property Size() As String
        Get
            Return mSize
        End Get
        Set(ByVal Value As String)
            mSize = Value
        End Set
    End Property
    Friend Property Drainpan_Type() As DrainpanType
        Get
            Return mDPType
        End Get
        Set(ByVal Value As DrainpanType)
            mDPType = Value
        End Set
    End Property
    Friend ReadOnly Property Depth_HP() As Integer
        Get
            ' Depth of 185 mm for 2 rows plus 35 per extra row, plus 180 with eliminators.
            ' Example: 4 rows give 255, or 435 with eliminators; 1 row gives 150.
            mDepth = (185) + ((No_Of_Rows - 2) * 35)
            If OptEliminators = Eliminators.Yes Then
                mDepth = mDepth + 180
            End If

            Return mDepth
        End Get
    End Property
    Friend Property Var7() As Double
        Get
            Return mLC
        End Get
        Set(ByVal Value As Double)
            mLC = Value
        End Set
    End Property
    Friend Property Block_Cost() As Double
        Get
            Return mBC
        End Get
        Set(ByVal Value As Double)
            mBC = Value
        End Set
    End Property
    Friend Property Var11() As Double
        Get
            Return mSMC
        End Get
        Set(ByVal Value As Double)
            mSMC = Value
        End Set
    End Property
    Friend Property Var12() As Double
        Get
            Return mBlockLab
        End Get
        Set(ByVal Value As Double)
            mBlockLab = Value
        End Set
    End Property
    Friend Property Var13() As Double
        Get
            Return mHPLab
        End Get
        Set(ByVal Value As Double)
            mHPLab = Value
        End Set
    End Property
    Friend ReadOnly Property No_Of_CSP() As Integer
        Get

            ' The Long assignment rounds the summed lengths; copper fins allow 1 CSP up to 2400
            ' mm, other fins up to 3000 mm, and 3 above those limits.
            Dim NominalLength As Long = (Finned_Length_Supply + Finned_Length_Extract)
            If Fin_Material = FinMat.Copper Then
                If NominalLength <= 2400 Then
                    mNCSP = 1
                Else
                    mNCSP = 3
                End If
            Else
                If NominalLength <= 3000 Then
                    mNCSP = 1
                Else
                    mNCSP = 3
                End If
            End If

            Return mNCSP
        End Get
    End Property

    Friend Property Ex_Works_Price_UK() As Double
        Get
            Return mEX
        End Get
        Set(ByVal Value As Double)
            mEX = Value
        End Set
    End Property
    Friend ReadOnly Property Ex_Works_Price_Forign() As Long
        Get
            ' Converts with Exchange_Rate before Conversion.Round_100 is applied; CInt throws
            ' OverflowException for results beyond the Integer range.
            mHPF = CInt(Ex_Works_Price_UK * Exchange_Rate)
            Dim c As New Conversion
            mHPF = c.Round_100(mHPF)
            c = Nothing
            Return mHPF
        End Get
    End Property
    Friend Property Margin() As Double
        Get
            Return mMargin
        End Get
        Set(ByVal Value As Double)
            mMargin = Value
        End Set
    End Property
    Friend Property Exchange_Rate() As Double
        Get
            Return mER
        End Get
        Set(ByVal Value As Double)
            mER = Value
        End Set
    End Property
    Friend Property Var4() As Double 'Average running hours/year
        Get
            Return mARA
        End Get
        Set(ByVal Value As Double)
            mARA = Value
        End Set
    End Property
    Friend Property Country() As Country
        Get
            Return mCountry
        End Get
        Set(ByVal Value As Country)
            mCountry = Value
        End Set
    End Property
    Friend ReadOnly Property Var1() As Long
        Get
            ' Watts / 1000 * hours per year gives energy per year.
            mAES = CLng(Energy_Saving / 1000 * Var4)
            Return mAES
        End Get
    End Property
    Friend ReadOnly Property Energy_Saving() As Double
        Get
            ' Sensible supply duty in watts: |on - off| × mass flow × 1000. Example: 10 K at 2
            ' m3/s gives 10 × 2.42 × 1000 = 24200, and with 4000 hours Var1 is 96800.
            mES = Math.Abs(Supply_On_Properties.Dry_Bulb - Supply_Off_Properties.Dry_Bulb) * Mass_Flow_Rate_Supply * Air_CP
            Return mES
        End Get


    End Property
    Friend ReadOnly Property Var2() As Long
        Get
            ' Annual saving is energy × Energy_Cost, divided by 3 in the cooling case; CLng rounds
            ' both steps.
            mACS = CLng(Var1 * Energy_Cost)
            If OptHeating = OptHeating.No Then
                mACS = CLng(mACS / 3) 'added for humidification
            End If

            Return mACS
        End Get
    End Property
    Friend Property Energy_Cost() As Double
        Get
            Return mEC
        End Get
        Set(ByVal Value As Double)
            mEC = Value
        End Set
    End Property
    ''' <summary>
    ''' Stores the payback inputs; running hours are kept only under internal authentication,
    ''' otherwise Var4 keeps its earlier value and the savings use it. This overload fixes
    ''' Exchange_Rate to 1.
    ''' </summary>
    Private Sub Payback_Calculation(ByVal Country As Country, ByVal Energy_Cost As Double, ByVal Annual_Running_Hours As Double) Implements Heat_Recovery.Payback_Calculation
        Me.Energy_Cost = Energy_Cost
        If Me.InternalIsAuthenticated Then
            Var4 = Annual_Running_Hours
        End If
        Me.Country = Country
        Exchange_Rate = 1

        Dim mbd As New BinData(Me)

    End Sub
    ''' <summary>
    ''' Same as the overload above, but with a caller-supplied exchange rate that
    ''' Ex_Works_Price_Forign multiplies by.
    ''' </summary>
    Private Sub Payback_Calculation(ByVal Country As Country, ByVal Exchange_Rate As Double, ByVal Energy_Cost As Double, ByVal Annual_Running_Hours As Double) Implements Heat_Recovery.Payback_Calculation
        Me.Energy_Cost = Energy_Cost
        If Me.InternalIsAuthenticated Then
            Var4 = Annual_Running_Hours
        End If
        Me.Country = Country
        Me.Exchange_Rate = Exchange_Rate

    End Sub
    Friend ReadOnly Property Var3() As Integer
        Get
            mPM = 0
            If Me.InternalIsAuthenticated Then
                ' Payback months = foreign price / annual saving × 12, e.g. 12000 against 4000 a
                ' year gives 36. A zero saving makes the quotient infinite, and CInt throws
                ' OverflowException.
                mPM = CInt(Ex_Works_Price_Forign / Var2 * 12)
            End If
            Return mPM
        End Get
    End Property
    Friend Sub BinData()
        ' Creates a new BinData for this instance and keeps it in Bin_Data, replacing any earlier
        ' one.
        Me.mBD = New BinData(Me)
    End Sub
    Friend Property Bin_Data() As BinData
        Get
            Return mBD
        End Get
        Set(ByVal Value As BinData)
            mBD = Value
        End Set
    End Property

#End Region

#Region "License"
    ''' <summary>
    ''' Passoword sting
    ''' </summary>
    ''' <remarks></remarks>
    Dim _password As String

    ''' <summary>
    ''' Private constructor
    ''' </summary>
    ''' <param name="password">Valid password string</param>
    Private Sub New(ByVal password As String)
        _password = password
    End Sub
    ''' <summary>Creates Heat_Recovery_Heatpipe instance
    ''' </summary>
    ''' <param name="password">Password for autheticating</param> 
    ''' <returns>Heat_Recovery_Heatpipe instance</returns>
    Public Shared Function CreateInstance(ByVal password As String) As Heat_Recovery_Heatpipe
        Dim sec As New SecurityDLL
        ' Returns Nothing when the password fails verification, so callers must check the result
        ' before use.
        If sec.veryfyPassword(password) Then
            Dim hr As New Heat_Recovery_Heatpipe(password)

            ' A password that passes verification but fails the date check gives an instance with
            ' isLicExpired set and a cost multiplier of 0; Costing then zeroes Ex_Works_Price.
            If sec.veryfyPasswordWithDate(password) = False Then
                hr.isLicExpired = True
            Else
                hr.CostMultiplier = sec.RetrieveCostFactor(password)
                hr.isLicExpired = False

            End If
            ' Each instance starts with the Dubai application type, which Go passes to the fin
            ' material and FPI checks.
            hr.Application_Type = ApplicationType.Dubai
            Return hr
        Else
            Return Nothing
        End If
    End Function
#End Region

End Class
