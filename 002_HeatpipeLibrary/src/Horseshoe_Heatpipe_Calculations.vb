''' <summary>
''' Effectiveness, the air states around the cooling coil, the pre-cool saving and the costing of
''' the horseshoe heat pipe. Go runs the air-state steps in order: position 1, the coil-off state
''' (position 3), position 4, then position 2.
''' </summary>
Partial Public Class Horseshoe_Heatpipe

    ''' <summary>
    ''' Percent. In selection mode it is the effectiveness the given reheat-off dry bulb needs, since
    ''' rows and FPI are still being sized; otherwise the rating of the given rows and FPI.
    ''' </summary>
    Friend ReadOnly Property Effectiveness() As Double
        Get
            If Me.OptSelection Then
                mEffectiveness = 100 * (Positon_4.Dry_Bulb - Positon_3.Dry_Bulb) / (Positon_1.Dry_Bulb - Positon_3.Dry_Bulb)
            Else
                Dim ps As New Psychrometric
                mEffectiveness = 100 * ps.Effectiveness(Me.Fin_Type, Me.Fins_Per_Inch, Me.No_Of_Rows, Me.ActualFaceVelocity, Me.Heat_Transfer_Coefficient_Factor, Me.Fin_Resistance(Me.Fins_Per_Inch), Me.Tube_Pitch, Me.Row_Pitch, Me.Heat_Transfer_Coefficient_Index, Me.optWater, Me.Application_Type, Me.Width)
            End If
            Return mEffectiveness
        End Get
    End Property

    ''' <summary>
    ''' Completes the pre-cool air-on state from its dry bulb and the wet bulb or RH given.
    ''' </summary>
    Friend Sub Cal_Air_On_Heatpipe_Precool()
        Dim ps As New Psychrometric
        Dim db As Double = Positon_1.Dry_Bulb
        Dim hum As Double
        If Me.OptWetBulb Then
            hum = ps.Humidity_Ratio_WB(Positon_1.Wet_Bulb, db)
            Positon_1.Relative_Humidity = ps.Relative_Humidity(db, hum)
        Else
            hum = ps.Humidity_Ratio_RH(db, Positon_1.Relative_Humidity)
            Positon_1.Wet_Bulb = ps.Wet_Bulb_Temperature(db, Positon_1.Relative_Humidity, hum)
        End If
        Positon_1.Humidity_Ratio = hum
        Positon_1.Enthaply = ps.Enthalpy(db, hum)
    End Sub

    ''' <summary>
    ''' Completes the reheat air-off state (position 4). Reheat is sensible only, so it keeps the
    ''' coil-off humidity ratio; when rating, its dry bulb follows from the effectiveness.
    ''' </summary>
    Friend Sub Cal_Air_On_Heatpipe_Reheat()
        Dim ps As New Psychrometric
        If Not Me.OptSelection Then
            Positon_4.Dry_Bulb = Positon_3.Dry_Bulb + Me.Effectiveness / 100 * (Positon_1.Dry_Bulb - Positon_3.Dry_Bulb)
            Positon_4.Humidity_Ratio = Positon_3.Humidity_Ratio
            Positon_4.Relative_Humidity = ps.Relative_Humidity(Positon_4.Dry_Bulb, Positon_4.Humidity_Ratio)
            Positon_4.Wet_Bulb = ps.Wet_Bulb_Temperature(Positon_4.Dry_Bulb, Positon_4.Relative_Humidity, Positon_4.Humidity_Ratio)
        ElseIf Me.OptWetBulb Then
            Positon_4.Relative_Humidity = ps.Relative_Humidity(Positon_4.Dry_Bulb, Positon_4.Humidity_Ratio)
        Else
            Positon_4.Wet_Bulb = ps.Wet_Bulb_Temperature(Positon_4.Dry_Bulb, Positon_4.Relative_Humidity, Positon_4.Humidity_Ratio)
        End If
        Positon_4.Enthaply = ps.Enthalpy(Positon_4.Dry_Bulb, Positon_4.Humidity_Ratio)
    End Sub

    ''' <summary>
    ''' Pre-cool air-off state (position 2): the air-on state cooled by the effectiveness at constant
    ''' humidity ratio. Where that would pass saturation, moisture condenses: the enthalpy falls by the
    ''' reheat gain and the air leaves saturated.
    ''' </summary>
    Friend Sub Cal_Air_off_Heatpipe_Precool()
        Dim ps As New Psychrometric
        Dim db, rh, hum, entho As Double
        db = Positon_1.Dry_Bulb - Me.Effectiveness / 100 * (Positon_1.Dry_Bulb - Positon_3.Dry_Bulb)
        hum = Positon_1.Humidity_Ratio
        rh = ps.Relative_Humidity(db, hum)
        entho = ps.Enthalpy(db, hum)
        If rh >= 100 Then
            entho = Positon_1.Enthaply - (Positon_4.Enthaply - Positon_3.Enthaply)
            db = ps.HPD_Saturation_Temperature(entho, db)
            rh = 100
            hum = ps.Humidity_Ratio_RH(db, rh)
        End If
        Positon_2.Dry_Bulb = db
        Positon_2.Humidity_Ratio = hum
        Positon_2.Relative_Humidity = rh
        Positon_2.Wet_Bulb = ps.Wet_Bulb_Temperature(db, rh, hum)
        Positon_2.Enthaply = entho
    End Sub

    ''' <summary>
    ''' Pre-cool load taken off the cooling coil, in kW.
    ''' </summary>
    Private ReadOnly Property Pre_Cool_Saving() As Double Implements Horseshoe.Pre_Cool_Saving
        Get
            mPreCoolSave = (Positon_1.Enthaply - Positon_2.Enthaply) * 1.2 * Me.Air_Flow_Rate
            Return mPreCoolSave
        End Get
    End Property

    ''' <summary>
    ''' Prices the heat pipe from its rows, FPI and tubes high, so Go must have run. Both legs of
    ''' the horseshoe are finned over the coil width, and the wrap-arounds span the internal depth.
    ''' </summary>
    Private Sub Costing(ByVal Casing_Material As CasingMat) Implements Horseshoe.Costing
        Dim hc As New HorseshoeCosting
        Dim FC, TS, BS, BRZ, BFG, EPC, SPLC, CSPC, CPLC As Double
        Dim NTR As Integer = Tubes_High
        Dim NRO As Integer = No_Of_Rows
        Dim DEPTH As Integer = Depth_HP
        Dim Finnedwidth As Long = CType(Width * 2, Long)
        Me.Casing_Mat = Casing_Material
        Me.CostingType = CV.CostingType

        FC = hc.Fin_Costing(Fins_Per_Inch, NRO, NTR, Finnedwidth, Fin_Material)
        TS = hc.Tube_Costing(Finnedwidth, NRO, NTR)
        BS = hc.Bend_Costing(NRO, NTR)
        BRZ = hc.Braze_Costing(NRO, NTR)
        ' Refrigerant also prices the wrap-arounds and tails, so read those after it.
        _RCost = hc.Refrigerant(NTR, NRO, Tube_Diameter, CType(Width, Long), Internal_Depth)
        If Coating = CoatingType.Blygold_Fins Or Coating = CoatingType.Blygold_Case Then
            BFG = hc.Blygold_Costing(NRO, NTR, Finnedwidth)
        End If
        Var4 = FC + TS + BS + BRZ + _RCost + hc.Wrap_Around_Cost + hc.Tail_Cost + BFG
        Var5 = ((Var4 - BFG) * 0.4) + (BFG * 0.1)

        EPC = hc.End_Plate_Cost(NTR, NRO, Casing_Mat, DEPTH)
        SPLC = hc.Side_Plate_Cost(Finnedwidth, NRO, Casing_Mat, DEPTH)
        CSPC = hc.CSP_Cost(NTR, Casing_Mat, NRO, DEPTH)
        CPLC = hc.Cover_Plate_Cost(NTR, Casing_Mat, NRO, DEPTH)
        Var6 = ((EPC * 2) + (SPLC * 2) + (CPLC * 2) + (CSPC * No_Of_CSP)) * 1.3

        _BlockCost = Var4
        _LabCost = Var5
        _PrimeCost = Var4 + Var5 + Var6
        _Refrig = Globel.Refrig
        _WrapArounds = Globel.WrapAround
        _Tube = Globel.TubeWeight
        FinCost = FC
        WeightofFins = Globel.FinWeight
        CopperCost = TS
        CopperWeight = Globel.TubeWeight
        BrazingCharge = BRZ
        TotalRefrigerantCost = _RCost
        TotalWrapAroundCost = hc.Wrap_Around_Cost
        TotalBlockPriceCost = Var4
        CostPrice = _PrimeCost

        Margin = _costMultiplier
        Ex_Works_Price_UK = hc.Ex_Works_Price_UK(Margin, Var4, Var6, Var5, Fin_Material, Coating, "hpd", False)

        ' An expired licence zeroes the price and adds "0" to the shared error list as the marker.
        If isLicExpired Then
            Ex_Works_Price_UK = 0
            ExceptionCollection.Add("0")
        End If
        ' Without internal authentication the cost breakdown is zeroed; the price and the
        ' bill-of-material quantities (Var7 to Var9) stay.
        If Not InternalIsAuthenticated Then
            _RCost = 0
            _LabCost = 0
            _BlockCost = 0
            _PrimeCost = 0
            mBC = 0
            mLC = 0
            mSMC = 0
            Margin = 0
        End If
    End Sub

End Class
