Imports System.Math

''' <summary>
''' Base costing routines shared by all coil builds. HorseshoeCosting and StraightCosting replace
''' the Overridable methods; the rest, including both Ex_Works_Price_UK overloads, run as written
''' here. Widths and depths are in millimetres and are divided by 1000 to give metres.
''' </summary>
Public Class GeneralCosting


    '****************************Material Specification*******************************


#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' Coated Heresite Coil Price  from SD91285090
    ''' </summary>
    ''' <returns>The coil price in sterling</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Function HeresiteCosting() As Double

    End Function

#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' Coated Thermo Guard Coil Price  from SD91285090
    ''' </summary>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Function ThermoCosting() As Double

    End Function

    ''' <summary>
    ''' Fin height grows by 1.0826771653543308 per row, rounded to 2 places, and is multiplied by
    ''' tubes high and by 2.54 twice. Example, 4 rows, 10 high, aluminium at 10 FPI: 4.33, then
    ''' 279.35, then x0.014 = 3.911, then x2.7 = 10.56 a fin. 1000 wide: x1000 x10 / 1000 = 105.6,
    ''' then x18.61 = 1965.14.
    ''' </summary>
    Friend Overridable Function Fin_Costing(ByVal FPI As Integer, ByVal Rows As Integer, ByVal TubesHigh As Integer, ByVal Width As Double, ByVal FinMat As FinMat) As Double

        Dim mW, mWF, mWTF, mWSF, mCV, mCC, mFd As Double

        mW = Width * FPI


        '        THE AVARAGE SINGLE FIN HEIGHT IS FOUND

        mWF = Round(1.0826771653543308 * Rows, 2)


        '        THE AVARAGE SINGLE FIN WEIGHT IS FOUND

        mWTF = 0
        mWTF = TubesHigh * 2.54 * mWF * 2.54

        '        THE FIN WEIGHT IS FOUND

        mWSF = 0
        mCV = 0
        mCC = 0

        ' The 0.025 factor applies only to aluminium at exactly 6 FPI; any other material or FPI
        ' uses 0.014.
        If FinMat = FinMat.Aluminium And FPI = 6 Then
            mCV = 0.025
        Else
            mCV = 0.014
        End If

        mWSF = mCV * mWTF

        '        THE FIN DENSITY IS DETERMINED

        mFd = 0
        ' Copper density is 8.9 here, while the overrides use 8.96.
        If FinMat = FinMat.Copper Then
            mCC = 8.9
        Else
            mCC = 2.7

        End If

        mFd = mWSF * mCC
        mW = mW * mFd / 1000

        Dim mCPK As Double = 0

        ' The rates are CV.CV1 to CV.CV3. Any other FinMat leaves the
        ' rate at 0, so the fin cost is 0.
        Select Case FinMat
            '        'THE FIN magnitude IS DETERMINED
            Case FinMat.Aluminium
                mCPK = CV.CV1
            Case FinMat.Copper
                mCPK = CV.CV2
            Case FinMat.Vinyl
                mCPK = CV.CV3
        End Select

        Fin_Costing = mW * mCPK

    End Function

    ''' <summary>
    ''' Tube count is TubesHigh / 1.25 rounded to a whole number, times rows. The width term adds 2%
    ''' to Width before scaling by 145 and 0.0254. The sum is priced at 44.18, the CV4 tube rate.
    ''' </summary>
    Friend Overridable Function Tube_Costing(ByVal Width As Long, ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double

        Dim mPN, mPL, mPCMad As Double
        mPN = 0
        mPN = Round(TubesHigh / 1.25, 0)
        mPL = 0
        mPL = Rows * mPN
        mPCMad = 0
        mPCMad = 145 * (Width + 0.02 * Width) * 0.0254
        Tube_Costing = (mPL + mPCMad) * CV.CV4

    End Function

    ''' <summary>
    ''' Two bends per tube per row, so 4 rows x 10 high gives 80.
    ''' </summary>
    Friend Overridable Function Bend_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double

        Bend_Costing = Rows * TubesHigh * 2

    End Function


#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    '''     LIST PRICE BLYGOLD TUBE£
    ''' </summary>
    ''' <returns>The coil price in old-fashion pounds</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Overridable Function Blygold_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer, ByVal Width As Long) As Double

        Dim mPR, mP, mC As Double
        mC = 0.0381
        mPR = 0
        mP = 0

        ' Only 1 to 4, 6 and 8 rows have a price. Rows of 5, 7 and 9 fall to 0 here, rows of 10
        ' and more fall to 0 through the Rows < 10 test, and all of these end at the 52 minimum.
        Select Case Rows
            Case 1
                mPR = CV.CV13
            Case 2
                mPR = CV.CV14
            Case 3
                mPR = CV.CV15
            Case 4
                mPR = CV.CV16
            Case 6
                mPR = CV.CV17
            Case 8
                mPR = CV.CV18
            Case Else
                mPR = 0
        End Select

        '        THE TOTAL BLYGOLD TUBE PRICE IS CALCULATED

        If Rows < 10 Then
            ' Example, 20 high, 1500 mm wide, 4 rows: 20 x 0.0381 x 1.5 x 148.5 = 169.7.
            mP = TubesHigh * mC * Width / 1000 * mPR
        End If

        ' INCASE mP is less than minimum order

        If mP < CV.CV19 Then
            mP = CV.CV19
        End If

        Blygold_Costing = mP

    End Function

#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    '''     CONSIDER BRAZING COST AS FIXED VALUE
    ''' </summary>
    ''' <returns>The coil price BRAZING in sterling</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Overridable Function Braze_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double

        ' This charges half of the 0.23 per-tube brazing rate (CV7); the Horseshoe and Straight
        ' overrides charge the full rate. Example, 4 rows x 10 high: 4.6.
        Braze_Costing = Rows * TubesHigh * CV.CV7 * 0.5

    End Function


#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' COATED CASING PARTS C1020 INCLUDED BUT WITH 24 SWG  
    ''' </summary>
    ''' <returns>The coil price in old-fashion pounds</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Overridable Function Side_Plate_Cost(ByVal Width As Long, ByVal Rows As Integer, ByVal CasingMat As CasingMat, ByVal Depth As Integer) As Double
        Dim mSPF, mSP, mSPC1, mSPW As Double

        mSPF = 0
        mSP = 0
        mSPW = Width / 1000
        ' Galvanised, and Mild_Steel with it, is rated at 5.65 (CV23). Stainless_316 is 24
        ' and every other material is 20. The same three-way rate appears in each plate, drain pan
        ' and base method.
        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mSPC1 = CV.CV23
        ElseIf (CasingMat = Heatpipe_Library.CasingMat.Stainless_316) Then
            mSPC1 = 24
        Else
            mSPC1 = 20
        End If
        ' Sheet area adds 0.124 m to both width and depth. Example, 1000 wide, 500 deep, 4 rows,
        ' rate 5.65: 1.124 x 0.624 x 5.65 = 3.96, plus 0.5 x 19.907 x 12 = 119.44, for a total of
        ' 123.40.
        mSPF = (mSPW + 0.124) * (Depth / 1000 + 0.124) * mSPC1
        mSP = 0.5 * ((4.405 * Width / 1000) + 13.15 + 0.784 * (Rows - 1)) * 12
        Side_Plate_Cost = mSPF + mSP
    End Function


#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    '''  SIDE CASING PARTS C1020
    ''' </summary>
    ''' <returns>The coil price in old-fashion pounds</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Overridable Function End_Plate_Cost(ByVal TubesHigh As Integer, ByVal Rows As Integer, ByVal CasingMat As CasingMat, ByVal Depth As Integer) As Double

        Dim mEF, mEP, mEC1 As Double
        mEF = 0
        mEP = 0

        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mEC1 = CV.CV23
        Else
            If (CasingMat = Heatpipe_Library.CasingMat.Stainless_316) Then
                mEC1 = 24
            Else
                mEC1 = 20
            End If

        End If

        ' Plate height is 38.1 mm per tube plus 0.124 m, and depth has 0.18 m added.
        mEF = (TubesHigh * 38.1 / 1000 + 0.124) * (0.18 + Depth / 1000) * mEC1

        mEP = 0.5 * ((0.512 * TubesHigh + 18.683 + 2.747 * (Rows - 1))) * 12

        Return mEF + mEP

    End Function


    Friend Function CSP_Cost(ByVal TubesHigh As Integer, ByVal CasingMat As CasingMat, ByVal Rows As Integer, ByVal Depth As Integer) As Double

        Dim mCF, mCP, mCC1 As Double
        mCF = 0
        mCP = 0

        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mCC1 = CV.CV23
        Else
            If (CasingMat = Heatpipe_Library.CasingMat.Stainless_316) Then
                mCC1 = 24
            Else
                mCC1 = 20
            End If

        End If

        ' Unlike Cover_Plate_Cost, this sheet adds 0.04 m to both sides and the labour term is not
        ' halved.
        mCF = (TubesHigh * 38.1 / 1000 + 0.04) * (Depth / 1000 + 0.04) * mCC1
        mCP = (0.067 + 0.001 * (Rows - 1)) * TubesHigh + 5.572 + 0.387 * (Rows - 1)
        mCP = mCP * 12

        Return mCF + mCP


    End Function


    Friend Function Cover_Plate_Cost(ByVal TubesHigh As Integer, ByVal CasingMat As CasingMat, ByVal Rows As Integer, ByVal Depth As Integer) As Double

        Dim mC1, mCPF, mCPP As Double
        mCPF = 0
        mCPP = 0

        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mC1 = CV.CV23
        Else
            If (CasingMat = Heatpipe_Library.CasingMat.Stainless_316) Then
                mC1 = 24
            Else
                mC1 = 20
            End If

        End If

        ' Depth has no allowance added here, unlike the other plate methods.
        mCPF = (TubesHigh * 0.0381 + 0.124) * (Depth / 1000) * mC1
        mCPP = 0.5 * ((0.067 + 0.001 * (Rows - 1)) * TubesHigh + 5.572 + 0.387 * (Rows - 1))
        mCPP = mCPP * 12

        Cover_Plate_Cost = mCPF + mCPP

    End Function

    Function Ex_Works_Price_UK(ByVal Margin As Double, ByVal Block_Cost_HP As Double, ByVal Sheet_Metal_Cost_HP As Double, ByVal Labour_Cost_HP As Double, ByVal Fin_Material As FinMat, ByVal coating As CoatingType, ByVal hpType As String, ByVal OptRemove As Boolean) As Double
        Dim mMargin, mULK As Double
        Dim mPartners As Integer
        Ex_Works_Price_UK = 0
        ' Margin is taken on selling price: price = cost / (1 - margin/100). A margin of 25 gives
        ' x1.3333, so a block cost of 900 becomes 1200. A margin of 100 makes the multiplier
        ' infinite and CInt throws OverflowException; above 100 the price goes negative.
        mMargin = Margin / 100
        mULK = 0
        mPartners = 0
        mULK = 1 / (1 - mMargin)
        ' CInt rounds halves to even, so 1200.5 becomes 1200.
        Ex_Works_Price_UK = CInt(Block_Cost_HP * mULK) + mPartners
        Dim c As New Conversion
        Ex_Works_Price_UK = c.Round_10(Ex_Works_Price_UK)

        Dim curValue As Decimal = Decimal.One

        Ex_Works_Price_UK = Ex_Works_Price_UK * curValue

    End Function


    Function Ex_Works_Price_UK(ByVal Margin As Long, ByVal Block_Cost_HP As Double, ByVal Sheet_Metal_Cost_HP As Double, ByVal Labour_Cost_HP As Double, ByVal Block_Cost_CC As Double, ByVal Sheet_Metal_Cost_CC As Double, ByVal Labour_Cost_CC As Double, ByVal Fin_Material As FinMat, ByVal coating As CoatingType) As Double
        Dim mMargin As Double
        ' Dividing a Long with / gives a Double, so 25 becomes 0.25, not 0.
        mMargin = Margin / 100

        Dim mULK As Double
        mULK = 0

        Dim mHPCost As Double
        mHPCost = 0

        Dim mSteels As Integer
        mSteels = 0

        Dim mCC As Integer
        mCC = 0

        Dim mFin_Increment As Integer = 50
        '  EXTRA FOR COPPER FINS

        mULK = 1 / (1 - mMargin)

        ' Heat pipe block, sheet metal and labour carry a 1.2 factor before margin, as does the
        ' coil part below.
        mHPCost = (Block_Cost_HP + Sheet_Metal_Cost_HP + Labour_Cost_HP) * 1.2

        ' Sheet_Metal_Cost_HP is included in mHPCost and subtracted here with the same 1.2 / (1 -
        ' margin) factor. The two cancel, so the result does not depend on it. Math.Round rounds
        ' halves to even.
        mCC = CType(Math.Round((Block_Cost_CC + Labour_Cost_CC + Sheet_Metal_Cost_CC - Sheet_Metal_Cost_HP) * 1.2 / (1 - mMargin) + (mHPCost * mULK)), Integer)

        ' Adds 6%, rounded. Example: margin 25, HP costs 300/100/100 and coil costs 200/150/100
        ' give mHPCost 600, mCC = 350 x 1.6 + 800 = 1360, and mSteels = 82.
        mSteels = CType(Math.Round(mCC * 6 / 100), Integer)

        ' The 50 is added for every fin material; copper then takes x1.1 and the others x1.05.
        ' Continuing the example with aluminium: 1492 x 1.05 = 1566.6, converted to 1567.
        If Fin_Material = FinMat.Copper Then
            Ex_Works_Price_UK = CType(Math.Round((mCC + mSteels + mFin_Increment) * 1.1), Integer)
        Else

            Ex_Works_Price_UK = CType((mCC + mSteels + mFin_Increment) * 1.05, Integer)
        End If

        ' Coating multiplies the figure after it has been rounded, so the value is fractional
        ' again before Round_10. Heresite turns 1567 into 1723.7.
        Select Case coating
            Case CoatingType.Heresite_Fins, CoatingType.Heresite_Case
                Ex_Works_Price_UK *= 1.1
            Case CoatingType.Thermo_Guard_Fins
                Ex_Works_Price_UK *= 1.2
            Case Else
                'Do Nothing
        End Select
        Dim c As New Conversion
        Ex_Works_Price_UK = c.Round_10(Ex_Works_Price_UK)
        Return Ex_Works_Price_UK

    End Function


End Class


'*************************************************************************
'*************************************************************************
'*************************************************************************
Friend Class HorseshoeCosting
    Inherits GeneralCosting


    ''' <summary>
    ''' Horseshoe coil costing. Only Refrigerant writes Wrap_Around_Cost and Tail_Cost, so read them
    ''' after calling it; before that call they are 0.
    ''' </summary>
    Private mWAC As Double 'Wrap Around Cost (Internal)
    Friend Property Wrap_Around_Cost() As Double
        Get
            Return mWAC
        End Get
        Private Set(ByVal value As Double)
            mWAC = value
        End Set
    End Property

    Private mTC As Double 'tail Cost (Internal)
    Friend Property Tail_Cost() As Double
        Get
            Return mTC
        End Get
        Private Set(ByVal value As Double)
            mTC = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses a circuit type from tubes high and width, counts wrap-arounds and tails, and returns
    ''' refrigerant cost at 18.5 (CV20). It also sets Wrap_Around_Cost, Tail_Cost, Globel.Refrig and
    ''' Globel.WrapAround.
    ''' </summary>
    Friend Function Refrigerant(ByVal TubesHigh As Integer, ByVal Rows As Integer, ByVal TubeDiameter As TubeDia, ByVal Width As Long, ByVal internal_depth As Double) As Double


        Dim mType As String
        mType = ""


        Dim mPYSW, mPYSTW As Double
        Dim mC, mC2, mC3 As Double
        mC = 0
        mC2 = 0
        mC3 = 0

        Dim mT, mT2, mT3 As String
        mT = String.Empty
        mT2 = String.Empty
        mT3 = String.Empty

        Dim mP1 As Double
        mP1 = 0
        mPYSW = 0
        mPYSTW = 0

        Dim mCSW, mTMC1 As Double

        mCSW = 0
        mTMC1 = 0
        ' MANIFOLDS TYPE
        Dim mL As Long
        ' Widest coil allowed for each tube diameter; any other diameter uses 2000.
        Select Case TubeDiameter
            Case TubeDia.Tube_Dia_3_8
                mL = 2000
            Case TubeDia.Tube_Dia_1_2
                mL = 2200
            Case TubeDia.Tube_Dia_5_8
                mL = 3000
            Case Else
                mL = 2000
        End Select

        Dim mOAC As Boolean
        ' mOAC is True when the number of tubes high is even.
        If TubesHigh * 0.5 = Int((TubesHigh * 0.5)) Then
            mOAC = True
        End If
        ' The type is A when there are fewer than 16 tubes high or the width is over the limit.
        ' Otherwise the tube count, rounded down to even, is divided by 4: a whole result gives B,
        ' anything else gives C. So 20 or 21 high gives B, and 22 high gives C.
        If TubesHigh < 16 Or Width > mL Then
            mType = "A"
        Else
            Dim mADT1 As Double
            If (mOAC = True) Then
                mADT1 = TubesHigh / 4
            Else
                mADT1 = (TubesHigh - 1) / 4
            End If
            If Int(mADT1) = mADT1 Then
                mType = "B"
            Else
                mType = "C"
            End If
        End If
        ' mPYSW counts wrap-arounds and mPYSTW counts tails, and both scale with rows. The C3
        ' length is used only by types B and C.
        If mType = "A" And mOAC = True Then
            mT = "C1"
            mT2 = "C2"
            mT3 = "N/A"
            mPYSW = (TubesHigh - 2) * Rows
            mPYSTW = (TubesHigh * 0.5 - 1) * Rows
        ElseIf mType = "A" And mOAC = False Then
            mT = "C1"
            mT2 = "C2"
            mT3 = "N/A"
            mPYSW = (TubesHigh - 3) * Rows
            mPYSTW = (TubesHigh * 0.5 - 1.5) * Rows
        ElseIf mType = "B" And mOAC = True Then
            mT = "C1"
            mT2 = "C2"
            mT3 = "C3"
            mPYSW = (TubesHigh * 0.5 + 2) * Rows
            mPYSTW = (TubesHigh * 0.25 + 1) * Rows
        ElseIf mType = "B" And mOAC = False Then
            mT = "C1"
            mT2 = "C2"
            mT3 = "C3"
            mPYSW = (TubesHigh * 0.5 + 1.5) * Rows
            mPYSTW = (TubesHigh * 0.25 + 0.75) * Rows
        ElseIf mType = "C" And mOAC = True Then
            mT = "C1"
            mT2 = "C2"
            mT3 = "C3"
            mPYSW = (TubesHigh * 0.5 + 3) * Rows
            mPYSTW = (TubesHigh * 0.25 + 1.5) * Rows
        ElseIf mType = "C" And mOAC = False Then
            mT = "C1"
            mT2 = "C2"
            mT3 = "C3"
            mPYSW = (TubesHigh * 0.5 + 2.5) * Rows
            mPYSTW = (TubesHigh * 0.25 + 1.25) * Rows
        End If
        mC = 0
        mC2 = 0
        mC3 = 0
        Dim mADT2, mADT3, mADT4 As Double
        mADT2 = 0
        mADT3 = 0
        mADT4 = 0
        mP1 = 0
        If mT = "C1" Then
            ' Each circuit length is width times a per-diameter factor plus 3, rounded to the
            ' nearest half. A fraction below 0.25 rounds down, 0.25 to under 0.75 goes to .5, and
            ' 0.75 or more goes to the next whole number. For 3/8 tube at 1500 wide: C1 13.2
            ' becomes 13, C2 11.4 becomes 11.5, C3 19.95 becomes 20.
            Select Case TubeDiameter
                Case TubeDia.Tube_Dia_3_8
                    mADT2 = Width * 0.0068 + 3
                Case TubeDia.Tube_Dia_1_2
                    mADT2 = Width * 0.0121 + 3
                Case TubeDia.Tube_Dia_5_8
                    mADT2 = Width * 0.0188 + 3
                Case Else
                    mADT2 = Width * 0.0106 + 3
            End Select

            ' GET INTENGER PART INTO MADT3

            mADT3 = Int(mADT2)
            mADT4 = mADT2 - mADT3
            If mADT4 < 0.25 Then  ' GET THE ROUNDSMALLER VALUE
                mC = mADT3

            ElseIf mADT4 >= 0.25 And mADT4 < 0.75 Then
                mC = mADT3 + 0.5
            ElseIf mADT4 >= 0.75 Then
                mC = mADT3 + 1
            Else
                mC = 0
            End If

        End If

        mC2 = 0
        mC3 = 0
        mADT2 = 0
        mADT3 = 0
        mADT4 = 0
        mP1 = 0

        If mT2 = "C2" Then
            Select Case TubeDiameter
                Case TubeDia.Tube_Dia_3_8
                    mADT2 = Width * 0.0056 + 3
                Case TubeDia.Tube_Dia_1_2
                    mADT2 = Width * 0.01 + 3
                Case TubeDia.Tube_Dia_5_8
                    mADT2 = Width * 0.0156 + 3
                Case Else
                    mADT2 = Width * 0.0088 + 3
            End Select

            ' GET INTENGER PART INTO MADT3

            mADT3 = Int(mADT2)
            mADT4 = mADT2 - mADT3


            If mADT4 < 0.25 Then  ' GET THE ROUNDSMALLER VALUE
                mC2 = mADT3
            ElseIf mADT4 >= 0.25 And mADT4 < 0.75 Then
                mC2 = mADT3 + 0.5
            ElseIf mADT4 >= 0.75 Then
                mC2 = mADT3 + 1
            Else
                mC2 = 0
            End If

        End If


        mC3 = 0
        mADT2 = 0
        mADT3 = 0
        mADT4 = 0
        mP1 = 0

        If mT3 = "C3" Then
            Select Case TubeDiameter

                Case TubeDia.Tube_Dia_3_8
                    mADT2 = Width * 0.0113 + 3
                Case TubeDia.Tube_Dia_1_2
                    mADT2 = Width * 0.0201 + 3
                Case TubeDia.Tube_Dia_5_8
                    mADT2 = Width * 0.0312 + 3
                Case Else
                    mADT2 = Width * 0.0176 + 3
            End Select
            ' GET INTENGER PART INTO MADT3
            mADT3 = Int(mADT2)
            mADT4 = mADT2 - mADT3
            If mADT4 < 0.25 Then  ' GET THE ROUNDSMALLER VALUE
                mC3 = mADT3
            ElseIf mADT4 >= 0.25 And mADT4 < 0.75 Then
                mC3 = mADT3 + 0.5
            ElseIf mADT4 >= 0.75 Then
                mC3 = mADT3 + 1
            Else
                mC3 = 0
            End If
        End If
        ' Continuing the example as type B at 20 high: (3 x 20 + 11.5 + 2 x 13) x 0.0284 = 2.769
        ' per row. With 4 rows the cost is 2.769 x 4 x 18.5 = 204.9.
        If mType = "A" And mOAC = True Then
            mP1 = ((TubesHigh * 0.5 - 3) * mC2 + mC * 2) * 0.0284
        ElseIf mType = "A" And mOAC = False Then
            mP1 = ((TubesHigh * 0.5 - 3.5) * mC2 + mC * 2) * 0.0284
        ElseIf mType = "B" And mOAC = True Then
            mP1 = ((TubesHigh * 0.25 - 2) * mC3 + mC2 + mC * 2) * 0.0284
        ElseIf mType = "B" And mOAC = False Then
            mP1 = ((TubesHigh * 0.25 - 2.25) * mC3 + mC2 + mC * 2) * 0.0284
        ElseIf mType = "C" And mOAC = True Then
            mP1 = ((TubesHigh * 0.25 - 2.5) * mC3 + mC2 * 2 + mC * 2) * 0.0284

        ElseIf mType = "C" And mOAC = False Then
            mP1 = ((TubesHigh * 0.25 - 2.75) * mC3 + mC2 * 2 + mC * 2) * 0.0284

        Else
            mP1 = 0

        End If
        Dim mCSTW1 As Double
        mCSTW1 = mP1 * Rows * CV.CV20
        'WRAP AROUND WEIGHT
        mTMC1 = 0.5 * ((2 * (internal_depth + 120)) + ((Rows - 1) * 2) * 27.5) * 1.1
        ' Tube area 0.000016575 m^2 times wrap length in metres times 8960 gives kg per
        ' wrap-around, which is then priced at 29.78. The length is half of twice (depth + 120)
        ' plus 55 per extra row, with 10% added.
        mCSW = 0.000016575 * (mTMC1 / 1000) * CV.cu_Density
        Wrap_Around_Cost = mPYSW * mCSW * CV.CV10  ' FIX PRICE AS SUPPLIED
        Tail_Cost = mPYSTW * CV.CV12    ' fix price 
        Refrigerant = mCSTW1

        ' Globel Variable
        ' Store values in Globel variables to show into bom

        Globel.Refrig = mP1 * Rows
        ' This call leaves mP1 x Rows in Globel.Refrig and the wrap-around count in
        ' Globel.WrapAround.
        Globel.WrapAround = mPYSW


    End Function


    ''' <summary>
    ''' Same formula as StraightCosting.Fin_Costing, so keep the two in step. Width in mm x 0.0394
    ''' gives inches, so multiplying by FPI counts fins. Materials other than aluminium, vinyl and
    ''' copper leave the weight and cost at 0. This also writes Globel.FinWeight.
    ''' </summary>
    Friend Overrides Function Fin_Costing(ByVal FPI As Integer, ByVal Rows As Integer, ByVal TubesHigh As Integer, ByVal Width As Double, ByVal FinMat As FinMat) As Double

        Dim mF As Double = 0
        mF = TubesHigh * Width * FPI * 0.0394 * 0.0275 * 0.0315 * Rows ' IN SQ M
        Dim mWF1 As Double = 0
        Dim mCF1 As Double = 0
        Dim mFD1 As Double = 0

        'SINGLE FIN WEIGHT WITH A TOLERANCE FACTOR OF 1.09

        If FinMat = Heatpipe_Library.FinMat.Aluminium Or FinMat = Heatpipe_Library.FinMat.Vinyl Then
            mWF1 = 0.14        'thats the weight of single fin in kg's from printout[TDA-DA]
        ElseIf FinMat = Heatpipe_Library.FinMat.Copper Then
            mWF1 = 0.11
        End If
        mCF1 = mWF1 * mF '(B1313 # MAIN CALCULATEIONS # TDA-DA)

        'FIN MATERIAL DENSITY
        If FinMat = FinMat.Copper Then
            mFD1 = 8.96
        Else
            mFD1 = 2.7
        End If

        'FIN WEIGHT MULTIPLIED BY TOLERANCE FACTOR OF PIPING AND PUNCHING AND ANY OTHER PRESSES.

        mF = (mCF1 * mFD1) * 1.09
        ' fin weight multiplied by cpk value
        Globel.FinWeight = mF
        Dim mCPK As Double = 0
        Select Case FinMat
            Case FinMat.Aluminium
                mCPK = CV.CV1
            Case FinMat.Copper
                mCPK = CV.CV2
            Case FinMat.Vinyl
                mCPK = CV.CV3
        End Select
        ' Example, 20 high, 1000 wide, 10 FPI, 4 rows, aluminium: 27.304, x0.14 = 3.823, x2.7
        ' x1.09 = 11.25 kg, x18.61 = 209.36.
        Fin_Costing = mF * mCPK
    End Function


    Friend Overrides Function Tube_Costing(ByVal Width As Long, ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double
        Dim mPMT As Double = 0
        ' Tube section 0.0000166 m^2 (Cross_sectional_Area) x length in m x tubes x 8960 kg/m^3
        ' (cu_Density) gives copper mass in kg. There is no end allowance here, unlike
        ' StraightCosting.
        mPMT = CV.Cross_sectional_Area * ((Width + 0) / 1000) * Rows * TubesHigh * CV.cu_Density ' tube weight in kgs
        Globel.TubeWeight = mPMT
        Tube_Costing = mPMT * CV.CV4
    End Function


    Friend Overrides Function Bend_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double
        ' One fewer bend pair per row than tubes high. Example, 4 rows x 10 high: 72.
        Bend_Costing = Rows * (TubesHigh - 1) * 2
    End Function


#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' Consider braze costing as fixed value
    ''' </summary>
    ''' <returns>The coil price</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Overrides Function Braze_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double

        Braze_Costing = (Rows * TubesHigh) * CV.CV7
    End Function

#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' coated casing parts c1020 included but with 24 swg
    ''' </summary>
    ''' <returns>The coil price in old-fashion pounds</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Overrides Function End_Plate_Cost(ByVal TubesHigh As Integer, ByVal Rows As Integer, ByVal CasingMat As CasingMat, ByVal Depth As Integer) As Double
        ' FLAT END plates cost vary with no of circuits 
        Dim mTWP0 As Double = TubesHigh * 31.75 + 82 ' in mm
        Dim mTFC As Double = 0

        If Rows < 2 Then
            mTFC = 71
        Else
            mTFC = 106
        End If

        mTFC = mTFC + 80

        End_Plate_Cost = mTWP0 * mTFC * 4 * 1.519 / 1000000

    End Function


    Friend Overrides Function Side_Plate_Cost(ByVal Width As Long, ByVal Rows As Integer, ByVal CasingMat As CasingMat, ByVal Depth As Integer) As Double
        ' costing

        Dim mSPF, mSP, mSPC1, mSPW As Double
        mSPF = 0
        mSP = 0

        mSPW = Width / 1000

        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mSPC1 = CV.CV23
        ElseIf (CasingMat = Heatpipe_Library.CasingMat.Stainless_316) Then
            mSPC1 = 24
        Else
            mSPC1 = 20
        End If

        ' The allowance here is 0.114 m, against 0.124 m in the base method. The labour term also
        ' grows with width for each row.
        mSPF = (mSPW + 0.114) * (Depth / 1000 + 0.114) * mSPC1  ' latest work dated 23 july 2000
        mSP = 0.5 * ((0.002637 + 0.000037 * (Rows - 1)) * Width + 0.104 * (Rows - 1) + 7.166) * 12
        Side_Plate_Cost = mSPF + mSP

    End Function



End Class  'HorseshoeCosting

'*************************************************************************
'*************************************************************************
'*************************************************************************
Friend Class StraightCosting
    Inherits GeneralCosting

    ''' <summary>
    ''' Straight coil costing covers fins, tubes, bends, brazing, tails, refrigerant, eliminators,
    ''' drain pans and perforated bases. This Fin_Costing repeats HorseshoeCosting.Fin_Costing
    ''' exactly.
    ''' </summary>
    Friend Overrides Function Fin_Costing(ByVal FPI As Integer, ByVal Rows As Integer, ByVal TubesHigh As Integer, ByVal Width As Double, ByVal FinMat As FinMat) As Double

        Dim mF As Double = 0
        mF = TubesHigh * Width * FPI * 0.0394 * 0.0275 * 0.0315 * Rows ' IN SQ M
        Dim mWF1 As Double = 0
        Dim mCF1 As Double = 0
        Dim mFD1 As Double = 0

        'SINGLE FIN WEIGHT WITH A TOLERANCE FACTOR OF 1.09

        If FinMat = Heatpipe_Library.FinMat.Aluminium Or FinMat = Heatpipe_Library.FinMat.Vinyl Then
            mWF1 = 0.14        'thats the weight of single fin in kg's from printout[TDA-DA]
        ElseIf FinMat = Heatpipe_Library.FinMat.Copper Then
            mWF1 = 0.11
        End If
        mCF1 = mWF1 * mF '(B1313 # MAIN CALCULATEIONS # TDA-DA)

        'FIN MATERIAL DENSITY
        If FinMat = FinMat.Copper Then
            mFD1 = 8.96
        Else
            mFD1 = 2.7
        End If

        'FIN WEIGHT MULTIPLIED BY TOLERANCE FACTOR OF PIPING AND PUNCHING AND ANY OTHER PRESSES.

        mF = (mCF1 * mFD1) * 1.09
        ' fin weight multiplied by cpk value
        Globel.FinWeight = mF
        Dim mCPK As Double = 0
        Select Case FinMat
            Case FinMat.Aluminium
                mCPK = CV.CV1
            Case FinMat.Copper
                mCPK = CV.CV2
            Case FinMat.Vinyl
                mCPK = CV.CV3
        End Select
        Fin_Costing = mF * mCPK
    End Function


    Friend Overrides Function Tube_Costing(ByVal Width As Long, ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double
        Dim mPMT As Double = 0
        ' Each tube gets 45 mm over width and 2% on the mass. Example, 1000 wide, 4 rows, 20 high:
        ' 0.0000166 x 1.045 x 80 x 8960 x 1.02 = 12.68 kg, x44.18 = 560.3.
        mPMT = CV.Cross_sectional_Area * ((Width + 45) / 1000) * Rows * TubesHigh * CV.cu_Density * 1.02 ' tube weight in kgs
        Globel.TubeWeight = mPMT
        Tube_Costing = mPMT * CV.CV4
    End Function


    Friend Overrides Function Bend_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double
        'num of bends are two per tube

        Bend_Costing = Rows * TubesHigh * 2
    End Function


#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' consider brazing cost as fixed value
    ''' </summary>
    ''' <returns>The coil price in sterling</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Overrides Function Braze_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer) As Double
        Braze_Costing = (Rows * TubesHigh) * CV.CV7
    End Function


    Friend Function Tail_Costing(ByVal Rows As Integer, ByVal Tubeshigh As Integer) As Double
        'and fixed price
        If Tubeshigh < 20 Then
            Tail_Costing = 8 * Rows
        Else
            Tail_Costing = 16 * Rows
        End If
    End Function


    Friend Function R22_Costing(ByVal Rows As Integer, ByVal TubesHigh As Integer, ByVal width As Double, ByVal Finned_Height_Supply As Double) As Double

        Dim mOACR As Boolean
        ' An odd tube count is reduced by one. TubesHigh is ByVal, so the caller's value does not
        ' change.
        If (TubesHigh * 0.5) = Int((TubesHigh * 0.5)) Then
            mOACR = True
        End If 'even or odd number of tubes high
        If mOACR = True Then
            TubesHigh = TubesHigh
        Else
            TubesHigh = TubesHigh - 1
        End If
        Dim mL As Double
        ' Example, 20 high, 4 rows, finned height 1000: 40 x (47168 / 7000 + 3) / 35.2 = 11.07,
        ' priced at 18.5 = 204.7. Globel.Refrig gets mL x Rows.
        mL = ((TubesHigh / 2) * Rows) * (((0.67 * Finned_Height_Supply * 2 * 2.2) * 16) / 7000 + 3) / 35.2
        Globel.Refrig = mL * Rows
        R22_Costing = mL * CV.CV20

    End Function


    Friend Function Eliminator_Costing(ByVal Width As Long, ByVal TubesHigh As Integer, ByVal TP As Double) As Double

        ' Int truncates, so partial units are dropped. Example, width 1000, 20 high, TP 38.1: 40 x
        ' 20 x 0.0381 x 1.45 = 44.20, plus (4 + 2) x 3.5 x 1.25 = 26.25, for a total of 70.45.
        Eliminator_Costing = CLng(Int(Width / (5 * 5))) * TubesHigh * (TP / 1000) * CV.CV21 + (4 + CLng(Int((TubesHigh * (TP / 1000)) / 0.65) * 2)) * ((Width / 400) + 1) * CV.CV22
    End Function

#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' coated casing parts c1020 included but with 24 swg  
    ''' </summary>
    ''' <returns>The coil price in sterling</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    ''' <summary>
    ''' Same formula as CombiCosting.Drainpan_Cost, so keep both in step. The frontal panel is 124 +
    ''' depth - 33 per row, plus twice the slope sqrt(62^2 + (16.5 x rows)^2) mm. Example, 4 rows,
    ''' 500 deep, 1000 wide, rate 5.65: 673.1 mm gives 3.80, the pipe term is 362.69, and the total
    ''' is 366.49.
    ''' </summary>
    Friend Function Drainpan_Cost(ByVal DPType As DrainpanType, ByVal CasingMat As CasingMat, ByVal Rows As Integer, ByVal Width As Double, ByVal Depth As Integer) As Double
        Dim mC1, mCPF, mCPP As Double
        mCPF = 0
        mCPP = 0

        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mC1 = CV.CV23
        ElseIf CasingMat = Heatpipe_Library.CasingMat.Stainless_316 Then
            mC1 = 24
        Else
            mC1 = 20
        End If

        '        THE PRICE OF THE FRONTAL PANEL IS CALCULATED

        mCPF = ((124 + Depth - Rows * 33 + 2 * Sqrt(62 ^ 2 + (Rows * 33 / 2) ^ 2)) / 1000) * (Width / 1000) * mC1

        '        THE PRICE FOR THE CLEAN DRAIN PIPE IS CALCULATED

        mCPP = (7.214 * (Width / 1000) + 21.834 + 0.392 * (Rows - 1)) * 12

        ' For sloping pans, only the pipe and labour term is multiplied by 2.5, not the panel.
        If DPType = DrainpanType.Sloping_Drainpan_Galvanised_Sheet Or DPType = DrainpanType.Sloping_Drainpan_Stainless_Sheet Then
            mCPP = mCPP * 2.5
        End If
        Drainpan_Cost = mCPP + mCPF

    End Function


#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' Consider perforating as a casing part 
    ''' coated casing parts c1020 included but with 24 swg
    ''' </summary>
    ''' <returns>The coil price in sterling</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Function Perforated_Base_Cost(ByVal DPType As DrainpanType, ByVal CasingMat As CasingMat, ByVal Rows As Integer, ByVal Width As Double, ByVal Depth As Integer) As Double

        Dim mPBP As Double
        Dim mPBF, mPBC1 As Double

        ' Labour uses the base side plate formula at 0.6 instead of 0.5, and the sheet area gets
        ' 10% extra. This matches CombiCosting.Perforated_Base_Cost.
        mPBP = (0.6 * (4.405 * Width / 1000 + 13.15 + (Rows - 1) * 0.784) * 12) ' slip labour cost
        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mPBC1 = CV.CV23
        ElseIf CasingMat = Heatpipe_Library.CasingMat.Stainless_316 Then
            mPBC1 = 24
        Else
            mPBC1 = 20
        End If
        mPBF = 1.1 * (((Width / 1000) + 0.124) * ((Depth / 1000) + 0.124)) * mPBC1
        Perforated_Base_Cost = mPBP + mPBF


    End Function


End Class  'StraightCosting

'*************************************************************************
'*************************************************************************
'*************************************************************************


Friend Class CombiCosting
    Inherits GeneralCosting

    Friend Function Header_Costing(ByVal Qt As Double) As Double
        ' Example: Qt of 30000 gives 30.
        Header_Costing = 20 + Qt / 3000
    End Function


    Friend Function Drainpan_Cost(ByVal DPType As DrainpanType, ByVal CasingMat As CasingMat, ByVal Rows As Integer, ByVal Width As Double, ByVal Depth As Integer) As Double

        Dim mC1, mCPF, mCPP As Double
        mCPF = 0
        mCPP = 0

        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mC1 = CV.CV23

        ElseIf (CasingMat = Heatpipe_Library.CasingMat.Stainless_316) Then
            mC1 = 24

        Else
            mC1 = 20
        End If

        'THE PRICE OF the frontal panel is calculated

        mCPF = ((124 + Depth - Rows * 33 + 2 * Sqrt(62 ^ 2 + (Rows * 33 / 2) ^ 2)) / 1000) * (Width / 1000) * mC1

        '        THE PRICE FOR THE CLEAN DRAIN PIPE IS CALCULATED

        mCPP = (7.214 * (Width / 1000) + 21.834 + 0.392 * (Rows - 1)) * 12

        If DPType = DrainpanType.Sloping_Drainpan_Galvanised_Sheet Or DPType = DrainpanType.Sloping_Drainpan_Stainless_Sheet Then
            mCPP = mCPP * 2.5
        End If
        Drainpan_Cost = mCPP + mCPF
    End Function

#Disable Warning BC42301 ' XML comment tag should be followed by single quote character
    ''' <summary>
    ''' coated casing parts c1020 included but with 24 swg
    ''' </summary>
    ''' <returns>The coil price in sterling</returns>
    ''' <remarks></remarks>
#Enable Warning BC42301 ' XML comment tag should be followed by single quote character

    Friend Function Perforated_Base_Cost(ByVal DPType As DrainpanType, ByVal CasingMat As CasingMat, ByVal Rows As Integer, ByVal Width As Double, ByVal Depth As Integer) As Double

        Dim mPBP As Double
        Dim mPBF, mPBC1 As Double


        mPBP = 0.6 * (4.405 * Width / 1000 + 13.15 + (Rows - 1) * 0.784) * 12  ' slip labour cost
        If CasingMat = Heatpipe_Library.CasingMat.Galvanised Then
            mPBC1 = CV.CV23
        ElseIf (CasingMat = Heatpipe_Library.CasingMat.Stainless_316) Then
            mPBC1 = 24
        Else
            mPBC1 = 20
        End If


        mPBF = 1.1 * (((Width / 1000) + 0.124) * ((Depth / 1000) + 0.124)) * mPBC1
        Perforated_Base_Cost = mPBP + mPBF

    End Function


End Class


'*************************************************************************
'*************************************************************************
'*************************************************************************

Friend Class CV        ' COSTING VARIABLES

    Friend Const CV1 As Double = 18.61   ' ALUMINIUM FIN COST PER KG
    Friend Const CV2 As Double = 46.68   ' COPPER FIN COST PER KG
    Friend Const CV3 As Double = 22.61   ' VINYL FIN COST PER KG
    Friend Const CV4 As Double = 44.18   ' TUBE COST PER KG
    Friend Const CV5 As Double = 1.2     ' INCREASE IN COST AS A RESULT OF BENDING
    Friend Const CV6 As Double = 2       ' AVARAGE NO OF BENDS PER TUBE
    Friend Const CV7 As Double = 0.23    ' TUBE TO HEADER BRAZING COST PER TUBE
    Friend Const CV8 As Double = 9.76    ' INCREASE IN TUBE WEIGHT AS A RESULT OF BENDING
    Friend Const CV9 As Double = 0.4     ' PROTECTION TUBE END PLATE COST PER CIRCUIT
    Friend Const CV10 As Double = 29.78  ' WRAP AROUND COST PER METRE
    Friend Const CV11 As Double = 1      ' WRAP AROUND INCREASE IN COST AS A RESULT OF MATERIAL BENDING
    Friend Const CV12 As Double = 0.4    ' TAIL
    Friend Const CV13 As Integer = 135   ' BLYGOLD COPPER TUBE PRICE 1 ROW AT A TIME
    Friend Const CV14 As Integer = 135   ' BLYGOLD COPPER TUBE PRICE 2 ROWS
    Friend Const CV15 As Integer = 135   ' BLYGOLD COPPER TUBE PRICE 3 ROWS
    Friend Const CV16 As Double = 148.5  ' BLYGOLD COPPER TUBE PRICE 4 ROWS
    Friend Const CV17 As Double = 179.7  ' BLYGOLD COPPER TUBE PRICE 6 ROWS
    Friend Const CV18 As Double = 217.4  ' BLYGOLD COPPER TUBE PRICE 8 ROWS
    Friend Const CV19 As Integer = 52    ' BLYGOLD MINIMUM ORDER PRICE
    Friend Const CV20 As Double = 18.5   ' REFRIGERANT PRICE PER LITER AS AT MID 2001
    Friend Const CV21 As Double = 1.45   ' ELIMINATOR SHEET PRICE
    Friend Const CV22 As Double = 1.25   ' ELIMINATOR BRACKET PRICE
    Friend Const CV23 As Double = 5.65   ' ROLLED STEEL HELD TO STOCK
    Friend Const CV24 As Double = 20     ' ROLLED STEEL COATED
    Friend Const CV25 As Double = 12
    Friend Const CV27 As Double = 24     ' STANDARD PATTERN COST
    Friend Const CV29 As Double = 0      ' OPTIONAL REMOVAL COST
    Friend Const CV30 As Double = 7.2    ' STAINLESS STEEL 304 SUPPLIER S-34079
    Friend Const CV31 As Double = 460
    Friend Const CV32 As Double = 574
    Friend Const CV33 As Double = 137
    Friend Const rowPitch As Double = 0.0275
    Friend Const tubePitch As Double = 0.03175
    Friend Const Cross_sectional_Area As Double = 0.0000166 ' TUBE CROSS-SECTIONAL AREA
    Friend Const cu_Density As Double = 8960    ' THE DENSITY OF COPPER IN KG PER CUBIC METRE
    Friend Const CostingType As String = "local quotation"

End Class
