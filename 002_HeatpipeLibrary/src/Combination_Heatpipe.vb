<System.Serializable()> _
 Public Class Combination_Heatpipe
    Implements Combination

#Region "Air Side Properties"
    Dim AirOnDB As Double
    Dim AirOnWB As Double
    Dim AirOffDB As Double
    Dim AirOffWB As Double
    Dim AirVol As Double 'm3/s
    ''' <summary>
    ''' A fixed value used for every air mass flow and velocity pressure.
    ''' </summary>
    Dim AirDensity As Double = 1.21 'kg/m3
#End Region

#Region "Fluid Properties"

    Dim Glycol As Glycol_Type
    Dim FinType As FinType
    Dim Glycolpc As Double
    Dim FluidDensity As Double
    Dim FluidViscosity As Double
    Dim FluidHeatCapacity As Double
    Dim FluidConductivity As Double
    Dim FluidTempOff As Double
    Dim FluidTempOn As Double
#End Region

#Region "Heat Exchanger Properties"
    Dim Height As Long
    Dim Width As Long
    Dim TubeOD As Double
    Dim TubeID As Double
    Dim RowPitch As Double 'm
    Dim TubePitch As Double 'm
    Dim Vmax As Double

    Dim FinDensitySelect As PerformanceSetting
    Dim CircuitTypeSelect As PerformanceSetting
#End Region

#Region "Heat Exchanger Selection Parameters"

    Dim FinDensity As Integer ' per inch
    ''' <summary>
    ''' First index is NoRows. The second runs from 1 through the circuit types in order of rising
    ''' circuit count, and an empty string ends a row.
    ''' </summary>
    Dim CircuitArray(21, 11) As String
    Dim CircuitTypeIndex As Integer
    Dim TubeVelocity As Double
    Dim CircuitType As String
    Dim FluidMaxPD As Double
    Dim NoCircuits As Double
    Dim ActualFluidPD As Double
    Dim NoRows As Integer
#End Region

    Dim ConnectionSizeSelect As PerformanceSetting
    Dim ConnOptimise As CalculateSetting
    Dim ConnFixed As FixedSetting
    Dim NoSections As Integer
    Dim NoSetConnections As Integer
    Dim ConnectionSize As ConnSize
    Dim VelocityPressure As Double
    Dim ActualHeaderPD As Double
    Dim CalculationEndFlag As Boolean
    Dim AirOnDewpoint As Double
    Dim NumberCircuits As Long
    Dim FluidSelectionMode As SelectionMode_Fluid
    Dim MaxFinDensity As Integer
    Dim NoFins As Double
    Dim Tf As Double
    Dim SurfaceRatio As Double
    Dim SurfaceDensity As Double
    Dim ExtArea As Double
    Dim FinResistance As Double
    ''' <summary>
    ''' Indexed by Counter2 in WetSelectionGo. Each array holds 1,000,001 Doubles, about 8 MB, and
    ''' as a field of a Serializable class it is serialized with the object.
    ''' </summary>
    Dim Dutyguess(1000000) As Double
    Dim AoTot(1000000) As Double
    Dim AirMassFlowRate As Double
    Dim WaterSide_hi As Double
    Dim WaterSide_Ri As Double
    Dim AirSide_ho As Double
    Dim AirSide_Ro As Double
    Dim CoilCharacteristic As Double
    Dim Cfluid As Double
    Dim AirCp As Double
    Dim Cair As Double
    Dim CapacityRatio As Double
    Dim EFFdesign As Double
    Dim EFFactual As Double
    Dim Cr As Double
    ''' <summary>
    ''' Divides the available area in every NTU calculation; 1 means no margin.
    ''' </summary>
    Dim SurfaceMargin As Integer = 1
    Dim Rt As Double
    Dim DutyMargin As Double
    Dim DryAirFlag As Integer = 0
    Dim EFFdesigndry As Double
    Dim Tsurfb As Double
    Dim EFFactualdry As Double
    Dim EFFdesignwet As Double
    Dim EFFactualwet As Double
    Dim AirOnDBWet As Double
    Dim AirOffDBguess As Double
    Dim AirOffDBWet As Double
    Dim FluidTempOnWet As Double
    Dim FluidTempOffWet As Double
    Dim EFFDrySurface As Double
    Dim DrySurfaceIndex As Double
    Dim NTUDrySurface As Double
    Dim Tsm As Double
    Dim AirOffEnthalpyguess As Double
    Dim Tsmenthalpy As Double
    Dim FluidTempBoundary As Double
    Dim FluidMassFlowrateguess As Double
    Dim AirBoundaryDB As Double
    Dim hAire As Double
    Dim hAirSatFluidOn As Double
    Dim AoDry As Double
    Dim AoWet As Double
    Dim AoWetactual As Double
    Dim deltah As Double
    Dim CrWet As Double
    Dim NTUActualWet As Double
    Dim CrDry As Double
    Dim NTUDesignDry As Double
    Dim NTUDesignWet As Double
    Dim NoRowsDesignWet As Double
    Dim WetCriterionA As Double
    Dim WetCriterionB As Double
    Dim AirOnW As Double
    Dim AirOffWguess As Double
    Dim AirOffWBguess As Double
    Dim Rw As Double
    Dim Uw As Double
    Dim AoAvailable As Double
    Dim DryTest As Integer
    Dim Counter2 As Double
    Dim DutyLowerLimit As Double
    Dim DutyUpperLimit As Double
    Dim LatentHeatWater As Double
    Dim AirOnEnthalpy As Double
    Dim AirOffEnthalpy As Double
    Dim AirOnEnthalpy_FromHS As Double
    Dim AirOffEnthalpy_FromHS As Double
    Dim SHR As Double
    Dim MoistCarry As String
    Dim MoistCarryCriterion As Double
    Dim Tsurfl As Double
    Dim FluidMassFlowRate As Double
    Dim IntArea As Double
    Dim AirSideReynolds As Double
    Dim AirSidePDperRow As Double
    Dim AirPressDropElim As Double
    Dim AirPressDrop As Double
    Dim FlagHighPD As Integer
    Dim PipeSizeIndex As Integer
    Dim NumberReturnBends As Double
    Dim ActualBlockPD As Double
    Dim RefrigSide_Ri As Double

    Dim InletConnectionSize As String
    Dim OutletConnectionSize As String
    ''' <summary>
    ''' Held in kPa; every psychrometric call is passed this times 1000.
    ''' </summary>
    Dim BarometricPressure As Double = 101.325

    Dim mAir As New Air
    Dim Ref As New Refrigerant
    Dim CC As New CoolingCoil
    Dim AI As New AdditionalInfo
    Dim CCGA As New GeneralArrangementCC

    Dim mCoating As CoatingType

    Public Sub New()
        ' Defaults are calculated connections, optimised circuits, one section, air off by dry
        ' bulb, fluid flow derived from the off temperature, a 50 kPa fluid pressure-drop limit
        ' and no glycol.
        ConnectionSizeSelect = PerformanceSetting.Calculate
        CircuitTypeSelect = PerformanceSetting.Optimise
        NoSections = 1
        AirSelectionMode = SelectionMode_Air.Dry_Bulb
        FluidSelectionMode = SelectionMode_Fluid.Fluid_Off
        FluidMaxPD = 50
        Me.Glycol = Glycol_Type.None
    End Sub

    Public Property Coating() As CoatingType Implements Combination.Coating
        Get
            Return mCoating
        End Get
        Set(ByVal value As CoatingType)
            mCoating = value
        End Set
    End Property

#Region " Weight Calculation "
    ''' <summary>
    ''' Adds fin, tube, plate and header weights from the face height counted in 31.75 mm fin sets.
    ''' Needs go() to have filled CC first.
    ''' </summary>
    Private Sub CalcualateWeight()
        Dim FinWeight As Double = 0
        Dim TubeWeight As Double = 0
        Dim PlateWeight As Double = 0
        Dim HeaderWeight As Double = 0

        Dim PlateHeight As Double = 0.03175
        Dim FinAlDensity As Double = 0.0275
        Dim FinThickAl As Double = 0.00014
        Dim NoFinSetor As Double
        Dim NoFinSetL As Double

        ' CInt rounds to whole fin sets, while NoFinSetL below keeps the fraction. Example: 804 /
        ' 31.75 is 25.32, so 25 sets.
        NoFinSetor = CInt(Me.ActualFaceHeight / 31.75)

        FinWeight = (Me.Width * Me.CC.Fins_Per_Inch) / 25.4 * (Me.CC.No_Of_Rows * FinAlDensity * NoFinSetor * PlateHeight) * FinThickAl * 2740 * 2 '(Precise Calc)

        If Me.Fin_Material = FinMat_CC.Copper_015_Rippled Or _
                  Me.Fin_Material = FinMat_CC.Copper_025_Rippled Or _
                  Me.Fin_Material = FinMat_CC.Copper_015_Louvre Or _
                  Me.Fin_Material = FinMat_CC.Copper_025_Louvre Then
            ' The copper factor takes precedence; the 6 FPI factor applies only to fins outside
            ' these copper types.
            FinWeight *= 3.25
        ElseIf Me.CC.Fins_Per_Inch = 6 Then
            FinWeight *= 1.66
        Else
            FinWeight *= 1
        End If

        Dim TubeWeightU As Double

        TubeWeightU = 0.00873 * 0.012 * 3.142
        NoFinSetL = Me.ActualFaceHeight / 31.75 '(Precise Calc)

        TubeWeight = NoFinSetL * Me.CC.No_Of_Rows * 2 * (Me.Width / 1000) * TubeWeightU * 8910

        PlateWeight = (Me.CC.No_Of_Rows * FinAlDensity * NoFinSetor * PlateHeight * 6 + 0.15 * ( _
         Me.Width / 1000) * 4) * 1.3 * 0.0016 * 7200

        HeaderWeight = NoFinSetor * PlateHeight * 4

        ' Rounded to a whole number by CInt even though Weight is a Double.
        Weight = CInt(FinWeight + TubeWeight + PlateWeight + HeaderWeight)

    End Sub
    Dim mWeight As Double

    ' Cost Calc Variables 
    Dim _PrimeCost As Double
#End Region

    Friend Property Weight() As Double
        Get
            Return mWeight
        End Get
        Set(ByVal value As Double)
            mWeight = value
        End Set
    End Property

    Dim mQt As Double

    Friend ReadOnly Property Qt() As Double
        Get
            ' Duty is held in kW, so Qt is in W. Example: a Duty of 24.7 gives 24700.
            Me.mQt = Duty * 1000
            Return mQt
        End Get
    End Property


    Friend ReadOnly Property Var4() As Double
        Get
            Return _PrimeCost
        End Get
    End Property

    Dim mBlockLab As Double

    Friend Property Var7() As Double
        Get
            Return mBlockLab
        End Get
        Set(ByVal value As Double)
            mBlockLab = value
        End Set
    End Property

    Dim mHPLab As Double
    Friend Property Var8() As Double
        Get
            Return mHPLab
        End Get
        Set(ByVal value As Double)
            mHPLab = value
        End Set
    End Property

    Dim mLeminar As Double

    Friend Property Var5() As Double
        Get
            Return mLeminar
        End Get
        Set(ByVal value As Double)
            mLeminar = value
        End Set
    End Property

    Dim mSPCMat As Double

    Friend Property Var6() As Double
        Get
            Return mSPCMat
        End Get
        Set(ByVal value As Double)
            mSPCMat = value
        End Set
    End Property

    Private mFinMaterialText As String
    ''' <summary>
    ''' Text used to define the fin material, used to select cost levels.
    ''' </summary>
    Friend Property FinMaterialText() As String
        Get
            Return mFinMaterialText
        End Get
        Set(ByVal value As String)
            mFinMaterialText = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the block, labour and casing costs, stores them in Var1 to Var8 and sets the UK
    ''' ex-works price. It reads FPI from the sizing results, so go() must have run.
    ''' </summary>
    Private Sub Costing(ByVal Casing_Material As CasingMat, ByVal DrainpanType As DrainpanType, ByVal Rows_HP As Integer, _
           ByVal BC As Double, ByVal LC As Double, ByVal SM As Double, ByVal Leminar As Double, ByVal SPC As Double, _
           ByVal BlockLab As Double, ByVal HeatpipeLab As Double) Implements Combination.Costing
        Dim Costs As New CombiCosting()
        Dim TubeCost As Double = 0
        Dim BendCost As Double = 0
        Dim BrazeCost As Double = 0
        Dim HeaderCost As Double = 0
        Dim BlygoldCost As Double = 0
        Dim HeresiteCost As Double = 0
        Dim ThermoCost As Double = 0
        Dim EndPlateCost As Double = 0
        Dim SidePlateCost As Double = 0
        Dim CSPCost As Double = 0
        Dim CoverPlateCost As Double = 0
        Dim DrainpanCost As Double = 0
        Dim BlockCost As Double = 0
        Dim CasingRows As Integer
        Dim CoilWidth As Long = Width
        Dim CoilTubesHigh As Integer = TubesHigh
        Dim CoilRows As Integer = NoRows
        Dim FPI As Integer = Cooling_Coil_Outputs.Fins_Per_Inch
        Dim CaseMat As CasingMat = Casing_Material
        Dim CaseDepth As Integer = 0
        Dim FinMaterial As FinMat

        ' Maps the fin variants onto the three cost materials. Anything unlisted, including None,
        ' is costed as aluminium.
        Select Case Fin_Material
            Case FinMat_CC.Aluminium_015_Louvre
                FinMaterial = FinMat.Aluminium
            Case FinMat_CC.Aluminium_015_Rippled
                FinMaterial = FinMat.Aluminium
            Case FinMat_CC.Aluminium_025_Louvre
                FinMaterial = FinMat.Aluminium
            Case FinMat_CC.Aluminium_025_Rippled
                FinMaterial = FinMat.Aluminium
            Case FinMat_CC.Aluminium_040_Rippled
                FinMaterial = FinMat.Aluminium
            Case FinMat_CC.Aluminium_Vinyl_Coated_015_louvre
                FinMaterial = FinMat.Vinyl
            Case FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled
                FinMaterial = FinMat.Vinyl
            Case FinMat_CC.Copper_015_Louvre
                FinMaterial = FinMat.Copper
            Case FinMat_CC.Copper_015_Rippled
                FinMaterial = FinMat.Copper
            Case FinMat_CC.Copper_025_Louvre
                FinMaterial = FinMat.Copper
            Case FinMat_CC.Copper_025_Rippled
                FinMaterial = FinMat.Copper
            Case Else
                FinMaterial = FinMat.Aluminium
        End Select

        ' Stored on both this object and the CC outputs.
        Drainpan_Type = DrainpanType
        CC.Drainpan_Type = DrainpanType

        Dim FinCost As Double = Costs.Fin_Costing(FPI, CoilRows, CoilTubesHigh, CoilWidth, FinMaterial)
        TubeCost = Costs.Tube_Costing(CoilWidth, CoilRows, CoilTubesHigh)
        BendCost = Costs.Bend_Costing(CoilRows, CoilTubesHigh)
        BrazeCost = Costs.Braze_Costing(CoilRows, CoilTubesHigh)
        HeaderCost = Costs.Header_Costing(Qt)

        ' At most one coating cost is added; Thermo_Guard applies to fins only.
        If Coating <> CoatingType.None Then
            If Coating = CoatingType.Blygold_Fins Or Coating = CoatingType.Blygold_Case Then
                BlygoldCost = Costs.Blygold_Costing(CoilRows, CoilTubesHigh, CoilWidth)
            ElseIf Coating = CoatingType.Heresite_Case Or Coating = CoatingType.Heresite_Fins Then
                HeresiteCost = Costs.HeresiteCosting()
            ElseIf Coating = CoatingType.Thermo_Guard_Fins Then
                ThermoCost = Costs.ThermoCosting()
            End If
        End If

        BlockCost = FinCost + HeaderCost + TubeCost + BendCost + BrazeCost + BlygoldCost + HeresiteCost + ThermoCost
        Var1 = BlockCost
        ' Var2 is 30% of the block cost, and its setter raises anything below 40 to 40. Example: a
        ' block cost of 100 gives 30, stored as 40.
        Var2 = Var1 * 0.3

        ' Casing rows are the coil rows, the heat-pipe rows on both sides and two more. Example: 4
        ' coil rows and 2 heat-pipe rows give 10.
        CasingRows = NoRows + 2 * Rows_HP + 2
        ' Depth starts at 185 for two casing rows and grows by 35 for each further row. Example:
        ' 10 casing rows gives 185 + 8 * 35 = 465.
        CaseDepth = 185 + (CasingRows - 2) * 35
        Depth_CC = CaseDepth

        EndPlateCost = Costs.End_Plate_Cost(CoilTubesHigh, CasingRows, CaseMat, CaseDepth)
        SidePlateCost = Costs.Side_Plate_Cost(CoilWidth, CasingRows, CaseMat, CaseDepth)
        CSPCost = Costs.CSP_Cost(CoilTubesHigh, CaseMat, CasingRows, CaseDepth)
        CoverPlateCost = Costs.Cover_Plate_Cost(CoilTubesHigh, CaseMat, CasingRows, CaseDepth)

        If Drainpan_Type <> Heatpipe_Library.DrainpanType.None Then
            If Drainpan_Type = Heatpipe_Library.DrainpanType.Perforated_Base_Galvanised_Sheet Or _
                Drainpan_Type = Heatpipe_Library.DrainpanType.Perforated_Base_Stainless_Sheet Then
                DrainpanCost = Costs.Perforated_Base_Cost(Drainpan_Type, Drainpan_Mat, CasingRows, CoilWidth, CaseDepth)
            Else
                DrainpanCost = Costs.Drainpan_Cost(Drainpan_Type, Drainpan_Mat, CasingRows, CoilWidth, CaseDepth)
            End If
            ' With a drain pan, one side plate is counted plus the pan; without one, two side
            ' plates are counted.
            Var3 = EndPlateCost * 2 + SidePlateCost + DrainpanCost + CoverPlateCost * 2 + CSPCost * No_Of_CSP
        Else
            Var3 = EndPlateCost * 2 + SidePlateCost * 2 + CoverPlateCost * 2 + CSPCost * No_Of_CSP
        End If

        Var5 = Leminar + BlockCost
        Var6 = SPC
        Var7 = BlockLab + Var2
        Var8 = HeatpipeLab
        ' Var5 to Var8 are stored but are not part of the prime cost.
        _PrimeCost = BC + SM + LC + Var1 + Var3 + Var2
        ' Overwrites any margin set beforehand, so the ex-works price always uses 50.
        Margin = 50
        Ex_Works_Price_UK = Costs.Ex_Works_Price_UK(Margin, BC, SM, LC, Var1, Var3, Var2, FinMaterial, Coating)
    End Sub

    Dim mNCSP As Integer
    Friend ReadOnly Property No_Of_CSP() As Integer
        Get
            ' Order matters: a width over 3000 gives 2 whatever the height, and the tube count is
            ' checked only for widths up to 1500.
            If Me.Width > 3000 Then
                mNCSP = 2
            ElseIf Me.Width > 1500 Then
                mNCSP = 1
            ElseIf Me.TubesHigh > 23 Then
                mNCSP = 1
            Else
                mNCSP = 0
            End If
            Return mNCSP
        End Get
    End Property

    Dim mMargin As Integer
    Friend Property Margin() As Integer
        Get
            Return mMargin
        End Get
        Set(ByVal value As Integer)
            mMargin = value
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

    Dim mDPType As DrainpanType
    Friend Property Drainpan_Type() As DrainpanType
        Get
            Return mDPType
        End Get
        Set(ByVal value As DrainpanType)
            mDPType = value
        End Set
    End Property

    Dim mDPMat As CasingMat
    Friend Property Drainpan_Mat() As CasingMat
        Get
            Return mDPMat
        End Get
        Set(ByVal value As CasingMat)
            mDPMat = value
        End Set
    End Property

    Dim mSMC As Double
    Friend Property Var3() As Double
        Get
            Return mSMC
        End Get
        Set(ByVal value As Double)
            mSMC = value
        End Set
    End Property

    Dim mBC As Double
    Friend Property Var1() As Double
        Get
            Return mBC
        End Get
        Set(ByVal value As Double)
            mBC = value
        End Set
    End Property

    Dim mLC As Double
    Friend Property Var2() As Double
        Get
            Return mLC
        End Get
        Set(ByVal value As Double)
            ' Floor of 40 on this cost line.
            If (value < 40) Then
                mLC = 40
            Else
                mLC = value
            End If

        End Set
    End Property

    Dim mDepth As Integer
    Friend Property Depth_CC() As Integer
        Get
            Return mDepth
        End Get
        Set(ByVal value As Integer)
            mDepth = value
        End Set
    End Property

    Dim mEWF As Double
    Friend Property Ex_Works_Price_Forign() As Double
        Get
            ' Recomputed on every read: converted, rounded to a whole number, then to a multiple
            ' of 100 by Round_100. A value given to the setter is overwritten on the next read.
            mEWF = CInt(Me.Ex_Works_Price_UK * Me.Exchange_Rate)
            Dim conv As New Conversion()
            mEWF = conv.Round_100(mEWF)
            conv = Nothing
            Return mEWF
        End Get
        Set(ByVal value As Double)
            mEWF = value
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

    Dim mCP As Double
    Private ReadOnly Property Air_CP() As Double
        Get
            mCP = mAir.heat_capacity_wet_bulb(BarometricPressure * 1000, AirOnDB, AirOnWB)
            Return mCP
        End Get
    End Property

    Dim mQi As Double
    Private ReadOnly Property Qi() As Double
        Get
            ' Sensible heat in W, from the fixed air density and the wet-bulb heat capacity at the
            ' entering state; Abs keeps it positive for heating or cooling. Example: 2 m3/s, 1.21
            ' kg/m3, 1020 J/kgK and 10 K give 24684 W.
            mQi = Math.Abs(AirVol * AirDensity * Air_CP * (AirOffDB - AirOnDB))
            Return mQi
        End Get
    End Property

    Dim mDuty As Double
    Friend Property Duty() As Double
        Get
            Return mDuty
        End Get
        Set(ByVal value As Double)
            mDuty = value
        End Set
    End Property

    Dim mASM As SelectionMode_Air
    Friend Property AirSelectionMode() As SelectionMode_Air
        Get
            Return mASM
        End Get
        Set(ByVal value As SelectionMode_Air)
            mASM = value
        End Set
    End Property

    Dim mCT As CoilType
    Friend Property Coil_Type() As CoilType
        Get
            Return mCT
        End Get
        Set(ByVal value As CoilType)
            mCT = value
        End Set
    End Property

    ''' <summary>
    ''' The air leaving the heat-pipe precool section becomes this coil's entering state.
    ''' </summary>
    Friend Sub Air_Off_Heatpipe_Precool(ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) Implements Combination.Air_Off_Heatpipe_Precool
        AirOnDB = Dry_Bulb
        AirOnWB = Wet_Bulb
    End Sub

    Friend Sub Air_Off_Cooling_Coill(ByVal Dry_Bulb As Double) Implements Combination.Air_Off_Cooling_Coill
        AirOffDB = Dry_Bulb
    End Sub

    ''' <summary>
    ''' Runs the sizing and copies the results to CC. If sizing stopped at the row limit, the values
    ''' copied are whatever the fields held when it stopped.
    ''' </summary>
    Friend Sub go() Implements Combination.go
        Coil_Sizing_Routine()

        CC.Cooling_Coil_Code = Coil_Code
        CC.Tubes_High = TubesHigh
        CC.No_Of_Rows = NoRows
        CC.Air_Pressure_Drop = AirPressDrop

        ' Water coils report one header size; refrigerant coils report separate inlet and outlet
        ' sizes.
        If Coil_Type = CoilType.Water Then
            Select Case ConnectionSize
                Case ConnSize._15mm
                    CC.Connection_Size = "15mm"
                Case ConnSize._22mm
                    CC.Connection_Size = "22mm"
                Case ConnSize._Three_Quater_Inch
                    CC.Connection_Size = "¾ inch"
                Case ConnSize._1_Inch
                    CC.Connection_Size = "1 inch"
                Case ConnSize._1_Quater_Inch
                    CC.Connection_Size = "1¼ inch"
                Case ConnSize._1_Half_Inch
                    CC.Connection_Size = "1½ inch"
                Case ConnSize._2_Inch
                    CC.Connection_Size = "2 inch"
                Case ConnSize._2_Half_Inch
                    CC.Connection_Size = "2½ inch"
                Case ConnSize._3_Inch
                    CC.Connection_Size = "3 inch"
            End Select
        Else
            CC.Inlet_Connection_Size = InletConnectionSize
            CC.Outlet_Connection_Size = OutletConnectionSize
        End If

        CC.Fluid_Flow_Rate = Fluid_Flow_Rate
        CC.Fluid_Pressure_Drop = ActualFluidPD
        CC.Duty = Duty
        CC.No_Of_Rows = NoRows
        CC.Fins_Per_Inch = FinDensity
        CC.Tubes_High = TubesHigh
        CC.Moisture_Carryover = MoistCarry
        CC.No_Sets_Connections = NoSetConnections

        ' Must follow the copies above, because the weight reads rows and FPI from CC.
        CalcualateWeight()
    End Sub

    Friend ReadOnly Property Cooling_Coil_Outputs() As CoolingCoil
        Get
            Return CC
        End Get
    End Property

    Friend ReadOnly Property Additional_Information() As AdditionalInfo
        Get
            Return AI
        End Get
    End Property

    Friend ReadOnly Property General_Arrangement() As GeneralArrangementCC
        Get
            Return CCGA
        End Get
    End Property

    Friend Sub Fluid_Side_Data(ByVal Inlet_Water_Temp As Double, ByVal Outlet_Water_Temp As Double) Implements Combination.Fluid_Side_Data
        FluidTempOn = Inlet_Water_Temp
        FluidTempOff = Outlet_Water_Temp
        ' Needs FluidTempOn set first, because properties are taken at the entering fluid
        ' temperature.
        EnteringFluidProperties()
        Coil_Type = CoilType.Water
        CC.Inlet_Water_Temp = Inlet_Water_Temp
        CC.Outlet_Water_Temp = Outlet_Water_Temp
    End Sub

    ''' <summary>
    ''' Refrigerant input has no off temperature; FluidTempOn carries the refrigerant temperature.
    ''' </summary>
    Friend Sub Fluid_Side_Data(ByVal Evaporating_Temperture As Double, ByVal Tube_Type As Tube, ByVal RefType As Ref_Type) Implements Combination.Fluid_Side_Data
        FluidTempOn = Evaporating_Temperture
        Me.Tube_Type = Tube_Type
        Refrigerant_Type = RefType
        Coil_Type = CoilType.Referigerant
        CC.Evaporating_Temp = Evaporating_Temperture
        CC.Tube_Type = Tube_Type
    End Sub

#Region "Reheat Before Cooling Coil Mode"
    Dim mAirOffPreHP As Double
#End Region

#Region "Nomenclature"
    '__________________________________________________________________
    '
    'Nomenclature:
    'Symbol     Definition                                 Units
    '__________________________________________________________________
    'Ao(Dry) - the air side area to achieve air outlet temp (for dry coil only) m2
    'Ao(Wet) -                     to achieve air outlet enthalpy "       " m2
    'Ao          the total area required                             m2
    'Aact        the actual area available                           m2
    'acp         = term defined on hs diagram
    'A1          defined on Hs Diagram
    'Cair        thermal capacity of the air                         W/K
    'Cfluid        " "      " "        " " fluid                    W/K
    'ClRatio    ratio between fluid capacity and air capacity       -
    'Cr          ratio between fluid capacity and total air capacty  -
    'Ct          is a term used to group variables together          -
    'CL          Coil Length                                         m
    'CP          Specific Heat capacity of the air                   J/kgK
    'CPliq       "        " "      "    " "  of the Liquid          J/kgK
    'CPvap       "        " "      "    " "  of the Vapour          J/kgK
    'Di          inside diameter of the tubes                        m
    'Do          outside diameter of the tubes                       m
    'DPair       drop across the coil for dry air                    Pa
    '            specified in the HeatPipe Specification sheet
    'DPair(blcosts)  drop across the coil for dry air               Pa
    '            to asses the economics of the coil
    'DPLiq       the ressistance per tube to refrigerant flow        Pa
    'DPref       the drop across the coil                            Pa
    'DPstat      Static pressure drop Pa
    'EXref       the internal area available for heat transfer of    m2
    'E           term w/mK used in calculation of K in HP routine
    'EFFdesign   the gradient of the line on a HS diagram            -
    'EFFactual   the actual efficiency achieved in HP vbroutine      -
    'EFFdesignwet    " gradient "    "  "  "  moisture process      - "
    'EFFactualwet    "actual efficiency "   "  " moisture process     -
    ':
    'Ea          Surface area per meter of tube metre2               -
    'f1          The proportion of the fin area that is fin          -
    'fin         use Ff for fin area only
    'f           proportion of total entering air that fluid wetted 0<f<1
    'FPI         the number of fins per inch                         1/m
    'h           the total heat transfer from the refrigerant toair  W
    'hai         Internal heat transfer coefficient of air           W/m2K
    'hao         external "          "            "                   W/m2K
    'href        the refrigerant film coefficient                    W/m2K
    'ha1         enthalpy defined by the air off maximum wetness     J/kg
    'ha2            " on the saturated surface temp of the tubes    J/kg
    'haa        air enthalpy that is in contact with the wet surface J/kg
    'haiS       saturated air film enthalpy                         J/kg
    'hfg1        latent heat of vaporisation evaluated at h1        J/kg
    'Hs1        Definded by intersection on the HS diagram         J/kg
    'i           a counter used in NTU calulations                   -
    'K           heat transfer coefficient                           W/m2K
    'Kfin       used to assist calculation of fin efficiency nf     1/m
    'k           Thermal conductivity                                W/mk
    'kref       thermal conductivity of the refrigerant             W/mK
    'L           the loading on a HS diagram                         J/kgK
    'lamda      a coefficent used in Fin equation                     1/m
    'm           the index of the power term in the equation         -
    'm2          the index or the power tequin in the Pat drop eqn
    'm(ohp)      the exhaust air mass flow rate (only in HP prog)    kg/s
    'N           The number of heat transfer cefficients considered a counter for K Ka Kb Kc terms
    'nf          Fin efficiency                                      -
    'np          Surface efficiency                                  -
    'NR          the number if rows                                  -
    'NTU         Number of heat transfer units                       -
    'NTUact      Actual NTU achieved                                 -
    'NTUdes      Required NTU                                        -
    'Pr          Prandl No                                           -
    'RF          proportion of total area that is fin ared             -
    'Rt          total resistance to heat transfer based on external 1/K
    '            area.
    'Qi          the heat transfer based on the maximum possible m/
    '            heat transfer  assuming dry heat transfer.
    'QC          the heat lost for the exhaust m/c specified in the HeatPipe Specification sheet
    'QH          the heat transfer for the reheat coiul              W
    'Re          Reynold No                                          -
    'RoH         the density of the refrigerant                      kg/m3
    'RoL         the density of the working liquid                   kgm3
    'Ro          external resistance of the air to heat transfer     K/W
    'RI          internal resistance "     " "    "   "     "        K/W
    'RiH         internal surface resistance of refregerant          K/W
    'RoL         internal surface resistance of working liquid       K/W
    'Ri          resistance referred to total surface                K/W
    'RF          fin resistance                                      K/W
    'Rtot        total resistance                                    K/W
    'SA          external fin surface area per m2 depth             &m2
    'Se          Spacing between the tubes                         the same units as metres
    'SL          "        " rows of tubes                           "     "
    'SR          Radial spacing between fins                           "
    'Sv          Spacing between the vanes                             "
    ':
    'SW          Spacing azimuth angle between the vane axis vanes     "
    't1          temperature of the air on the surface of of           oC
    'the liquid
    't2          Surface Tempertaure of the tubes , if all liquid      oC
    'is at criticall temp as when an HP is in full
    'evaporation mode
    't3          Mean film temp of the tubes                           oC
    't4          Mean Fin film temperature                             oC
    'T0          Temperture of the refregrant (Ro) - Ri                oC
    'ta          The temperatue of the air in oC and suffix
    'ta1
    'ta2         in for wet process the two different mass flows ofoC
    'tb
    'tb1
    'tb2          air tds on the surface
    't5          mean working liquid temperature                       oC
    'Uact        actual Coefficent achieved of the coil                W/m2
    'UN          used to calculate NTU                                 W/m2K
    'U1          defined by the HS lines used for the NTU
    'calculation
    'V           velocity of the air in the tube                       m/s
    'VC          Volume of the air reciculated to the lower level      m3/s
    'Va          Air flow rate                                         kg/s
    'XSA         Cross Sectional area                                  m2
    'XSAT        percentage cross sectional area of the tubes         &&&
    'Z           Effective Height of the coil                          m
    '
    '___________________________________________________________________________
    '
    'Subscripts:
    '
    'Subscript       Meaning
    '
    'a               air
    'blcosts         Backlengr coils used for the calculation of
    '                air off temperature when implementking a BCR
    '                in the backllength routine
    'cr              Critical
    'cf              condensing fluid
    'e               evaporatiing fluid
    'F               fin
    'fglt            flugold coated fins
    'hp              heatpipe
    'l               liquid or inlet
    'o               outlet or outside
    's               surafce or saturated state
    'v               vapour or vertical
    'vin             vinyl coated fins
    'w               wall
    'wall            of the wall
    '_________________________________________________________________
    '
#End Region

    Dim mFFR As Double
    Friend Property Fluid_Flow_Rate() As Double
        Get
            Return mFFR
        End Get
        Set(ByVal value As Double)
            mFFR = value
        End Set
    End Property

    Private Sub EnteringFluidProperties()

        ' Glycol properties apply only when a percentage is set. A zero percentage gives water
        ' properties whatever Glycol says.
        If Me.Glycol = Glycol_Type.EGS Then
            If Me.Glycolpc <> 0 Then
                Dim gc As New Glycol
                FluidDensity = gc.Density_EGS(FluidTempOn, Glycolpc)
                FluidViscosity = gc.Viscosity_EGS(FluidTempOn, Glycolpc)
                FluidHeatCapacity = gc.SpecificHeat_EGS(FluidTempOn, Glycolpc) * 1000
                FluidConductivity = gc.ThermalConductivity_EGS(FluidTempOn, Glycolpc)
            End If
        End If

        If Me.Glycol = Glycol_Type.PGS Then

            If Me.Glycolpc <> 0 Then
                Dim gc As New Glycol
                FluidDensity = gc.Density_PGS(FluidTempOn, Glycolpc)
                FluidViscosity = gc.Viscosity_PGS(FluidTempOn, Glycolpc)
                FluidHeatCapacity = gc.SpecificHeat_PGS(FluidTempOn, Glycolpc) * 1000
                FluidConductivity = gc.ThermalConductivity_PGS(FluidTempOn, Glycolpc)
            End If
        End If

        If Glycolpc = 0 Then
            Dim wc As New Water

            FluidDensity = wc.water_density(FluidTempOn)
            ' Viscosity is kept so that FluidViscosity * 0.001 is the value the Reynolds and
            ' Prandtl formulas need.
            FluidViscosity = wc.dynamic_viscosity(FluidTempOn) * 1000
            FluidHeatCapacity = wc.heat_capacity(FluidTempOn)
            FluidConductivity = wc.conductivity(FluidTempOn)
        End If

    End Sub

    Dim mActualFaceVelocity As Double
    Friend ReadOnly Property ActualFaceVelocity() As Double
        Get
            mActualFaceVelocity = Me.AirVol / Me.ActualFaceArea
            Return mActualFaceVelocity
        End Get
    End Property

    Dim mAT As ApplicationType
    Friend Property Application_Type() As ApplicationType
        Get
            Return mAT
        End Get
        Set(ByVal value As ApplicationType)
            mAT = value
            ' Setting the application type always resets the tube to 12mm, which also recalculates
            ' the tube geometry and Vmax. Tube_Diameter must be set afterwards to use 16mm.
            Tube_Diameter = TubeDia.Tube_Dia_12mm
        End Set
    End Property

    Dim mActualFaceArea As Double
    Friend ReadOnly Property ActualFaceArea() As Double
        Get
            mActualFaceArea = (Me.ActualFaceHeight / 1000) * (Me.Width / 1000)
            Return mActualFaceArea
        End Get
    End Property

    Dim mActualFaceHeight As Integer
    Friend ReadOnly Property ActualFaceHeight() As Integer
        Get
            ' Finned height in mm rebuilt from whole tubes, truncated to a whole millimetre, then
            ' 4 mm added. Example: 21 tubes at 38.1 mm is 800.1, giving 804.
            mActualFaceHeight = CInt(Int(Me.TubesHigh * (Me.TubePitch * 1000)) + 4)
            Return mActualFaceHeight
        End Get
    End Property

    Friend Sub Cooling_Coil_Properties(ByVal Finned_Height_mm As Long, ByVal Finned_Width_mm As Long, _
           ByVal Air_Flow_Rate As Double, ByVal Fin_Material As FinMat_CC, ByVal Tube_Dia As TubeDia) Implements Combination.Cooling_Coil_Properties

        Height = Finned_Height_mm
        Width = Finned_Width_mm
        AirVol = Air_Flow_Rate
        Me.Fin_Material = Fin_Material
        ' Must stay after Height, Width and AirVol, because the Tube_Diameter setter computes Vmax
        ' from them.
        Tube_Diameter = Tube_Dia
    End Sub

    Dim mTubeDia As TubeDia
    Friend Property Tube_Diameter() As TubeDia
        Get
            Return mTubeDia
        End Get
        Set(ByVal value As TubeDia)
            mTubeDia = value

            If mTubeDia = TubeDia.Tube_Dia_12mm Then
                TubeOD = 12.3 / 1000
                TubeID = 11.5 / 1000
                RowPitch = 33 / 1000
                TubePitch = 38.1 / 1000
                ' Vmax is worked out here from the current face velocity and is not refreshed
                ' later, so AirVol, Width and Height must already be set. TubePitch, set on the
                ' line above, feeds TubesHigh and hence the face velocity. Example: 21 tubes over
                ' 1.5 m gives 1.206 m2, so 2 m3/s is 1.66 m/s and Vmax is 2.45.
                Vmax = Me.ActualFaceVelocity * 1.48
            Else
                TubeOD = 16.2 / 1000
                TubeID = 15.4 / 1000
                RowPitch = 35 / 1000
                TubePitch = 40.48 / 1000
                Vmax = Me.ActualFaceVelocity * 1.67
            End If

        End Set
    End Property


#Region "Calculations For The Water Temp Side Of The Tube"

    Friend Sub WaterSideResistance()
        Dim Reynolds As Double
        Dim PrandlNo As Double
        Dim Nu As Double

        ' FluidViscosity is held scaled by 1000, hence the 0.001.
        Reynolds = FluidDensity * TubeVelocity * TubeID / (FluidViscosity * 0.001)
        PrandlNo = (FluidViscosity / 1000) * FluidHeatCapacity / FluidConductivity

        'Calculate Wall Film Coefficent
        If Reynolds < 2100 Then
            ' Laminar flow uses a constant Nusselt number.
            Nu = 4.36
        End If

        If Reynolds >= 2100 And Reynolds <= 10000 Then
            ' Straight-line blend from the laminar value at Re 2100 to the turbulent correlation
            ' at Re 10000, so Nu is continuous at both ends. Example: Re 6050 lies halfway between
            ' the two.
            Nu = (Reynolds - 2100) / (10000 - 2100) * ((0.023 * 10000 ^ 0.8 * PrandlNo ^ 0.33) - 4.36) + 4.36
        End If

        If Reynolds > 10000 Then
            Nu = 0.023 * Reynolds ^ 0.8 * PrandlNo ^ 0.33
        End If

        WaterSide_hi = Nu * FluidConductivity / TubeID

        ' Multiplied by the external-to-internal area ratio so the resistance is referred to the
        ' external surface, like the air side. ExternalSurfaceArea must have run first.
        WaterSide_Ri = (1 / WaterSide_hi) * Me.SurfaceRatio
    End Sub
#End Region

#Region "Calculations for the Air Tunnelling through the Grove in the Tubes"
    ''' <summary>
    ''' Results are left in AirSideReynolds, AirSide_ho and AirSide_Ro, taken from the entering air
    ''' state and Vmax.
    ''' </summary>
    Friend Function AirSideResistance() As Double
        Dim Air As New Air
        Dim Reynolds As Double
        AirSideReynolds = AirDensity * Vmax * TubeOD / Air.air_dynamic_viscosity(AirOnDB)
        Dim PrandlNo As Double = Air.air_dynamic_viscosity(AirOnDB) * _
                                Air.heat_capacity_wet_bulb(BarometricPressure * 1000, AirOnDB, AirOnWB) / Air.air_conductivity(AirOnDB)
        Dim Nu As Double

        'Reynolds No
        'Calculate Wall Film Coefficent
        If Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then
            If Fin_Material = FinMat_CC.Aluminium_015_Rippled Or Fin_Material = FinMat_CC.Aluminium_025_Rippled Or _
            Fin_Material = FinMat_CC.Aluminium_040_Rippled Or Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or _
            Fin_Material = FinMat_CC.Copper_015_Rippled Or Fin_Material = FinMat_CC.Copper_025_Rippled Then
                Nu = 0.47 * AirSideReynolds ^ 0.53 * PrandlNo ^ 0.33
            End If

            If Fin_Material = FinMat_CC.Aluminium_015_Louvre Or Fin_Material = FinMat_CC.Aluminium_025_Louvre _
            Or Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Or Fin_Material = FinMat_CC.Copper_015_Louvre _
            Or Fin_Material = FinMat_CC.Copper_025_Louvre Then
                Nu = 0.83 * AirSideReynolds ^ 0.53 * PrandlNo ^ 0.33
            End If
            ' A fixed density of 0 means bare tubes and overrides the finned correlation chosen
            ' above.
            If Me.FinDensitySelect = PerformanceSetting.Fixed Then
                If Me.FinDensity = 0 Then
                    Nu = 0.39 * AirSideReynolds ^ 0.53 * PrandlNo ^ 0.33
                End If
            End If
        End If

        If Me.Tube_Diameter = TubeDia.Tube_Dia_16mm Then
            If Fin_Material = FinMat_CC.Aluminium_015_Rippled Or Fin_Material = FinMat_CC.Aluminium_025_Rippled Or _
            Fin_Material = FinMat_CC.Aluminium_040_Rippled Or Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or _
            Fin_Material = FinMat_CC.Copper_015_Rippled Or Fin_Material = FinMat_CC.Copper_025_Rippled Then
                Nu = 0.6 * AirSideReynolds ^ 0.53 * PrandlNo ^ 0.33
            End If

            If Me.FinDensitySelect = PerformanceSetting.Fixed Then
                If Me.FinDensity = 0 Then
                    Nu = 0.42 * AirSideReynolds ^ 0.53 * PrandlNo ^ 0.33
                End If
            End If
        End If

        AirSide_ho = Nu * Air.air_conductivity(AirOnDB) / TubeOD

        AirSide_Ro = 1 / AirSide_ho
        AirSideResistance = Reynolds
    End Function
#End Region

    Dim mFinMaterial As FinMat_CC
    Friend Property Fin_Material() As FinMat_CC
        Get
            Return mFinMaterial
        End Get
        Set(ByVal value As FinMat_CC)
            mFinMaterial = value
        End Set
    End Property

    Dim _loaded As Boolean
    Friend Property Loaded() As Boolean
        Get
            Return _loaded
        End Get
        Set(ByVal value As Boolean)
            _loaded = value
        End Set
    End Property

#Region "the c coil sizing routine"
    ''' <summary>
    ''' Searches rows and fin density until the dry effectiveness beats the design value, then
    ''' checks for a wet coil and builds the code, air pressure drop and connections. Rows go 1, 2,
    ''' 3, 4, then 6, 8 up to 16. At 16 rows it sets CalculationEndFlag and stops.
    ''' </summary>
    Friend Sub Coil_Sizing_Routine()
        Dim Air As New Air
        Dim Water As New Water

        Dim Counter As Single
        Counter = 0

        NoRows = 1
        EFFactual = 0

        'Define Fin Thickness
        If Fin_Material = FinMat_CC.Aluminium_015_Rippled Or Fin_Material = FinMat_CC.Aluminium_015_Louvre Then
            Tf = 0.00015
        End If
        If Fin_Material = FinMat_CC.Aluminium_025_Rippled Or Fin_Material = FinMat_CC.Aluminium_025_Louvre Then
            Tf = 0.00025
        End If
        If Fin_Material = FinMat_CC.Aluminium_040_Rippled Then
            Tf = 0.0004
        End If
        If Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then
            Tf = 0.00015
        End If
        If Fin_Material = FinMat_CC.Copper_015_Rippled Or Fin_Material = FinMat_CC.Copper_015_Louvre Then
            Tf = 0.00015
        End If
        If Fin_Material = FinMat_CC.Copper_025_Rippled Or Fin_Material = FinMat_CC.Copper_025_Louvre Then
            Tf = 0.00025
        End If
        If Fin_Material = FinMat_CC.None Then
            Tf = 0
        End If

        ' Duty in kW from the sensible air load.
        Me.Duty = Qi / 1000 ' Modified for v1.1 error-631

        If Coil_Type = CoilType.Water Then
            If Me.FluidSelectionMode = SelectionMode_Fluid.Fluid_Off Then
                ' Example: 24684 W over a 5 K fluid change at 4190 J/kgK gives 1.18 kg/s, about
                ' 1.18 l/s at 1000 kg/m3.
                Me.FluidMassFlowRate = Qi / Math.Abs((FluidTempOn - FluidTempOff) * FluidHeatCapacity)
                'm/s
                Me.Fluid_Flow_Rate = Me.FluidMassFlowRate / FluidDensity * 1000
            End If

        Else
            Ref.RefrigerantProperties(Refrigerant_Type, FluidTempOn)
            Ref.RefrigTemperature = FluidTempOn
            ' The effective temperature is moved 0.25 K towards the air temperature.
            If FluidTempOn > AirOnDB Then
                Ref.RefrigTemperatureEffective = FluidTempOn - 0.25
            Else
                Ref.RefrigTemperatureEffective = FluidTempOn + 0.25
            End If

            Me.FluidMassFlowRate = Me.Duty / Ref.RefrigLatentHeat
            ' Fixed liquid density and viscosity: one set for refrigerant hotter than the air, one
            ' for colder.
            If AirOnDB < Me.FluidTempOn Then
                Me.FluidDensity = 1128.4
                Me.FluidViscosity = 0.1363
            Else
                Me.FluidDensity = 1264.6
                Me.FluidViscosity = 0.19905
            End If

            Me.Fluid_Flow_Rate = Me.FluidMassFlowRate / FluidDensity * 1000
        End If

        'Calculate Air Thermal Capacity
        AirMassFlowRate = AirDensity * AirVol
        AirCp = Air.heat_capacity_wet_bulb(BarometricPressure * 1000, AirOnDB, AirOnWB)
        Cair = AirMassFlowRate * AirCp

        ' Calculate the Fluid Thermal Capacity
        'Kg/s
        Cfluid = FluidMassFlowRate * Water.heat_capacity(FluidTempOn)

        ' Calculate the Thermal Capacity Rati
        If Cair <= Cfluid Then
            ' Cr is always the smaller capacity over the larger, so 0 < Cr <= 1.
            Cr = Cair / Cfluid
        Else
            Cr = Cfluid / Cair
        End If

        'Calculate the gradient of the design HSdiagram line
        If Coil_Type = CoilType.Water Then
            'ON HS Diagramm (Figure 18 CO-33-08)
            If Cair <= Cfluid Then
                ' When air is the smaller capacity this reduces to (AirOnDB - AirOffDB) / (AirOnDB
                ' - FluidTempOn). Example: air 28 to 18 with fluid on at 6 gives 10 / 22 = 0.455.
                EFFdesign = ((Cair * (AirOnDB - AirOffDB)) / Cair / (AirOnDB - FluidTempOn))
            Else
                EFFdesign = ((Cair * (AirOnDB - AirOffDB)) / Cfluid / (AirOnDB - FluidTempOn))
            End If

            FillCircuitArray()
        Else
            ' Refrigerant is treated as infinite capacity, so the air-side form is always used.
            EFFdesign = ((Cair * (AirOnDB - AirOffDB)) / Cair / (AirOnDB - FluidTempOn))
            FillCircuitArrayRef()
        End If

        ' Calculate the Air Side Thermal Resistance
        AirSideResistance()
        '1.1 the variable Coil Length (Z) is calculated from the number of fins required (Nf)

        'SA in m2 area external of the fin per metre depth of coil
        'Finned Width in m
        'L in m
        'Z in m
        'Nf no fins per m2 external surface
        'SA=(L-(Nf*Tf))*Z*3.14*Do+2*Nf*Z*(Ro*Se-0.785*(Do+2*Tf)^2)

        'Choice of Solving for FPI or LOL
        'Based on the chart in technical note 2001-03
        If Me.FinDensitySelect <> PerformanceSetting.Fixed Then
            ' Starting value. The loop adds 2 before the first evaluation, so outside Maxium mode
            ' 6 is the first density tried (8 for vinyl fins).
            Me.FinDensity = 4
        End If

        If Me.FinDensitySelect = PerformanceSetting.Maxium Then
            If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Then
                Me.FinDensity = 6
            End If

            If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then
                Me.FinDensity = 6
            End If
        End If

        If Me.FinDensitySelect = PerformanceSetting.Optimise Then
            If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or _
                Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then

                Me.FinDensity = 6
            End If
        End If

        'Max Limit on the Number of FPI allowed
        'This is the point at which there is greater than 2% moisture carry
        If FluidTempOn > AirOnDB Then
            ' The limit is 14 FPI when the fluid is hotter than the air and 12 when colder. Equal
            ' temperatures leave MaxFinDensity unchanged.
            MaxFinDensity = 14
        End If
        If FluidTempOn < AirOnDB Then
            MaxFinDensity = 12
        End If

        If Me.FinDensitySelect = PerformanceSetting.Maxium Then
            ' In Maxium mode the limit equals the starting density, so every pass exceeds it and
            ' steps up the rows, with the density reset to 8.
            MaxFinDensity = Me.FinDensity
        End If

        If Coil_Type = CoilType.Water Then
            If CircuitTypeSelect = PerformanceSetting.Optimise Then
                CalcCircuitType()
            End If
        Else
            If CircuitTypeSelect = PerformanceSetting.Optimise Then
                CalcRefrigCircuitType()
            End If
        End If

        If CircuitTypeSelect = PerformanceSetting.Fixed Then
            If CircuitType = "1B" Then
                NoCircuits = 1
            End If
            If CircuitType = "2B" Then
                NoCircuits = 2
            End If
            If CircuitType = "H" Then
                NoCircuits = TubesHigh / 2
            End If
            If CircuitType = "P" Then
                NoCircuits = TubesHigh * 0.666666667
            End If
            If CircuitType = "F" Then
                NoCircuits = TubesHigh
            End If
            If CircuitType = "Q" Then
                NoCircuits = TubesHigh * 1.5
            End If
            If CircuitType = "D" Then
                NoCircuits = TubesHigh * 2
            End If
            TubeVelocity = Me.Fluid_Flow_Rate / (NoCircuits * Me.TubeXSA * 1000)
            ' EFFactual is still 0 here, so unless EFFdesign is negative the test at Line54 sends
            ' control on to Line53.
            GoTo Line54
        End If

Line53:

        If Not Me.FinDensitySelect = PerformanceSetting.Fixed Then
            Me.FinDensity += 2
        End If

        'Check for Minimum Counter Value Exceeded (Lower Limit of Loop)
        'Sets min Fin Density
        Counter = Counter + 1

        ' With a fixed density, only the first pass stays on one row; every later pass adds rows.
        If FinDensity > MaxFinDensity Or (Me.FinDensitySelect = PerformanceSetting.Fixed And Counter <> 1) Then
            'Max Limit for the Number of Rows Allowed. Limit becomes number of FPI
            If Me.NoRows = 16 And Me.AirSelectionMode = SelectionMode_Air.Dry_Bulb Then
                Me.CalculationEndFlag = True
                Exit Sub
            End If

            If Me.NoRows = 16 And Me.AirSelectionMode = SelectionMode_Air.Duty Then
                AirOnDewpoint = Air.t_dew_point(Me.BarometricPressure * 1000, AirOnDB, AirOnWB)
                Me.CalculationEndFlag = True
                Exit Sub
            End If

            'Increase NoRows
            If NoRows < 4 Then
                ' Rows rise by one up to 4, then by two. The circuit type is chosen again for the
                ' new row count.
                NoRows = NoRows + 1
                If Coil_Type = CoilType.Water Then
                    If Me.CircuitTypeSelect = PerformanceSetting.Optimise Then
                        CalcCircuitType()
                    End If
                Else
                    If Me.CircuitTypeSelect = PerformanceSetting.Optimise Then
                        CalcRefrigCircuitType()
                    End If
                End If
            Else
                NoRows = NoRows + 2
                If Coil_Type = CoilType.Water Then
                    If Me.CircuitTypeSelect = PerformanceSetting.Optimise Then
                        CalcCircuitType()
                    End If
                Else
                    If Me.CircuitTypeSelect = PerformanceSetting.Optimise Then
                        CalcRefrigCircuitType()
                    End If
                End If
            End If


            If Not Me.FinDensitySelect = PerformanceSetting.Fixed Then
                ' After a row step the density restarts at 8 and is evaluated at 8 before the next
                ' increment.
                FinDensity = 8
            End If

            If Me.FinDensitySelect = PerformanceSetting.Maxium Then
                If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Then
                    Me.FinDensity = 8
                End If

                If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then
                    Me.FinDensity = 8
                End If
            End If

            If Me.FinDensitySelect = PerformanceSetting.Optimise Then
                If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or _
                    Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then

                    Me.FinDensity = 8
                End If
            End If


        End If

        'Analytical Calculation for the Coil Length if the whole tube length
        'is used
        'Phase change is assumed to start from the inlet conditions
        'This assumption is conservative but greatly simplifies the approach.
        'Assume All the fin length is available for heat transfer
        'SA in m2 area external of the fin per metre depth of coil
        'Finned Width in m
        'L in m
        'Z in m
        'Nf no fins per m2 external surface
        'SA=(L-(Nf*Tf))*Z*3.14*Do+2*Nf*Z*(Ro*Se-0.785*(Do+2*Tf)^2)
        'Fin resistance calculated to establish the length of the coil when
        'phase change occurs
        FinResistanceCalc()
        'Now we account for the reduction in fin length caused by the tube.
        'There is a reduction effect in Fin Length
        'Also we need to establish what is left after phase change
        InternalSurfaceArea()
        ExternalSurfaceArea()
        'Calculate the height of the unpopulated zone from the relational equation between air temperture difference and the liquid vapour temperture difference
        '1.2.5 the Surface Resistance (Ri) is found by calcuting the surface area (SR)

        If Coil_Type = CoilType.Water Then
            WaterSideResistance()
            Rt = AirSide_Ro + WaterSide_Ri + FinResistance
            'Calculate Actual Efficiency Assuming Dry Operation=EFFactual
            'Calculate Actual Cr=Cr
            'Calculate the actual NTU Achieved in the Heatpipe by the calculation NTUact
            'Calculate the uncorrected efficency from the equation suggested by incropera
            NTU_Calculation()
        Else
            RefrigSideResistance()
            Rt = AirSide_Ro + RefrigSide_Ri + FinResistance
            Dim NTu As Double
            ' Phase change means a capacity ratio of 0, so effectiveness is 1 - exp(-NTU). The
            ' area carries an extra 10% margin.
            NTu = (1 / Rt) * Me.ExtArea * Me.NoRows / Cair / (Me.SurfaceMargin * 1.1)
            EFFactual = 1 - Math.Pow(Math.E, -NTu)
        End If


Line54:

        ' Fins or rows keep being added until the achievable effectiveness beats the design
        ' effectiveness.
        If EFFdesign >= EFFactual Then
            GoTo Line53
        End If

        ' Example: 0.50 achieved against 0.455 required gives 1.10.
        DutyMargin = EFFactual / EFFdesign

        'Check to see if we are in wet coil mode

        If DryAirFlag = 0 And FluidTempOn < AirOnDB Then
            AirOnDewpoint = Air.t_dew_point(Me.BarometricPressure * 1000, AirOnDB, AirOnWB)
            AirOffWB = Air.t_wet_bulb(Me.BarometricPressure * 1000, AirOffDB, AirOnDewpoint)
        End If

        SHR = 100
        MoistCarry = ""


        If FluidTempOn < AirOnDB And DryAirFlag = 0 Then

            ' Steps the surface temperature up by 0.2 K until the air-to-surface and
            ' surface-to-fluid drops balance through the resistances. The coil counts as wet only
            ' if that surface is more than 0.5 K below the dew point.
            Tsurfl = FluidTempOn + 0.1

            'lowest temp of the airtemp its >= moisture removal
            Do While AirOffDB - Tsurfl > (Tsurfl - FluidTempOn) * AirSide_Ro / (FinResistance + If(Coil_Type = CoilType.Water, WaterSide_Ri, RefrigSide_Ri))
                Tsurfl = Tsurfl + 0.2
            Loop

            AirOnDewpoint = Air.t_dew_point(Me.BarometricPressure * 1000, AirOnDB, AirOnWB)


            If Tsurfl + 0.5 < AirOnDewpoint Then
                'wet coil

                WetSelectionGo()

            End If
        End If

        'This sub calculates the coil code
        DefineCoilCode()

        'Calculated the expected Pressure drop across the coil based on the airflow over the calculated number of rows of tubes.
        'If the PD is significantly above a typical coil i.e 120 then the coil length can be doubled or a coil of large tube diameter
        AirSidePD()

        'Generally selecting a coil with a longer length of larger diameter of tube will result in a superior unit to one which is relatively small
        'However for dehumidifying corils when there are not fins the are tubes and end plates running in the air flow and there, the resistance to
        '(air resistance) fluid flow will reduce with larger diameter coils.
        If SHR < 100 Then
            ' Wet coils get 1.5 times the air pressure drop. The eliminator figure takes the same
            ' increase, so the difference between the two is kept.
            AirPressDropElim = AirPressDropElim - AirPressDrop + AirPressDrop * 1.5
            AirPressDrop = AirPressDrop * 1.5
        End If

        ' Connections are sized only when the circuit type is optimised.
        If CircuitTypeSelect = PerformanceSetting.Optimise Then
            If Coil_Type = CoilType.Water Then
                ConnectionSizeCalculate()
            Else
                RefrigConnectionSizeCalculate()
            End If
        End If

    End Sub

    Sub RefrigSideResistance()
        Dim RefrigSide_hi As Double
        If Tube_Type = Tube.Plain_Tube Then
            RefrigSide_hi = 4000
        Else
            RefrigSide_hi = 6000
        End If

        RefrigSide_Ri = (1 / RefrigSide_hi) * Me.SurfaceRatio

    End Sub
    Friend Sub ConnectionSizeCalculate()

        If Me.ConnectionSizeSelect = PerformanceSetting.Calculate Then
            ' Uses the PipeSizeIndex left by the last FluidHeaderPD. Coils of type 1B and 2B have
            ' no header, so their fixed sizes replace it.
            If Me.PipeSizeIndex = 0 Then
                Me.ConnectionSize = ConnSize._Three_Quater_Inch
            End If
            If PipeSizeIndex = 1 Then
                Me.ConnectionSize = ConnSize._1_Inch
            End If
            If PipeSizeIndex = 2 Then
                Me.ConnectionSize = ConnSize._1_Quater_Inch
            End If
            If PipeSizeIndex = 3 Then
                Me.ConnectionSize = ConnSize._1_Half_Inch
            End If
            If PipeSizeIndex = 4 Then
                Me.ConnectionSize = ConnSize._2_Inch
            End If
            If PipeSizeIndex = 5 Then
                Me.ConnectionSize = ConnSize._2_Half_Inch
            End If
            If PipeSizeIndex = 6 Then
                Me.ConnectionSize = ConnSize._3_Inch
            End If
            If CircuitType = "1B" Then
                Me.ConnectionSize = ConnSize._15mm
                NoSetConnections = 1
            End If
            If CircuitType = "2B" Then
                Me.ConnectionSize = ConnSize._22mm
                NoSetConnections = 1
            End If
        End If

    End Sub
    Sub RefrigConnectionSizeCalculate()
        'inlet side
        If Me.AirOnDB < Me.Ref.RefrigTemperature Then
            If Duty <= 3 Then
                InletConnectionSize = "½ inch"
            End If
            If Duty > 3 And Duty <= 5 Then
                InletConnectionSize = "5/8 inch"
            End If
            If Duty > 5 And Duty <= 16 Then
                InletConnectionSize = "7/8 inch"
            End If
            If Duty > 16 And Duty <= 30 Then
                InletConnectionSize = "1 1/8 inch"
            End If
            If Duty > 30 And Duty <= 55 Then
                InletConnectionSize = "1 3/8 inch"
            End If
            If Duty > 55 And Duty <= 90 Then
                InletConnectionSize = "1 5/8 inch"
            End If
            If Duty > 90 And Duty <= 180 Then
                InletConnectionSize = "2 1/8 inch"
            End If
            If Duty > 180 Then
                InletConnectionSize = "2 3/8 inch"
            End If


            'outlet side
            If Duty <= 11 Then
                OutletConnectionSize = "½ inch"
            End If
            If Duty > 11 And Duty <= 22 Then
                OutletConnectionSize = "5/8 inch"
            End If
            If Duty > 22 And Duty <= 67 Then
                OutletConnectionSize = "7/8 inch"
            End If
            If Duty > 67 And Duty <= 130 Then
                OutletConnectionSize = "1 1/8 inch"
            End If
            If Duty > 130 And Duty <= 240 Then
                OutletConnectionSize = "1 3/8 inch"
            End If
            If Duty > 240 And Duty <= 400 Then
                OutletConnectionSize = "1 5/8 inch"
            End If
            If Duty > 400 And Duty <= 800 Then
                OutletConnectionSize = "2 1/8 inch"
            End If
            If Duty > 800 Then
                OutletConnectionSize = "2 3/8 inch"
            End If

        Else

            ' A refrigerant coil has one set of connections.
            NoSetConnections = 1
            If Duty / NoSetConnections <= 4 Then
                OutletConnectionSize = "5/8 inch"
            End If
            If Duty / NoSetConnections > 4 And Duty / NoSetConnections <= 11 Then
                OutletConnectionSize = "7/8 inch"
            End If
            If Duty / NoSetConnections > 11 And Duty / NoSetConnections <= 21 Then
                OutletConnectionSize = "1 1/8 inch"
            End If
            If Duty / NoSetConnections > 21 And Duty / NoSetConnections <= 38 Then
                OutletConnectionSize = "1 3/8 inch"
            End If
            If Duty / NoSetConnections > 38 And Duty / NoSetConnections <= 62 Then
                OutletConnectionSize = "1 5/8 inch"
            End If
            If Duty / NoSetConnections > 62 And Duty / NoSetConnections <= 123 Then
                OutletConnectionSize = "2 1/8 inch"
            End If
            If Duty / NoSetConnections > 123 Then
                OutletConnectionSize = "2 3/8 inch"
            End If

            If NoCircuits / NoSetConnections <= 6 Then
                InletConnectionSize = "5/8 inch"
            End If
            If NoCircuits / NoSetConnections > 6 And NoCircuits / NoSetConnections <= 12 Then
                InletConnectionSize = "7/8 inch"
            End If
            If NoCircuits / NoSetConnections > 12 Then
                InletConnectionSize = "1 1/8 inch"
            End If

        End If
    End Sub
#End Region

#Region "the ntu calclulation routine"
    ''' <summary>
    ''' Counterflow effectiveness, with NTU based on the smaller capacity.
    ''' </summary>
    Friend Sub NTU_Calculation()

        Dim TubeRt As Double
        Dim NTu As Double

        TubeRt = 1 / Rt

        If Cair <= Cfluid Then
            NTu = TubeRt * Me.ExtArea * Me.NoRows / Cair / Me.SurfaceMargin
        Else
            NTu = TubeRt * Me.ExtArea * Me.NoRows / Cfluid / Me.SurfaceMargin
        End If

        ' Cr of exactly 1 would make the formula 0/0, so it is nudged to 0.99. This changes the Cr
        ' field itself.
        If Cr = 1 Then Cr = Cr * 0.99
        ' Example: NTU 1 and Cr 0.5 give 0.3935 / 0.6967 = 0.565. The base 2.718 is slightly below
        ' e.
        EFFactual = (1 - Math.Pow(2.718, -NTu * (1 - Cr))) / (1 - Cr * Math.Pow(2.718, -NTu * (1 - Cr)))

    End Sub
#End Region

#Region "Circuit Array of Possibles Used to make the Code"
    Friend Sub FillCircuitArrayRef()
        Dim i, j As Integer
        For i = 0 To 20
            For j = 0 To 10
                CircuitArray(i, j) = ""
            Next j
        Next i

        CircuitArray(1, 1) = "H"

        CircuitArray(2, 1) = "H"
        CircuitArray(2, 2) = "F"

        CircuitArray(3, 1) = "H"

        CircuitArray(4, 1) = "H"
        CircuitArray(4, 2) = "P"
        CircuitArray(4, 3) = "F"
        CircuitArray(4, 4) = "D"

        ' Only even row counts from 6 are filled, matching the row steps of the sizing loop; 5, 7
        ' and so on stay empty.
        For i = 6 To 16 Step 2
            CircuitArray(i, 1) = "H"
            CircuitArray(i, 2) = "P"
            CircuitArray(i, 3) = "F"
            CircuitArray(i, 4) = "Q"
            CircuitArray(i, 5) = "D"
        Next i

    End Sub

#End Region

#Region "Circuit Array of Possibles Used to make the Code"
    Friend Sub FillCircuitArray()
        Dim i, j As Integer
        For i = 0 To 20
            For j = 0 To 10
                CircuitArray(i, j) = ""
            Next j
        Next i

        Dim SmallCoil As Integer
        SmallCoil = 0

        ' Small coils (under 24 tubes, width up to 2000) with fluid hotter than the air and below
        ' 110 also get the one- and two-circuit options 1B and 2B.
        If TubesHigh < 24 And Width <= 2000 And AirOnDB < FluidTempOn And FluidTempOn < 110 Then
            SmallCoil = 1
        End If

        If SmallCoil = 1 Then
            CircuitArray(1, 1) = "1B"
            CircuitArray(1, 2) = "H"

            CircuitArray(2, 1) = "1B"
            CircuitArray(2, 2) = "2B"
            CircuitArray(2, 3) = "H"
            CircuitArray(2, 4) = "F"
        Else
            CircuitArray(1, 1) = "H"
            CircuitArray(2, 1) = "H"
            CircuitArray(2, 2) = "F"

        End If

        CircuitArray(3, 1) = "H"
        CircuitArray(3, 2) = "F"

        CircuitArray(4, 1) = "H"
        CircuitArray(4, 2) = "P"
        CircuitArray(4, 3) = "F"
        CircuitArray(4, 4) = "D"

        For i = 6 To 16 Step 2
            CircuitArray(i, 1) = "H"
            CircuitArray(i, 2) = "P"
            CircuitArray(i, 3) = "F"
            CircuitArray(i, 4) = "Q"
            CircuitArray(i, 5) = "D"
        Next i

    End Sub
#End Region

#Region "Calculates Optimum Coil Circuit Type within the Maximum Pressure Drop Constraint"
    ''' <summary>
    ''' Picks the first circuit type whose tube velocity is 2 m/s or less, then moves to more
    ''' circuits while the fluid pressure drop is at or above FluidMaxPD. Nothing is chosen when
    ''' FluidMaxPD is 0 or less.
    ''' </summary>
    Friend Sub CalcCircuitType()

        TubeVelocity = 2.1
        FlagHighPD = 0

        Dim i As Integer
        i = 0

        If FluidMaxPD > 0 Then
            ActualFluidPD = FluidMaxPD + 1

            ' i is not reset, so each retry carries on with the next type in the row, which has
            ' more circuits and a lower velocity.
            Do Until ActualFluidPD < FluidMaxPD
                'nothing running so set to a single circuit.
                TubeVelocity = 2.1

                Do While TubeVelocity > 2
                    i = i + 1

                    CircuitType = CircuitArray(NoRows, i)

                    If CircuitType = "1B" Then
                        NoCircuits = 1
                    End If
                    If CircuitType = "2B" Then
                        NoCircuits = 2
                    End If
                    If CircuitType = "H" Then
                        NoCircuits = TubesHigh / 2
                    End If
                    If CircuitType = "P" Then
                        NoCircuits = TubesHigh * 0.666666667
                    End If
                    If CircuitType = "F" Then
                        NoCircuits = TubesHigh
                    End If
                    If CircuitType = "Q" Then
                        NoCircuits = TubesHigh * 1.5
                    End If
                    If CircuitType = "D" Then
                        NoCircuits = TubesHigh * 2
                    End If
                    ' Fluid_Flow_Rate is in l/s, so dividing by 1000 gives m3/s and the result is
                    ' in m/s. Example: 1.18 l/s in 10.5 circuits of 0.0001038 m2 gives 1.08 m/s.
                    TubeVelocity = Me.Fluid_Flow_Rate / (NoCircuits * Me.TubeXSA * 1000)
                    CircuitType = CircuitArray(NoRows, i)
                    If CircuitType = "" Then
                        Exit Do
                    End If
                Loop

                'Set the Highest Circuit Type with the max velocity of 2 m/s
                If CircuitType = "" Then
                    ' The list ran out, so the last type is taken, its velocity accepted and the
                    ' search ended.
                    FlagHighPD = 1
                    CircuitType = CircuitArray(NoRows, i - 1)
                    If CircuitType = "H" Then
                        NoCircuits = TubesHigh / 2
                    End If
                    If CircuitType = "P" Then
                        NoCircuits = TubesHigh * 0.666666667
                    End If
                    If CircuitType = "F" Then
                        NoCircuits = TubesHigh
                    End If
                    If CircuitType = "Q" Then
                        NoCircuits = TubesHigh * 1.5
                    End If
                    If CircuitType = "D" Then
                        NoCircuits = TubesHigh * 2
                    End If
                    TubeVelocity = Me.Fluid_Flow_Rate / (NoCircuits * Me.TubeXSA * 1000)
                End If

                'Calc Fluid Pressure Drop
                FluidPD()
                'If High PD then exit loop
                If FlagHighPD = 1 Then Exit Do
            Loop
        End If

    End Sub
    ''' <summary>
    ''' Refrigerant version. The figure checked against the limit is duty in kW per circuit, limited
    ''' to 4 for 12mm tubes and 6 for 16mm.
    ''' </summary>
    Sub CalcRefrigCircuitType()

        Dim i As Integer
        Dim DutyPerCircuit As Double
        Dim DutyPerCircuitLimit As Double

        If Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then
            DutyPerCircuitLimit = 4
        Else
            DutyPerCircuitLimit = 6
        End If

        FlagHighPD = 0
        i = 0

        DutyPerCircuit = DutyPerCircuitLimit + 1
        Do While DutyPerCircuit >= DutyPerCircuitLimit
            i = i + 1
            CircuitType = CircuitArray(NoRows, i)
            If CircuitType = "1B" Then
                NoCircuits = 1
            End If
            If CircuitType = "2B" Then
                NoCircuits = 2
            End If
            If CircuitType = "H" Then
                NoCircuits = TubesHigh / 2
            End If
            If CircuitType = "P" Then
                NoCircuits = TubesHigh * 0.666666667
            End If
            If CircuitType = "F" Then
                NoCircuits = TubesHigh
            End If
            If CircuitType = "Q" Then
                NoCircuits = TubesHigh * 1.5
            End If
            If CircuitType = "D" Then
                NoCircuits = TubesHigh * 2
            End If
            DutyPerCircuit = Me.Duty / NoCircuits
            CircuitType = CircuitArray(NoRows, i)
            If CircuitType = "" Then
                Exit Do
            End If
        Loop

        'Set the Highest Circuit Type with the max velocity of 2 m/s
        If CircuitType = "" Then
            FlagHighPD = 1
            CircuitType = CircuitArray(NoRows, i - 1)
            If CircuitType = "H" Then
                NoCircuits = TubesHigh / 2
            End If
            If CircuitType = "P" Then
                NoCircuits = TubesHigh * 0.666666667
            End If
            If CircuitType = "F" Then
                NoCircuits = TubesHigh
            End If
            If CircuitType = "Q" Then
                NoCircuits = TubesHigh * 1.5
            End If
            If CircuitType = "D" Then
                NoCircuits = TubesHigh * 2
            End If
            DutyPerCircuit = Me.Duty / NoCircuits
        End If
        RefrigPD()

    End Sub
#End Region

    Dim mTubeHighDubai As Integer
    Friend ReadOnly Property TubesHighDubai() As Integer
        Get
            ' Truncates at a fixed 31.75 mm pitch whatever the tube size, and supplies the tube
            ' count in the coil code. Example: 800 mm gives 25.19, so 25.
            mTubeHighDubai = CInt(Fix(Me.Height / 31.75))
            Return mTubeHighDubai
        End Get
    End Property

    Dim mTubeHigh As Integer
    Friend ReadOnly Property TubesHigh() As Integer
        Get
            ' CInt rounds to nearest, ties to even, unlike TubesHighDubai, which truncates.
            ' Example: 800 mm at a 38.1 mm pitch is 20.997, giving 21. TubePitch is 0 until
            ' Tube_Diameter is set; the division then has no finite result and CInt throws an
            ' overflow.
            mTubeHigh = CInt(Me.Height / (Me.TubePitch * 1000))
            Return mTubeHigh
        End Get
    End Property

    Dim mXSA As Double
    Friend ReadOnly Property TubeXSA() As Double
        Get
            ' Internal flow area in m2, with 3.14 used for pi. Example: an 11.5 mm bore gives
            ' 0.0001038 m2.
            mXSA = 3.14 * (Me.TubeID / 2) ^ 2
            Return mXSA
        End Get
    End Property

    Friend Sub FluidPD()
        Dim Reynolds As Double
        Dim Friction As Double
        Dim LengthOverDiameter As Double
        Dim Nr As Double
        Dim Hc As Single
        Dim ReturnBends As Double

        Reynolds = FluidDensity * TubeVelocity * TubeID / (FluidViscosity * 0.001)
        'Calculate Wall Film Coefficent
        If Reynolds < 2100 Then
            ' Darcy friction factor: 64/Re for laminar flow, Blasius above.
            Friction = 64 / Reynolds
        Else
            Friction = 0.316 * Reynolds ^ (-1 / 4)
        End If

        'Gives the number of rows of tubes in a circuit
        Nr = NoRows * TubesHigh / NoCircuits

        VelocityPressure = 0.5 * FluidDensity * TubeVelocity ^ 2

        '(2)
        'nr no rows in a circuit
        ReturnBends = Nr - 1

        ' Each return bend adds Hc to the equivalent length, and Nr is the number of tube passes
        ' per circuit. Example: 4 rows of 21 tubes in 10.5 circuits gives Nr 8 and 7 bends.
        If Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then
            Hc = 0.5
        Else
            Hc = 1
        End If

        ' Equivalent length over bore diameter, for Darcy's f * (L/D) * velocity pressure.
        LengthOverDiameter = ((Width / 1000) * Nr + ReturnBends * Hc) / TubeID

        ActualBlockPD = Friction * LengthOverDiameter * VelocityPressure

        ' Single- and double-circuit coils have no header, so there is no header loss.
        If CircuitType = "1B" Or CircuitType = "2B" Then
            ActualHeaderPD = 0
        Else
            FluidHeaderPD()
        End If

        ' Pa to kPa, the units of FluidMaxPD.
        ActualFluidPD = (ActualBlockPD + ActualHeaderPD) / 1000
    End Sub

    ''' <summary>
    ''' Chooses the smallest header from 3/4 to 3 inch whose velocity is at most 1.75 m/s, adding
    ''' connection sets if 3 inch is not enough. The header loss then follows from the
    ''' tube-to-header velocity ratio.
    ''' </summary>
    Friend Sub FluidHeaderPD()
        Dim K As Double
        Dim Hjoin, VelocityRatio As Double
        'Area of header pipe in ft^2
        Dim Dh(6) As Single

        'Join appears to be a vel ratio
        'Dh Header discharge in ft^2

        'Velocity ratio in ft/m circuit header - 1 tube length
        Dh(0) = 0.75
        ' Header bores in inches, matching PipeSizeIndex 0 to 6.
        Dh(1) = 1
        Dh(2) = 1.25
        Dh(3) = 1.5
        Dh(4) = 2
        Dh(5) = 2.5
        Dh(6) = 3

        PipeSizeIndex = 0
        Hjoin = 1.8

        If ConnectionSizeSelect = PerformanceSetting.Calculate Then
            ' Index 7 stops the loop past the largest size. The decrement afterwards leaves the
            ' index on the size whose velocity was computed last.
            Do While Hjoin > 1.75 And Not (PipeSizeIndex = 7)
                ' Flow per section in m3/s over the header area (0.785 is pi/4; inches to m by
                ' 0.0254) gives the header velocity in m/s. Example: 1.18 l/s is 4.14 m/s at 3/4
                ' inch and 2.33 at 1 inch, then 1.49 at 1 1/4 inch, which is chosen.
                Hjoin = Me.Fluid_Flow_Rate / NoSections
                Hjoin = Hjoin / 1000
                'hjoin=(lts/m/sections)/m2*10^-6
                Hjoin = Hjoin / (0.785 * (Dh(PipeSizeIndex) * 0.0254) ^ 2)
                'SELECT HEADER PIPE SIZE SUCH THAT HJOIN IS <1.75
                PipeSizeIndex = PipeSizeIndex + 1
            Loop

            PipeSizeIndex = PipeSizeIndex - 1

            ' NoSetConnections is reset to 1 on every calculated pass.
            NoSetConnections = 1

            'if connection size less than 3" (6)
            If PipeSizeIndex = 6 Then
                'join less than 1.75
                Do While Hjoin >= 1.75
                    NoSetConnections = NoSetConnections + 1
                    Hjoin = Hjoin * (NoSetConnections - 1) / NoSetConnections
                Loop
                PipeSizeIndex = 6
            End If

        End If

        If ConnectionSizeSelect = PerformanceSetting.Fixed Then
            ' A fixed size is one set of connections.
            NoSetConnections = 1
            If Me.ConnectionSize = ConnSize._15mm Then
                ' Sizes of 1 inch and below are all treated as the 1 inch header.
                PipeSizeIndex = 1
            End If
            If Me.ConnectionSize = ConnSize._22mm Then
                PipeSizeIndex = 1
            End If
            If Me.ConnectionSize = ConnSize._Half_Inch Then
                PipeSizeIndex = 1
            End If
            If Me.ConnectionSize = ConnSize._Three_Quater_Inch Then
                PipeSizeIndex = 1
            End If
            If Me.ConnectionSize = ConnSize._1_Inch Then
                PipeSizeIndex = 1
            End If
            If Me.ConnectionSize = ConnSize._1_Quater_Inch Then
                PipeSizeIndex = 2
            End If
            If Me.ConnectionSize = ConnSize._1_Half_Inch Then
                PipeSizeIndex = 3
            End If
            If Me.ConnectionSize = ConnSize._2_Inch Then
                PipeSizeIndex = 4
            End If
            If Me.ConnectionSize = ConnSize._2_Half_Inch Then
                PipeSizeIndex = 5
            End If
            If Me.ConnectionSize = ConnSize._3_Inch Then
                PipeSizeIndex = 6
            End If

            Hjoin = Me.Fluid_Flow_Rate / NoSections / 1000
            Hjoin = Hjoin / (0.785 * (Dh(PipeSizeIndex) * 0.0254) ^ 2)
            Hjoin = Hjoin / NoSetConnections
        End If

        If PipeSizeIndex = 0 And ConnectionSizeSelect = PerformanceSetting.Calculate Then
            ' In calculated mode, the 3/4 inch header velocity is scaled by 0.56 before the ratio
            ' is taken.
            Hjoin = Hjoin * 0.56
        End If

        VelocityRatio = TubeVelocity / Hjoin

        ' The loss coefficient falls as the tube velocity rises relative to the header velocity.
        ' Example: a ratio of 1 gives K = 10.2 - 4.6 + 4.4 = 10.
        K = 10.2 / VelocityRatio ^ 2 - 4.6 / VelocityRatio + 4.4

        ActualHeaderPD = K * VelocityPressure

    End Sub

    ''' <summary>
    ''' Wet coil selection. The duty is bisected between 3% and 97% of the largest enthalpy duty.
    ''' Each guess is judged by comparing the dry plus wet area it needs with the area available,
    ''' until the two limits agree within 1%. If the air off temperature is then still too warm,
    ''' fins or rows are added and the search repeats.
    ''' </summary>
    Friend Sub WetSelectionGo()

        Dim Air As New Air
        Dim Water As New Water

        Dim W1 As Double
        Dim hAirOn As Double
        Dim SurfaceTempOn As Double

        Me.CalculationEndFlag = False

        Tsurfb = Me.AirOnDewpoint
        'dew point temperature "saturated air can be cooled down to before
        'moisture condensate form on the tube surface (air on temp and rh%)
        hAirOn = Air.enthalpy_dew_point(Me.BarometricPressure * 1000, AirOnDB, AirOnDewpoint)
        ' enthalpy of moist air @ dewpoint

        If Me.FluidSelectionMode = SelectionMode_Fluid.Fluid_Off Then
            W1 = AirVol * 1 * 1000 / FluidDensity
        End If

        '' water flow(l/s) = air flow(m3/s) * 1 * 1000 / density(kg/m3)
        '' ex: 6/0.98(FW) or 6 (SW)
        '1 multiplier for calculation of SWF from AirFlow
        '1000  WaterFlow in Litres
        '0.98  Density of eth glycol mixture should come from a library table

        '      fluid pressure drop

        'Calculate number of rows



        'Calculate saturated surface temperature level with temperature (t1)
        'available drop (tknot) at dewpoint temp and tube temp edp.degF=tdp-tknot
        'allowance of tube surface temp degF=tfs-tdap


        AirSideResistance()

        'Here we establish the coil length
        NoRows = 1
        If Me.FinDensitySelect = PerformanceSetting.Fixed Then
            ' With fixed fins, the first pass at label 53 adds one row, so starting from 0 gives
            ' one row.
            NoRows = 0
        End If

        If Not Me.FinDensitySelect = PerformanceSetting.Fixed Then
            ' Becomes 8 on the first pass through label 53.
            FinDensity = 6
        End If

        If Me.FinDensitySelect = PerformanceSetting.Optimise Then
            If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or _
                Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then

                Me.FinDensity = 6
            End If
        End If


        'Calculates fin resistance and surface resistance for each row
53:
        DryTest = 0
        If Me.FinDensitySelect = PerformanceSetting.Maxium Then
            MaxFinDensity = Me.FinDensity
        End If

        'default setting
        If Not Me.FinDensitySelect = PerformanceSetting.Fixed Then
            FinDensity = FinDensity + 2
        End If

        'fin spacing
        If FinDensity > MaxFinDensity Or Me.FinDensitySelect = PerformanceSetting.Fixed Then

            'Max Limit for the Number of Rows Allowed. Limit becomes number of FPI
            If NoRows = 16 Then
                ' Wet selection stops at 16 rows in any air selection mode.
                Me.CalculationEndFlag = True
                Exit Sub
            End If

            'Increase NoRows
            If NoRows < 4 Then
                NoRows = NoRows + 1
            Else
                NoRows = NoRows + 2
            End If

            If Not Me.FinDensitySelect = PerformanceSetting.Fixed Then
                FinDensity = 8
            End If

            If Me.FinDensitySelect = PerformanceSetting.Optimise Then
                If Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or _
                    Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then

                    Me.FinDensity = 8
                End If
            End If
        End If

        'Calculate length
        ExternalSurfaceArea()

        'This calculates Aair applied to the surface which is effected by the condensation of moisture
        'This implies that Aair follows both the original Hs line, the saturated air line and the drop in temp is also less on the original HS line that stated on the centre line by tknot
        'Here we have was looking for the dry surface area
        If Coil_Type = CoilType.Water Then
            'below is : Ao=(1-Af)*Ae
            AoAvailable = ExtArea * NoRows / Me.SurfaceMargin
        Else
            ' Refrigerant coils carry an extra 10% area margin, as in the dry calculation.
            AoAvailable = ExtArea * NoRows / (Me.SurfaceMargin * 1.1)
        End If

        FinResistanceCalc()

        Counter2 = 0
        DutyLowerLimit = 1
        DutyUpperLimit = 2

64:

        DryTest = 0
        Counter2 = Counter2 + 1
        If Me.Coil_Type = CoilType.Water Then
            SurfaceTempOn = FluidTempOn
        Else
            SurfaceTempOn = Me.Ref.RefrigTemperatureEffective
        End If

        If Counter2 = 1 Then
            ' Upper bracket is 97% of the enthalpy fall from the entering air to saturation at the
            ' surface temperature, in W. Example: 34000 J/kg at 2.42 kg/s gives 79.8 kW as the
            ' upper guess; the 3% lower guess is 2.5 kW.
            Dutyguess(Counter2) = 0.97 * (hAirOn - Air.enthalpy_dew_point(Me.BarometricPressure * 1000, SurfaceTempOn, SurfaceTempOn)) * AirMassFlowRate
            DutyUpperLimit = Dutyguess(Counter2)
        End If

        If Counter2 = 2 Then
            Dutyguess(Counter2) = 0.03 * (hAirOn - Air.enthalpy_dew_point(Me.BarometricPressure * 1000, SurfaceTempOn, SurfaceTempOn)) * AirMassFlowRate
            DutyLowerLimit = Dutyguess(Counter2)
        End If

        If Counter2 > 2 Then
            ' A guess that needs more area than is available becomes the new upper limit, and one
            ' that needs less becomes the new lower limit. The next guess is their midpoint.
            If Dutyguess(Counter2 - 1) < Dutyguess(Counter2 - 2) And AoTot(Counter2 - 1) > AoAvailable Then
                DutyUpperLimit = Dutyguess(Counter2 - 1)
            End If
            If Dutyguess(Counter2 - 1) < Dutyguess(Counter2 - 2) And AoTot(Counter2 - 1) < AoAvailable Then
                DutyLowerLimit = Dutyguess(Counter2 - 1)
            End If
            If Dutyguess(Counter2 - 1) > Dutyguess(Counter2 - 2) And AoTot(Counter2 - 1) > AoAvailable Then
                DutyUpperLimit = Dutyguess(Counter2 - 1)
            End If
            If Dutyguess(Counter2 - 1) > Dutyguess(Counter2 - 2) And AoTot(Counter2 - 1) < AoAvailable Then
                DutyLowerLimit = Dutyguess(Counter2 - 1)
            End If
            Dutyguess(Counter2) = 0.5 * (DutyLowerLimit + DutyUpperLimit)
        End If

        'this statment is used to calculate the imaginary conditions of the air
        'on the surface of the tube. As the rows in the liquid state are known the air inlet and the air inlet coniditons
        'are also known. This implies a value of tsurf and an initial enthalpy value at the lower wall temperature
        'CalcOffairEnt calculates the gradient of the design line represents the change first and specific hfg2-hfg1
        ' first is exact as at this temperature there is no wall temperature corrections per row
        ' below calculates the enthalpy corresponding to the water leaving the lowest point on the first row
        AirOffEnthalpyguess = hAirOn - Dutyguess(Counter2) / AirMassFlowRate

        'This establshes the liquid falling to the lowest level which removes heat from the
        'lowest row and acts as a precooling effect on the rows above


        If Coil_Type = CoilType.Water Then
            ' Fluid flow implied by this duty guess across the design fluid rise, converted to l/s
            ' on the next line.
            FluidMassFlowrateguess = Dutyguess(Counter2) / (FluidTempOff - FluidTempOn) / FluidHeatCapacity
            Me.Fluid_Flow_Rate = FluidMassFlowrateguess / FluidDensity * 1000 ' moved to l/s
        Else
            Dim MFR As Double
            MFR = (hAirOn - AirOffEnthalpyguess) * AirMassFlowRate / (Ref.RefrigLatentHeat * 1000)
            Me.Fluid_Flow_Rate = MFR / FluidDensity * 1000
        End If

        If Me.CircuitTypeSelect = PerformanceSetting.Optimise Then
            If Me.Coil_Type = CoilType.Water Then
                Me.CalcCircuitType()
            End If
            If Me.Coil_Type = CoilType.Referigerant Then
                Me.CalcRefrigCircuitType()
            End If
        End If

        If Me.Coil_Type = CoilType.Water Then

            'Resistance associated with the fluid flowing thorugh the tube
            WaterSideResistance()

            'Below this is the basis of finding an iterative approach for finding the Boundary film temperature (Af) which is equal to the dry air surface area
            'Aaa and Aaw are individual resistances for the respective dry and wet coil segment
            'below finds characteristic of the dry environ of the tube relative to resistances of the water and fin
            CoilCharacteristic = (WaterSide_Ri + FinResistance) / AirSide_Ro


            'evaluates the gradient of the heating line evaluated on HS chart 
            Cfluid = FluidMassFlowrateguess * Water.heat_capacity(FluidTempOn)

            'holds the ratio between air and fluid line on HS chart
            CapacityRatio = Cair / Cfluid

            'air temp which coincides with the dew point temp of the tube but still no condensation at surface of the tubes
            'calculates the air temperature which creates tfs(tubetemp + fluid temp)/5
            'this is exact as long as air lies on saturated line (LVSL) (temp ratio remains constant withh respect (definition ratio)
            AirBoundaryDB = (Tsurfb * CoilCharacteristic / CapacityRatio + (Tsurfb - FluidTempOff) / CoilCharacteristic + AirOnDB) / (1 + CoilCharacteristic / CapacityRatio)


            'calculates temperature of fluid at the point where the design line cuts the leaving air line - on the saturated fluid line
            FluidTempBoundary = Cair / Cfluid * (AirBoundaryDB - AirOnDB) + FluidTempOff

            '5. Checks the Boundary Fluid Film Temp greater than the minimum fluid temp 2.0C (Limit set to 4.0C as the controls for the 
            '   heating change over valve limit the min fluid temp that can flow in the tube to 4.0C.  Therefore this cannot be classed as a leaving fluid temperature 
            If FluidTempBoundary < Me.FluidTempOn Then

                'if FlTb(Tf) < Fltin(Tlw)

                DryTest = 1
                ' The boundary would fall beyond the fluid inlet, so the whole surface is dry and
                ' the air off temperature comes from the sensible duty alone.
                Me.FluidTempBoundary = Me.FluidTempOn

                AirOffDBguess = Me.AirOnDB - Dutyguess(Counter2) / Cair
                AirBoundaryDB = AirOffDBguess
                GoTo 62
            End If
            '6. Once the Air Boudary Temp is greater than the air on the 2.0 is recalculated
            If AirBoundaryDB > Me.AirOnDB Then
                ' The boundary would fall before the air inlet, so the whole surface is wet.
                DryTest = 2
                AirBoundaryDB = Me.AirOnDB
                Me.FluidTempBoundary = Me.FluidTempOff
            End If

            If FluidTempBoundary >= AirBoundaryDB Then
                ' No valid boundary for this guess, so it is cut by 3% in its own slot. The
                ' bracketing at label 64 then compares it with the guess before.
                Dutyguess(Counter2) = Dutyguess(Counter2) * 0.97
                GoTo 64
            End If
        Else

            'Resistance associated with the refrigerant flowing thorugh the tube
            RefrigSideResistance()

            'below finds characteristic of the dry environ of the tube relative to resistances of the Refrigerant and fin
            CoilCharacteristic = (RefrigSide_Ri + FinResistance) / AirSide_Ro

            '6. Once the Air Boudary Temp is greater than the air on the 2.0 is recalculated
            AirBoundaryDB = (Tsurfb - Ref.RefrigTemperatureEffective) / CoilCharacteristic + Tsurfb

            If AirBoundaryDB > Me.AirOnDB Then
                DryTest = 2
                AirBoundaryDB = Me.AirOnDB
            End If

            If AirSelectionMode = SelectionMode_Air.Dry_Bulb Then
                '6. Checks if the AirBoudaryTemp is less than or equal to the airoffdb, In this case the value which is acceptable breaks the loop
                If AirBoundaryDB <= Me.AirOffDB Then
                    ' In Dry_Bulb mode, a boundary already at or below the target air off
                    ' temperature means a dry coil, so the dry-surface enthalpy step is skipped.
                    DryTest = 1
                    AirOffDBguess = Me.AirOnDB - Dutyguess(Counter2) / Cair
                    AirBoundaryDB = AirOffDBguess
                    GoTo 65
                End If
            End If

        End If

        'This program finds the air film enthalpy (Hf) at saturation which is equivalent to the incoming or outgoing air temperture
        'which is selected based on the dry test on condtion

62:
        'from figure 19 CO-33-08/ or modified figure 20 CO-33-08 "performance of a dry surface in a wet coil"
        'this gradient is found by trial and error using the following ratio as a constant: Dry Surface Area(Ao)/ (((63)))
        'h = coefficent film of heat transfer on the air side = 1/dry surface resistance
        'the gradient = the associated NTU's generated by the resistance of the dry portion of the coil.

        'The gradient of the line is related to the efficiency of the heat transfer surface.
        'This typically range from .10 to .90.
        'Gradient of dry surface based on Ao(dry surface area available) generated by the resistance
        'of the surface

        DrySurfaceIndex = AirSide_ho * AoAvailable / Cair 'as Dry Surface Gradient Cair

        ' Effectiveness of the dry surface, 1 - exp(-h A / Cair), used to find the mean surface
        ' state Tsm.
        EFFDrySurface = 1 - Math.Pow(Math.E, -DrySurfaceIndex)

        hAire = Air.enthalpy_dew_point(Me.BarometricPressure * 1000, AirBoundaryDB, AirOnDewpoint)

        ' Surface enthalpy that would give this air off enthalpy at that effectiveness.
        Tsmenthalpy = (AirOffEnthalpyguess - hAire) / EFFDrySurface + hAire
        Tsm = Air.saturated_temperature_from_enthalpy(Me.BarometricPressure * 1000, Me.Tsmenthalpy)

        AirOffDBguess = EFFDrySurface * (Tsm - AirOnDB) + AirOnDB

        ' Fully wet: there is no dry area, so control goes straight to the wet calculation.
        If DryTest = 2 Then GoTo 38
65:

        'CalcDryCoil routine
        'tab=boundary film temperature
        'ha = air films enthalpy
        'Hfs = Film enthalpy @ saturation point
        'Ao= the heat transfer surface area
        'ta = coil outlet temperature 'evaluated from air film enthalpy
        'Aoff = Air on enthalpy - Afon '(60) 

        If Coil_Type = CoilType.Water Then
            If Cair <= Cfluid Then
                EFFdesigndry = (AirOnDB - AirBoundaryDB) / (AirOnDB - FluidTempBoundary)
                CrDry = Cair / Cfluid
            Else
                EFFdesigndry = Cair * (AirOnDB - AirBoundaryDB) / (Cfluid * (AirOnDB - FluidTempBoundary))
                CrDry = Cfluid / Cair
            End If

            ' Cr of exactly 1 would divide by zero in the NTU formula below.
            If CrDry = 1 Then CrDry = 0.99

            ' Inverse of the counterflow effectiveness formula: NTU = ln((E - 1) / (E Cr - 1)) /
            ' (Cr - 1).
            NTUDesignDry = (1 / (CrDry - 1)) * Math.Log((EFFdesigndry - 1) / (EFFdesigndry * CrDry - 1))
            'rt in k/w 'k/w not shown as it's 1/t
            Rt = AirSide_Ro + FinResistance + WaterSide_Ri

            'K=Ka+Kb+Kc
            Dim h As Double
            h = 1 / Rt

            'Ao(dry) in m2
            If Cair <= Cfluid Then
                AoDry = NTUDesignDry * Cair / h
            Else
                AoDry = NTUDesignDry * Cfluid / h
            End If
        Else

            EFFdesigndry = (AirOnDB - AirBoundaryDB) / (AirOnDB - Ref.RefrigTemperatureEffective)
            ' Refrigerant has a capacity ratio of 0, so NTU = -ln(1 - E).
            NTUDesignDry = -Math.Log(1 - EFFdesigndry)
            'rt in k/w
            Rt = AirSide_Ro + FinResistance + RefrigSide_Ri

            'K=Ka+Kb+Kc
            Dim h As Double
            h = 1 / Rt

            'Ao(dry) in m2
            AoDry = NTUDesignDry * Cair / h
        End If

        ' Fully dry: there is no wet area.
        If DryTest = 1 Then
            AoWet = 0#
            GoTo 56
        End If
38:
        If DryTest = 2 Then AirOnDBWet = AirOnDB Else AirOnDBWet = AirBoundaryDB

        'calculates the wet coil number of rows and the net area of the wet surface
        'calculates the heat transfer coefficient 'Uwet' of the surface
        'note that this area coincides with the surface that lies below the boundary film line
        'calc ambient enthalpy and fluid temp @ surface of the tube 'CalcWetroutine
        If Coil_Type = CoilType.Water Then
            FluidTempOnWet = FluidTempOn

            If DryTest = 2 Then
                FluidTempOffWet = FluidTempOff
            Else
                FluidTempOffWet = FluidTempBoundary
            End If
        End If


        '1.1 Calculate the wet surface resistance
        'proportion of the dry thermal resistance is multipart by this number (hfg2-hgf1)/(tfs-tls)
        'tfs is the dew point value of the saturation temperature TDP.
        'By dividing the divided dehumidifying thermal resistance by dDf= AirTherResistance*DG. Alternatively dims also as K/W other then the the multi per DG and the add the fin and water
        'resistance. Note below also DG does not need to be expressed in the same units as air/liquid thermal resistance.

        deltah = Air.sat_enth_change_wet_bulb(Me.BarometricPressure * 1000, FluidTempOn, FluidTempOn)

        'First we add all the dry resistances together in the moist zone
        'This is then multiplied by the difference between the air temperature and film temperature tfs-tab to give the resistance in the wet zone. dDf//DG=(1/m*C)*((tda-tdf)/(tds - tdf))
        'DG is the difference in specific enthalpy in J/kg between air paash in contact on the surface and the air enthaply at the surface
        If Coil_Type = CoilType.Water Then
            ' Wet resistance on an enthalpy basis: the air and fin resistances times 1000, plus
            ' the internal resistance times the saturation enthalpy slope deltah at the fluid
            ' inlet temperature.
            Rw = (AirSide_Ro + FinResistance) * 1000 + WaterSide_Ri * deltah
        Else
            Rw = (AirSide_Ro + FinResistance) * 1000 + RefrigSide_Ri * deltah
        End If
        AI.Wet_Thermal_Resistance = Rw
        'This program finds the air film enthalpy (Hf) at saturation which is equivalent to the incoming or outgoing air temperture
        'which is selected based on the dry test on condtion

        hAire = Air.enthalpy_dew_point(Me.BarometricPressure * 1000, AirOnDBWet, AirOnDewpoint)
        hAirSatFluidOn = Air.enthalpy_dew_point(Me.BarometricPressure * 1000, FluidTempOn, FluidTempOn)
        ' Wet effectiveness in enthalpy terms: the air enthalpy drop over the drop to saturation
        ' at the fluid inlet temperature.
        EFFdesignwet = (hAire - AirOffEnthalpyguess) / (hAire - hAirSatFluidOn)

        If Me.Coil_Type = CoilType.Water Then
            CrWet = AirMassFlowRate * deltah / Cfluid

            If CrWet = 1 Then CrWet = 0.99

            NTUDesignWet = (1 / (CrWet - 1)) * Math.Log((EFFdesignwet - 1) / (EFFdesignwet * CrWet - 1))
        Else
            NTUDesignWet = -Math.Log(1 - EFFdesignwet)
        End If


        Uw = (1 / Rw)
        AI.Wet_Heat_Transfer_Coefficient = Uw

        ' Wet area from the NTU, using the air mass flow as the capacity and Uw as the
        ' enthalpy-based coefficient.
        AoWet = NTUDesignWet * AirMassFlowRate / Uw

        If DryTest = 2 Then
            AoDry = 0#
            GoTo 56
        End If
56:
        'Calculate the overall surface area ,Ao (Ao=Aaa + Aaw)
        AoTot(Counter2) = AoDry + AoWet

        ' Bisection continues until the lower limit is over 99% of the upper. Example: 50.0 and
        ' 50.4 kW gives 0.992 and stops.
        If Not (DutyLowerLimit / DutyUpperLimit > 0.99) Then
            GoTo 64
        End If

        If Not Me.AirSelectionMode = SelectionMode_Air.Duty Then
            WetCriterionA = AirOffDBguess
            WetCriterionB = AirOffDB
        End If


        ' Air off is still warmer than required, so go back for more fins or rows.
        If WetCriterionA > WetCriterionB Then GoTo 53


        'this line groups the latent heats of vapourisation corresponding to Tboundary Temp.
        ' Tboundary =Tsm calculated from the laitent cooling load at surface saturated air temp
        ' hfg1 @ fluid on temp
        LatentHeatWater = Water.latent_heat(Tsm)

        If Me.AirSelectionMode = SelectionMode_Air.Dry_Bulb Then

            'Wet bul corresponding to the air film enthalpy
            'An iterative process it used to find the temperature the Ab represents the (db) of the air at the surface temperature for each incremental
            'temperature Tas. From this value the corresponding enthalpy Hab can be found from standard psychrometric charts or calculations.  Tsurf c i.e.tas
            'is varied until HD= Hf from the above equation. In this way, the wet bulb temp corresponding to hf is found on the saturated line.
            'The air film db (Tas) Hf, Tas represent air db temperature and enthalpy where wet line makes a tangent to the saturated line.
            'Incropera set them values af Tas equal to Tsf.
            AirOffWBguess = Air.wb_enthalpy_db(Me.BarometricPressure * 1000, AirOffDBguess, AirOffEnthalpyguess)
            AirOnW = Air.W_wet_bulb(Me.BarometricPressure * 1000, AirOnDB, AirOnWB)
            AirOffWguess = Air.W_wet_bulb(Me.BarometricPressure * 1000, AirOffDBguess, AirOffWBguess)
            ' SHR in percent: the total enthalpy drop less the latent part from the moisture
            ' removed, over the total, capped at 100.
            SHR = 100 * ((hAirOn - AirOffEnthalpyguess - LatentHeatWater * (AirOnW - AirOffWguess)) / (hAirOn - AirOffEnthalpyguess))
            If SHR > 100 Then SHR = 100
            ' Duty in kW is the required sensible load divided by SHR. Example: 10 K with Cair
            ' 2468 W/K is 24.7 kW sensible, which at SHR 70 becomes 35.3 kW.
            Me.Duty = (AirOnDB - AirOffDB) * Cair / (SHR / 100) / 1000
            ' Ratio of the duty reached at the converged guess to the duty required.
            Me.DutyMargin = (hAirOn - AirOffEnthalpyguess) * AirMassFlowRate / (Me.Duty * 1000)
            AirOffEnthalpy = hAirOn - Me.Duty * 1000 / AirMassFlowRate
            AirOffWB = Air.wb_enthalpy_db(Me.BarometricPressure * 1000, AirOffDB, AirOffEnthalpy)
            If Me.Coil_Type = CoilType.Water Then
                If FluidSelectionMode = SelectionMode_Fluid.Fluid_Off Then
                    Dim mfr As Double
                    mfr = Duty * 1000 / (FluidHeatCapacity * (FluidTempOff - FluidTempOn))
                    Me.Fluid_Flow_Rate = mfr / FluidDensity * 1000
                Else
                    ' When the flow is given, the fluid off temperature is solved instead.
                    FluidTempOff = Duty * 1000 / (FluidMassFlowRate * FluidHeatCapacity) + FluidTempOn
                End If
            Else
                Dim RefMFR As Double
                RefMFR = Duty * 1000 / (Ref.RefrigLatentHeat * 1000)
                Me.Fluid_Flow_Rate = RefMFR / FluidDensity * 1000
            End If
        End If

        'Calculation of SHR

        'to establish if the air off Enthalpy minus the latent heat  = AirOffEnthalpy (from the coil selection
        'routine) lies within the room conditions of the room air off temperature and relative humidity
        MoistCarry = ""
        'a variable is set calculation the s factor which forecasts the likelihood       that air will larial
        'the air will lam moisture as it commences the lower humidity/ can thus result moisture carry over
        MoistCarryCriterion = Me.Duty * (1 - (SHR / 100)) * Me.ActualFaceVelocity ^ 2 / (Me.Width / 1000)


        'Moisture carryover is likely to occur from this coil
        If MoistCarryCriterion > 200 Then
            ' The criterion grows with latent duty and with the square of face velocity, and falls
            ' with width; above 200, carry-over is reported as likely. Example: 35 kW at SHR 70,
            ' 2.5 m/s over 1.5 m gives 43.8, so Unlikely.
            MoistCarry = "Likely"
            Exit Sub
        End If
        MoistCarry = "Unlikely"

    End Sub

#Region "calculted the external surface area "
    ''' <summary>
    ''' Areas are per row of tubes; callers multiply by NoRows. Uses TubesHigh, so the tube size
    ''' must already be set.
    ''' </summary>
    Friend Sub ExternalSurfaceArea()
        'L=Length of finned surface in a row
        'SR=Radial Spacing between tubes
        'Sv=Spacing Between Vanes
        'Se=Spacing between tubes
        'ZR=Radial Depth of the Finned Surface in this case 1M
        'STHETAR=Spacing Azimuth angle between the vane axis vanes
        'Z VIRTUAL Z just is the height used for calculation
        '_______________________________________________________
        'The number of fins, Nf, per metre of depth is calculated.

        '3.2#=1/L

        NoFins = (Me.Width / 1000) * FinDensity * 39.4

        '3.3 the the total area generated by the fins and the tubes is Calculated

        '"SAf=(1/3.281-(Nf*Tf))*Z*3.14*Do"
        'hz1 corresponds to A in section 4.1
        Dim Af As Double
        ' FinDensity is per inch, and 39.4 turns it into fins per metre before multiplying by the
        ' width in m. Example: 1.5 m at 10 FPI is 591 fins. Bare tube area is the width left
        ' between fins times the tube circumference, per tube.
        Af = ((Me.Width / 1000) - NoFins * Tf) * Me.TubesHigh * 3.14 * Me.TubeOD

        '3.4 the surface area of the external area of the fin is calculated

        Dim Ae As Double
        '"SAe=2*Nf*Z*(Ro*Se-0.785*(Do+2*Tf)^2)"
        Ae = 2 * NoFins * Me.TubesHigh * (Me.RowPitch * Me.TubePitch - 0.785 * (Me.TubeOD + 2 * Tf) ^ 2)
        ' Fin area counts both faces of each fin around every tube, less the tube hole (0.785 is
        ' pi/4) widened by two fin thicknesses.
        ExtArea = Af + Ae

        ' No fins: bare tube surface only.
        If FinDensity = 0 Then
            ExtArea = (Me.Width / 1000) * (Me.TubesHigh) * 3.14 * Me.TubeOD
        End If

        ' Needs IntArea from InternalSurfaceArea, which is also per row, so the ratio does not
        ' depend on rows.
        SurfaceRatio = ExtArea / IntArea
        SurfaceDensity = ExtArea / ((Me.Width / 1000) * (Me.TubesHigh) * Me.TubePitch)

    End Sub

#End Region

    'fin material selection + resistance of fins based on fin material Note Pg43 HEATPIPE Co89.08R1
#Region "Fin Resistance is Calculated BAsed on the Fin Material"
    ''' <summary>
    ''' Fixed fin resistances by tube size, material and thickness. A material not listed for the
    ''' tube size keeps the value already in FinResistance.
    ''' </summary>
    Friend Sub FinResistanceCalc()

        If Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then
            If Fin_Material = FinMat_CC.Aluminium_015_Rippled Or Fin_Material = FinMat_CC.Aluminium_015_Louvre Then
                FinResistance = 0.0077
            End If
            If Fin_Material = FinMat_CC.Aluminium_025_Rippled Or Fin_Material = FinMat_CC.Aluminium_025_Louvre Then
                FinResistance = 0.0048
            End If
            If Fin_Material = FinMat_CC.Aluminium_040_Rippled Then
                FinResistance = 0.0032
            End If
            If Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Or Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Then
                FinResistance = 0.0077
            End If
            If Fin_Material = FinMat_CC.Copper_015_Rippled Or Fin_Material = FinMat_CC.Copper_015_Louvre Then
                FinResistance = 0.005
            End If
            If Fin_Material = FinMat_CC.Copper_025_Rippled Or Fin_Material = FinMat_CC.Copper_025_Louvre Then
                FinResistance = 0.0031
            End If
            ' Aluminium 0.15 at 6 FPI or fewer takes the same value as the 0.25 fin.
            If Fin_Material = FinMat_CC.Aluminium_015_Rippled And FinDensity <= 6 Then
                FinResistance = 0.0048
            End If
            If Fin_Material = FinMat_CC.Aluminium_015_Louvre And FinDensity <= 6 Then
                FinResistance = 0.0048
            End If
        End If

        If Me.Tube_Diameter = TubeDia.Tube_Dia_16mm Then
            If Fin_Material = FinMat_CC.Aluminium_015_Rippled Then
                FinResistance = 0.0062
            End If
            If Fin_Material = FinMat_CC.Aluminium_025_Rippled Then
                FinResistance = 0.0039
            End If
            If Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_Rippled Then
                FinResistance = 0.0062
            End If
            If Fin_Material = FinMat_CC.Copper_015_Rippled Then
                FinResistance = 0.004
            End If
            If Fin_Material = FinMat_CC.Copper_025_Rippled Then
                FinResistance = 0.0025
            End If
            If Fin_Material = FinMat_CC.Aluminium_015_Rippled And FinDensity <= 6 Then
                FinResistance = 0.0039
            End If
        End If

        ' Bare tubes have no fin resistance.
        If FinDensity = 0 Then FinResistance = 0

    End Sub
#End Region

#Region "calulated the internal Heat transfer surface area"
    Friend Sub InternalSurfaceArea()
        IntArea = TubesHigh * 3.14 * TubeID * (Me.Width / 1000)
    End Sub
#End Region

#Region "calculates the Coil order code which identifies the coil type"
    ''' <summary>
    ''' The code is tube size, fluid letters, circuit type, FPI, a dot, rows, a dash, tubes high at
    ''' 31.75 mm, then Tx and the width. Example: 12WH10.4-25Tx1500.
    ''' </summary>
    Friend Sub DefineCoilCode()
        Dim TubeSize As String = String.Empty

        If Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then

            TubeSize = "12"
        End If
        If Me.Tube_Diameter = TubeDia.Tube_Dia_16mm Then
            TubeSize = "16"
        End If

        Dim LiquidType As String = String.Empty

        LiquidType = "W"
        ' Steam coils use W as well. Refrigerant is DC when the air is colder than the refrigerant
        ' and DE otherwise.
        If Not Me.Coil_Type = CoilType.Water And Not Me.Coil_Type = CoilType.Steam Then

            If AirOnDB < Me.Ref.RefrigTemperature Then
                LiquidType = "DC"
            Else
                LiquidType = "DE"

            End If
        End If

        Dim CircType As String = String.Empty
        CircType = CircuitType


        Dim FinDens As String = String.Empty
        FinDens = FinDensity
        Dim Rows As String = String.Empty
        Rows = NoRows
        Dim Tubes As String = String.Empty
        Tubes = TubesHighDubai
        Dim Width1 As String = String.Empty
        Width1 = Width
        Coil_Code = TubeSize & LiquidType & CircType & FinDens & "." & Rows & "-" & Tubes & "Tx" & Width1
    End Sub
#End Region

    Dim mCC As String
    Friend Property Coil_Code() As String
        Get
            Return mCC
        End Get
        Set(ByVal value As String)
            mCC = value
        End Set
    End Property

    Friend Sub AirSidePD()
        'Calculation is based on a Pressure drop per row of tubes and this is then multiplied by the number of rows

        If (Me.Fin_Material = FinMat_CC.Aluminium_015_Rippled Or Me.Fin_Material = FinMat_CC.Aluminium_015_Louvre) And Me.FinDensity <= 6 Then
            ' Changes the Tf field, so later calls also see the 0.25 mm thickness.
            Tf = 0.00025
        End If

        'finspace
        Dim FinSpace As Double
        ' Clear gap between fins in mm over the tube diameter in mm. Example: 10 FPI, 0.15 mm fins
        ' and a 12.3 mm tube give 2.39 / 12.3 = 0.194.
        If Not Me.FinDensity = 0 Then FinSpace = (25.39999 / Me.FinDensity - Tf * 1000) / (TubeOD * 1000)

        Dim Jx, Kx, mx, nx, n1x As Double

        If Not Me.FinDensity = 0 Then 'fins installed
            If Me.Fin_Material = FinMat_CC.Aluminium_015_Louvre Or Me.Fin_Material = FinMat_CC.Aluminium_025_Louvre Or Me.Fin_Material = FinMat_CC.Aluminium_Vinyl_Coated_015_louvre Or Me.Fin_Material = FinMat_CC.Copper_015_Louvre Or Me.Fin_Material = FinMat_CC.Copper_025_Louvre Then   'louvre
                'these are the factors to calculate the air pressure drop on a dry surface as derived from the Heapipe tech 25-6
                Jx = 0.67 * 10
                Kx = -0.36
                n1x = -1.322

            ElseIf Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then
                '12mm tube/ rippled
                Jx = 4.3 'factor
                Kx = -0.36   'index
                n1x = -1.034
            End If

            ' Runs after the choice above, so every 16mm coil ends with these factors.
            If Me.Tube_Diameter = TubeDia.Tube_Dia_16mm Then
                '16mm tube rippled
                Jx = 1.12 * 10 'factor
                Kx = -0.36   'index
                n1x = -0.74
            End If

            '8.1.2
            nx = Jx * AirSideReynolds ^ Kx * FinSpace ^ n1x
            '8.2.3 calculate the difference
            mx = 0.5 * (Me.Vmax ^ 2) * AirDensity  'Pa

            ' Drop per row is the correlation factor times the velocity pressure at Vmax.
            AirSidePDperRow = mx * nx 'Pa
        Else
            'there is no fins installed on this coil therefore this is the pressure drop per row of tubes only
            AirSidePDperRow = 0.22 * Vmax ^ 1.87
        End If

        TotalAirPressDrop()

    End Sub

    Friend Sub TotalAirPressDrop()

        ' The eliminator figure adds 20 times the square of half the face velocity. Example: 2.5
        ' m/s adds 31.25 Pa.
        AirPressDrop = AirSidePDperRow * NoRows
        AirPressDropElim = AirPressDrop + ((Me.ActualFaceVelocity / 2) ^ 2) * 20
    End Sub

    Dim mRef As Ref_Type
    Public Property Refrigerant_Type() As Ref_Type Implements Combination.Refrigerant_Type
        Get
            Return mRef
        End Get
        Set(ByVal value As Ref_Type)
            mRef = value
        End Set
    End Property

    Sub RefrigPD()
        Dim RowsPerCircuit As Double
        Dim EquivLength As Double
        Dim Hc As Double
        Dim Ref As Refrigerant = Me.Ref

        'Established the velocity
        Me.TubeVelocity = Me.Fluid_Flow_Rate / (NoCircuits * Me.TubeXSA * 1000)

        'Gives the number of rows of tubes in a circuit. If the number of circuits = number of tubes high
        'then there is only one row of tubes per circuit; if as in the Hs coildifferent circuts run per
        'row you go up the first tubes across then up again and so on this implies there are 2 rows of tubes
        'in a circuit.

        RowsPerCircuit = NoRows * Me.TubesHigh / NoCircuits
        NumberReturnBends = RowsPerCircuit - 1

        If Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then
            Hc = 0.5
        Else
            Hc = 1
        End If
        'nr no rows in a circuit

        EquivLength = (Me.Width / 1000 * RowsPerCircuit + NumberReturnBends * Hc)

        ' Empirical drop in Pa, proportional to velocity squared and equivalent length. Grooved
        ' tubes add 30% and 12mm tubes a further 16/12.
        ActualBlockPD = (TubeVelocity ^ 2) * 3000 * EquivLength * 2

        If Me.Tube_Type = Heatpipe_Library.Tube.Grooved_Tube Then
            ActualBlockPD = ActualBlockPD * 1.3
        End If

        'For a multiplecircuit Moose coil
        If Me.Tube_Diameter = TubeDia.Tube_Dia_12mm Then
            ActualBlockPD = ActualBlockPD * 16 / 12
        End If

        ActualHeaderPD = 0

        ActualFluidPD = (ActualBlockPD + ActualHeaderPD) / 1000

        Ref.ActualRefrigPD = Me.ActualFluidPD / 1000 '(kPa)

        If Me.Refrigerant_Type = Ref_Type.R22 Then
            ' The temperature drop is the saturation temperature at the pressure less the one at
            ' the pressure reduced by the drop.
            Ref.ActualRefrigTD = Ref.R22_Temperature(Ref.RefrigPressure) - _
            Ref.R22_Temperature(Ref.RefrigPressure - Ref.ActualRefrigPD)
        End If
        If Me.Refrigerant_Type = Ref_Type.R134a Then
            Ref.ActualRefrigTD = Ref.R134a_Temperature(Ref.RefrigPressure) - _
           Ref.R134a_Temperature(Ref.RefrigPressure - Ref.ActualRefrigPD)
        End If
        If Me.Refrigerant_Type = Ref_Type.R407c Then
            Ref.ActualRefrigTD = Ref.R407c_Temperature(Ref.RefrigPressure) - _
           Ref.R407c_Temperature(Ref.RefrigPressure - Ref.ActualRefrigPD)
        End If
        If Me.Refrigerant_Type = Ref_Type.R410a Then
            Ref.ActualRefrigTD = Ref.R410a_Temperature(Ref.RefrigPressure) - _
           Ref.R410a_Temperature(Ref.RefrigPressure - Ref.ActualRefrigPD)
        End If
        ' Clears only the local reference; Me.Ref keeps the results.
        Ref = Nothing
    End Sub


    Dim mTT As Tube
    Public Property Tube_Type() As Tube Implements Combination.Tube_Type
        Get
            Return mTT
        End Get
        Set(ByVal value As Tube)
            mTT = value
        End Set
    End Property
End Class
