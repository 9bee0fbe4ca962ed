''' <summary>
''' Prices a straight heat pipe coil by extending Horseshoe_Heatpipe with drain pan, orientation and
''' eliminator options. Costing stores the chosen options on the instance and sums component costs
''' from a StraightCosting helper into Var4. It derives Var5 from Var4, builds Var6 from plates,
''' drain pan and support panels, and passes all three with the margin to Ex_Works_Price_UK.
''' No_Of_CSP and Depth_HP recompute from current dimensions on every read, so the options they
''' depend on must be set before they are read.
''' </summary>
Public Class Straight_Heatpipe
    Inherits Horseshoe_Heatpipe
    Implements Straight
#Region " Private "
    Private mNCSP As Integer
    Private mDPType As DrainpanType
    Private mOrientation As OrientationType
    Private mEliminators As Eliminators
    Private mDepth As Integer
    ''' <summary>
    ''' The order of steps matters. OptEliminators and Drainpan_Type are assigned before Depth_HP is
    ''' read and before the drain pan branch runs, because both depend on them. Casing_Mat is
    ''' likewise set before FMAT copies it.
    ''' </summary>
    Private Sub Costing(ByVal Casing_Material As CasingMat, ByVal DrainpanType As DrainpanType, _
                        ByVal Orientation As OrientationType, ByVal OptEliminators As Eliminators) _
                            Implements Straight.Costing
        Dim mobjCosting As New StraightCosting
        Dim FC, TS, BS, BRZ, BFT, R22, TCO, BFG As Double
        Dim Finnedwidth As Long
        ' CRJ is a fixed 9.76 that is added to every coil total regardless of size.
        Dim CRJ As Double = 9.76
        Dim EPC As Double = 0
        Dim SPLC As Double = 0
        Dim CSPC1 As Double = 0
        Dim CPLC1 As Double = 0
        Dim DPC1 As Double = 0

        Dim NTR As Integer = Tubes_High
        Dim NRO As Integer = No_Of_Rows
        Dim NPPI As Integer = Fins_Per_Inch
        Me.Casing_Mat = Casing_Material
        Dim FMAT As CasingMat = Casing_Mat
        ' Finned width is twice Width. No_Of_CSP repeats the same doubling, so the two
        ' calculations must stay in step.
        Finnedwidth = CType(Width * 2, Long)
        FC = mobjCosting.Fin_Costing(NPPI, NRO, NTR, Finnedwidth, Fin_Material)
        TS = mobjCosting.Tube_Costing(Finnedwidth, NRO, NTR)
        BS = mobjCosting.Bend_Costing(NRO, NTR)
        BRZ = mobjCosting.Braze_Costing(NRO, NTR)
        BFT = mobjCosting.Tail_Costing(NRO, NTR)
        R22 = mobjCosting.R22_Costing(NRO, NTR, Finnedwidth, Height)
        ' The None test is implied by the two Blygold tests, so only those two coatings add a
        ' coating cost.
        If Coating <> CoatingType.None AndAlso (Coating = CoatingType.Blygold_Fins Or Coating = CoatingType.Blygold_Case) Then
            BFG = mobjCosting.Blygold_Costing(NRO, NTR, Finnedwidth)
        Else
            BFG = 0
        End If
        Me.OptEliminators = OptEliminators
        Me.Drainpan_Type = DrainpanType
        Dim DEPTH As Integer = Depth_HP
        ' Eliminator cost depends on Width rather than the doubled finned width.
        If Me.OptEliminators = Eliminators.Yes Then
            TCO = mobjCosting.Eliminator_Costing(Width, NTR, Tube_Pitch)
        Else
            TCO = 0
        End If
        'insert cover plates, drain pan and coil support frame
        Var4 = FC + TS + BS + BRZ + CRJ + R22 + BFT + BFG + TCO

        ' Coating cost takes a 0.1 share instead of 0.4. For example, Var4 = 1000 and BFG = 100
        ' give Var5 = 900*0.4 + 100*0.1 = 370.
        Var5 = ((Var4 - BFG) * 0.4) + (BFG * 0.1)
        EPC = mobjCosting.End_Plate_Cost(NTR, NRO, FMAT, DEPTH)
        SPLC = mobjCosting.Side_Plate_Cost(Finnedwidth, NRO, FMAT, DEPTH)
        CSPC1 = mobjCosting.CSP_Cost(NTR, FMAT, NRO, DEPTH)
        CPLC1 = mobjCosting.Cover_Plate_Cost(NTR, FMAT, NRO, DEPTH)
        ' With a drain pan, one side plate is counted plus the pan cost, which is a perforated
        ' base for the two perforated types. Without a pan, two side plates are counted. Both
        ' totals are scaled by 1.3.
        If Drainpan_Type <> DrainpanType.None Then
            If Drainpan_Type = DrainpanType.Perforated_Base_Galvanised_Sheet Or _
            Drainpan_Type = DrainpanType.Perforated_Base_Stainless_Sheet Then
                DPC1 = mobjCosting.Perforated_Base_Cost(Drainpan_Type, FMAT, NRO, Finnedwidth, DEPTH)
            Else
                DPC1 = mobjCosting.Drainpan_Cost(Drainpan_Type, FMAT, NRO, Finnedwidth, DEPTH)
            End If
            ' Example: EPC 50, SPLC 40, DPC1 60, CPLC1 20 and CSPC1 10 with three panels give
            ' 100+40+60+40+30 = 270, which becomes 351 after the 1.3 factor.
            Var6 = (EPC * 2) + SPLC + DPC1 + (CPLC1 * 2) + (CSPC1 * No_Of_CSP)
            Var6 = Var6 * 1.3
        Else
            Var6 = (EPC * 2) + (SPLC * 2) + (CPLC1 * 2) + (CSPC1 * No_Of_CSP)
            Var6 = Var6 * 1.3
        End If
        ' Margin comes from _costMultiplier rather than a parameter, so that field must hold the
        ' intended multiplier before Costing runs.
        Margin = _costMultiplier
        Ex_Works_Price_UK = mobjCosting.Ex_Works_Price_UK(Margin, Var4, Var6, Var5, Fin_Material, Coating, "hpd", False)
    End Sub
    ''' <summary>
    ''' Copper fins switch from one panel to three above a finned width of 2400; other fin materials
    ''' switch above 3000. For example, Width 1300 gives 2600, which means three panels for copper
    ''' and one otherwise. The property rewrites mNCSP on every read.
    ''' </summary>
    Friend ReadOnly Property No_Of_CSP() As Integer
        Get
            Dim Finnedwidth As Long
            Finnedwidth = CType(Width * 2, Long)
            If Fin_Material = FinMat.Copper Then
                If Finnedwidth <= 2400 Then
                    mNCSP = 1    'No of CS Panels 
                Else
                    mNCSP = 3
                End If
            Else
                If Finnedwidth <= 3000 Then
                    mNCSP = 1    'No of CS Panels 
                Else
                    mNCSP = 3
                End If
            End If


            Return mNCSP
        End Get
        
    End Property

    Friend Property Drainpan_Type() As DrainpanType
        Get
            Return mDPType
        End Get
        Set(ByVal Value As DrainpanType)
            mDPType = Value
        End Set
    End Property

    Friend Property Orientation() As OrientationType
        Get
            Return mOrientation
        End Get
        Set(ByVal Value As OrientationType)
            mOrientation = Value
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
    ''' <summary>
    ''' Depth grows by 35 for each row beyond two and by a further 180 with eliminators. For
    ''' example, 4 rows with eliminators give 185 + 70 + 180 = 435. Fewer than two rows bring it
    ''' below 185.
    ''' </summary>
    Friend ReadOnly Property Depth_HP() As Integer
        Get
            mDepth = 185 + ((No_Of_Rows - 2) * 35)
            If OptEliminators = Eliminators.Yes Then
                mDepth += 180
            End If
            Return mDepth
        End Get

    End Property
#End Region


End Class
