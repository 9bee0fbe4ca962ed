' Estimates the yearly energy and cash saved by air-to-air heat recovery, using ten-bin climate
' tables for a fixed set of cities. Each constructor does the same steps in order. It calls the
' city routine picked by the Country enum, which fills the shared dry-bulb, wet-bulb, hours and
' humidity objects. It then copies the dry-bulb and hours bins into arrays, works out a rounded
' kWh figure and cost for each bin, sums them and derives a payback period. One constructor takes
' an effectiveness and air flow directly. The other takes a heatpipe object, asks it for
' effectiveness and capacity rates, and counts only bins on the useful side of the extract
' temperature. The results go into the per-bin saving objects and three totals, which the
' read-only properties expose.
Imports System.Math

<Serializable()> Public Class BinData

    ''' <summary>
    ''' DB, WB, HB and RB hold the chosen city's ten bins of dry bulb, wet bulb, hours and relative
    ''' humidity, and are filled by the city routine a constructor calls. DB2 receives the ten
    ''' temperatures after recovery in the constant-efficiency constructor. OKS and OCS receive the
    ''' per-bin kWh and cash figures from whichever constructor ran.
    ''' </summary>
    Private DB As New Dry_Bulb, DB2 As New Dry_Bulb, WB As New Wet_Bulb, HB As New Hours, RB As New Relative_Humidity, OCS As New Overall_Cash_Saving, OKS As New Overall_kWh_Saving
    ''' <summary>
    ''' Backing stores for Total_Cash_Saving, Total_Energy_Saving and Payback_Period, assigned
    ''' through the properties at the end of each constructor.
    ''' </summary>
    Private mTCS, mTES, mPP As Double

    '***************************************************************************************************************************************
    'Constructor for Constant Efficiency
    Sub New(ByVal Country As Country, ByVal Effectivness As Double, ByVal Dry_Bulb_3 As Double, ByVal Air_Flow_Rate As Double, ByVal Energy_Cost As Double, ByVal ExWorksForign As Double)

        ' Arrays declared with an upper bound of 9 have ten elements, so index i holds bin i + 1
        ' of the city tables.
        Dim ArrayDB(9) As Double, ArrayHB(9) As Double, Bin_DB As Double
        ' The totals are Double locals and start at zero, so the loop can add to them directly.
        Dim Modified_DB(9), Q_Before(9), Q_After(9), kWh(9), TotalCost(9) As Double, P_period, kWh_Total, CAsh_Total As Double

        ' The parameter named Country hides the enum type of the same name, so each Case reaches
        ' the enum through the Heatpipe_Library namespace. Doha and Manama load the same table.
        ' There is no Case Else, so a value outside these eighteen loads nothing, and the loop
        ' then reads the objects as they were created.
        Select Case Country
            Case Heatpipe_Library.Country.United_Kingdom_London
                Call United_Kingdom_London_BD()
            Case Heatpipe_Library.Country.United_Kingdom_Aberdeen
                Call United_Kingdom_Aberdeen_BD()
            Case Heatpipe_Library.Country.Germany_Frankfurt
                Call Germany_Frankfurt_BD()
            Case Heatpipe_Library.Country.Kuwait_Kuwait_City
                Call Kuwait_City_BD()
            Case Heatpipe_Library.Country.UAE_Dubai
                Call UAE_Dubai_BD()
            Case Heatpipe_Library.Country.Saudi_Arabia_Riyadh
                Call Saudi_Arabia_Riyadh_BD()
            Case Heatpipe_Library.Country.Saudi_Arabia_Jeddah
                Call Saudi_Arabia_Jeddah_BD()
            Case Heatpipe_Library.Country.Qatar_Doha
                Call Bahrain_And_Qatar_BD()
            Case Heatpipe_Library.Country.Bahrain_Manama
                Call Bahrain_And_Qatar_BD()
            Case Heatpipe_Library.Country.Oman_Muscat
                Call Oman_Muscat_BD()
            Case Heatpipe_Library.Country.India_Mumbai
                Call India_Mumbai_BD()
            Case Heatpipe_Library.Country.India_Calcutta
                Call India_Calcutta_BD()
            Case Heatpipe_Library.Country.India_Chennai
                Call India_Chennai_BD()
            Case Heatpipe_Library.Country.India_Delhi
                Call India_Delhi_BD()
            Case Heatpipe_Library.Country.Hong_Kong_Hong_Kong
                Call Hong_Kong_BD()
            Case Heatpipe_Library.Country.Korea_Soeul
                Call Korea_Soeul_BD()
            Case Heatpipe_Library.Country.Egypt_Cairo
                Call Egypt_Cairo_BD()
            Case Heatpipe_Library.Country.Egypt_Alexandria
                Call Egypt_Alexandria_BD()
        End Select

        '******************************************************************************************************************************
        'Calculation of Energy and Cash Saving - Based on BIN Analysis
        '******************************************************************************************************************************

        With Dry_Bulb
            ' Dry_Bulb here is the class property, which returns DB as just filled by the city
            ' routine; this step must come after the Select Case.
            ArrayDB(0) = .Dry_Bulb_1
            ArrayDB(1) = .Dry_Bulb_2
            ArrayDB(2) = .Dry_Bulb_3
            ArrayDB(3) = .Dry_Bulb_4
            ArrayDB(4) = .Dry_Bulb_5
            ArrayDB(5) = .Dry_Bulb_6
            ArrayDB(6) = .Dry_Bulb_7
            ArrayDB(7) = .Dry_Bulb_8
            ArrayDB(8) = .Dry_Bulb_9
            ArrayDB(9) = .Dry_Bulb_10
        End With


        ' Hours is the class property returning HB, so ArrayHB(i) is the number of hours spent in
        ' bin i.
        With Hours
            ArrayHB(0) = .Hours_1
            ArrayHB(1) = .Hours_2
            ArrayHB(2) = .Hours_3
            ArrayHB(3) = .Hours_4
            ArrayHB(4) = .Hours_5
            ArrayHB(5) = .Hours_6
            ArrayHB(6) = .Hours_7
            ArrayHB(7) = .Hours_8
            ArrayHB(8) = .Hours_9
            ArrayHB(9) = .Hours_10
        End With

        ' Each bin is handled on its own; only the two totals carry from one pass to the next.
        For i = 0 To 9
            Bin_DB = ArrayDB(i)
            ' Moves the bin temperature toward the Dry_Bulb_3 parameter by the Effectivness
            ' fraction. Inside the With blocks .Dry_Bulb_3 means the member of DB or DB2, but here
            ' the bare name is the parameter. Example: Effectivness 0.5, Dry_Bulb_3 20 and a 28
            ' degree bin give 0.5 * (20 - 28) + 28 = 24.
            Modified_DB(i) = Effectivness * (Dry_Bulb_3 - Bin_DB) + Bin_DB
            ' Only bins hotter than Dry_Bulb_3 produce a load; equal or colder bins get zero,
            ' though their Modified_DB is still kept for DB2. Continuing the example with
            ' Air_Flow_Rate 1, Q_Before = (28 - 24) * 1.2 * 1 = 4.8.
            If Bin_DB <= Dry_Bulb_3 Then
                Q_Before(i) = 0.0#
            Else
                Q_Before(i) = (Bin_DB - Modified_DB(i)) * 1.2 * Air_Flow_Rate
            End If
            ' Q_After copies Q_Before, so kWh first becomes twice Q_Before. The next line
            ' multiplies that by 4/6 and by the bin hours, so overall kWh = 4/3 * Q_Before *
            ' hours.
            Q_After(i) = Q_Before(i)
            kWh(i) = Q_After(i) + Q_Before(i)
            ' CInt rounds to the nearest integer, sends halves to the even neighbour, and throws
            ' OverflowException outside the Int32 range. Using London's 28 degree bin of 14 hours:
            ' 4 * 9.6 * 14 / 6 = 89.6, stored as 90.
            kWh(i) = CInt((4 * kWh(i) * ArrayHB(i)) / 6)
            ' Cost is rounded the same way. An Energy_Cost of 0.1 turns the example's 90 kWh into
            ' 9.
            TotalCost(i) = CInt(kWh(i) * Energy_Cost)
            ' The totals add the rounded per-bin values, so they equal the sums of what OKS and
            ' OCS hold.
            CAsh_Total = CAsh_Total + TotalCost(i)
            kWh_Total = kWh_Total + kWh(i)
        Next

        ' DB2 receives all ten adjusted temperatures, including those of bins that saved nothing.
        With DB2
            .Dry_Bulb_1 = Modified_DB(0)
            .Dry_Bulb_2 = Modified_DB(1)
            .Dry_Bulb_3 = Modified_DB(2)
            .Dry_Bulb_4 = Modified_DB(3)
            .Dry_Bulb_5 = Modified_DB(4)
            .Dry_Bulb_6 = Modified_DB(5)
            .Dry_Bulb_7 = Modified_DB(6)
            .Dry_Bulb_8 = Modified_DB(7)
            .Dry_Bulb_9 = Modified_DB(8)
            .Dry_Bulb_10 = Modified_DB(9)
        End With

        'Payback period
        P_period = (ExWorksForign / CAsh_Total) * 12

        'Assigning values
        With OKS
            ' The payback above divides ExWorksForign by the cash total and multiplies by 12.
            ' London's hours sum to 8760, the hours in a year, so with that table the cash is
            ' yearly and the payback is in months. A zero cash total, for example when no bin is
            ' above Dry_Bulb_3, gives Infinity or NaN from Double division rather than an
            ' exception.
            .Overall_kWh_Saving_1 = kWh(0)
            .Overall_kWh_Saving_2 = kWh(1)
            .Overall_kWh_Saving_3 = kWh(2)
            .Overall_kWh_Saving_4 = kWh(3)
            .Overall_kWh_Saving_5 = kWh(4)
            .Overall_kWh_Saving_6 = kWh(5)
            .Overall_kWh_Saving_7 = kWh(6)
            .Overall_kWh_Saving_8 = kWh(7)
            .Overall_kWh_Saving_9 = kWh(8)
            .Overall_kWh_Saving_10 = kWh(9)
        End With

        ' OCS receives the rounded cash figure of each bin in the same order as OKS.
        With OCS
            .Overall_Cash_Saving_1 = TotalCost(0)
            .Overall_Cash_Saving_2 = TotalCost(1)
            .Overall_Cash_Saving_3 = TotalCost(2)
            .Overall_Cash_Saving_4 = TotalCost(3)
            .Overall_Cash_Saving_5 = TotalCost(4)
            .Overall_Cash_Saving_6 = TotalCost(5)
            .Overall_Cash_Saving_7 = TotalCost(6)
            .Overall_Cash_Saving_8 = TotalCost(7)
            .Overall_Cash_Saving_9 = TotalCost(8)
            .Overall_Cash_Saving_10 = TotalCost(9)
        End With

        ' These go through the Protected Friend setters; they are the only values the constructor
        ' stores outside the per-bin objects.
        Total_Cash_Saving = CAsh_Total
        Total_Energy_Saving = kWh_Total
        Payback_Period = P_period

    End Sub

    '***************************************************************************************************************************************
    'Constructor for detailed Heatpipe

    Sub New(ByVal HP As Heat_Recovery_Heatpipe)

        ' Q_Before holds each bin's unrounded energy before CInt turns it into kWh(i).
        Dim ArrayDB(9) As Double, ArrayHB(9) As Double, Q_Before(9) As Double, kWh(9) As Double, TotalCost(9) As Double
        ' Modified_DB is a scalar reused for each bin, so this constructor keeps no per-bin
        ' adjusted temperature and leaves DB2 as created.
        Dim kwh_Total, Cash_Total, P_period, Modified_DB As Double

        'Initialise the values for calcualtion
        Dim ExtractDB As Double = HP.Extract_On_Properties.Dry_Bulb
        ' Both values are heat capacity rates: mass flow times specific heat.
        ' The Modified_DB and Qe formulas below rely on them being rates.
        Dim MCp_Supply_Air As Double = HP.Mass_Flow_Rate_Supply * HP.Air_CP    'Supply Air Stream        '(Outside Properties)
        Dim MCp_Exhaust_Air As Double = HP.Mass_Flow_Rate_Extract * HP.Air_CP 'For exhaust Air Stream ( Inside Properties)
        Dim Eff, MCp_Min, Qe As Double
        ' Flow_Vary starts True and is set back to True at the end of every pass. Without that
        ' reset, one skipped bin would skip all the bins after it.
        Dim Flow_Vary As Boolean = True

        'BIN Data
        With HP
            ' No parameter here is named Country, so Country names the enum directly. Doha and
            ' Manama again share one table, and an unmatched value loads nothing.
            Select Case .Country
                Case Country.United_Kingdom_London
                    Call United_Kingdom_London_BD()
                Case Country.United_Kingdom_Aberdeen
                    Call United_Kingdom_Aberdeen_BD()
                Case Country.Germany_Frankfurt
                    Call Germany_Frankfurt_BD()
                Case Country.Kuwait_Kuwait_City
                    Call Kuwait_City_BD()
                Case Country.UAE_Dubai
                    Call UAE_Dubai_BD()
                Case Country.Saudi_Arabia_Riyadh
                    Call Saudi_Arabia_Riyadh_BD()
                Case Country.Saudi_Arabia_Jeddah
                    Call Saudi_Arabia_Jeddah_BD()
                Case Country.Qatar_Doha
                    Call Bahrain_And_Qatar_BD()
                Case Country.Bahrain_Manama
                    Call Bahrain_And_Qatar_BD()
                Case Country.Oman_Muscat
                    Call Oman_Muscat_BD()
                Case Country.India_Mumbai
                    Call India_Mumbai_BD()
                Case Country.India_Calcutta
                    Call India_Calcutta_BD()
                Case Country.India_Chennai
                    Call India_Chennai_BD()
                Case Country.India_Delhi
                    Call India_Delhi_BD()
                Case Country.Hong_Kong_Hong_Kong
                    Call Hong_Kong_BD()
                Case Country.Korea_Soeul
                    Call Korea_Soeul_BD()
                Case Country.Egypt_Cairo
                    Call Egypt_Cairo_BD()
                Case Country.Egypt_Alexandria
                    Call Egypt_Alexandria_BD()

            End Select
        End With


        '******************************************************************************************************************************
        'Calculation of Energy and Cash Saving - Based on BIN Analysis
        '******************************************************************************************************************************
        With Me.Dry_Bulb
            ' Me.Dry_Bulb returns DB, filled by the routine the Select Case above called.
            ArrayDB(0) = .Dry_Bulb_1
            ArrayDB(1) = .Dry_Bulb_2
            ArrayDB(2) = .Dry_Bulb_3
            ArrayDB(3) = .Dry_Bulb_4
            ArrayDB(4) = .Dry_Bulb_5
            ArrayDB(5) = .Dry_Bulb_6
            ArrayDB(6) = .Dry_Bulb_7
            ArrayDB(7) = .Dry_Bulb_8
            ArrayDB(8) = .Dry_Bulb_9
            ArrayDB(9) = .Dry_Bulb_10
        End With


        ' Me.Hours returns HB, so ArrayHB(i) is the hours of the same bin as ArrayDB(i).
        With Me.Hours
            ArrayHB(0) = .Hours_1
            ArrayHB(1) = .Hours_2
            ArrayHB(2) = .Hours_3
            ArrayHB(3) = .Hours_4
            ArrayHB(4) = .Hours_5
            ArrayHB(5) = .Hours_6
            ArrayHB(6) = .Hours_7
            ArrayHB(7) = .Hours_8
            ArrayHB(8) = .Hours_9
            ArrayHB(9) = .Hours_10
        End With

        'Effectiveness calculation for the Heatpipes
        If MCp_Supply_Air <= MCp_Exhaust_Air Then
            ' The smaller capacity rate becomes the Cmin of the effectiveness method. When the two
            ' are equal, both Ifs assign the same value. If either rate is NaN, neither If runs
            ' and MCp_Min stays 0.
            MCp_Min = MCp_Supply_Air
        End If
        If MCp_Exhaust_Air <= MCp_Supply_Air Then
            MCp_Min = MCp_Exhaust_Air
        End If

        ' Effectiveness is computed once from the fin type, fins per inch, row count and the three
        ' capacity rates, then applied to every bin. The loop treats it as a fraction of the
        ' temperature gap.
        Eff = HP.Effectiveness(HP.Fin_Type, HP.Fins_Per_Inch, MCp_Min, HP.No_Of_Rows, MCp_Supply_Air, MCp_Exhaust_Air)

        ' Each bin's supply temperature moves toward ExtractDB by Eff * Cmin / MCp_Supply_Air of
        ' the gap. Example: Eff 0.5, Cmin equal to MCp_Supply_Air, ExtractDB 22 and a 4 degree bin
        ' give 4 + 0.5 * 18 = 13. A zero MCp_Supply_Air makes this NaN or infinite, and CInt then
        ' throws OverflowException for any bin that counts.
        For i = 0 To 9
            'NOw we have the values of effeciencey, Now the Modified DB at every BIN
            Modified_DB = ArrayDB(i) + Eff * MCp_Min * (ExtractDB - ArrayDB(i)) / MCp_Supply_Air

            'Check for Vary flow rate
            If HP.OptHeating = OptHeating.Yes Then
                ' With heating selected, a bin at or above ExtractDB is skipped, so only bins
                ' colder than the extract air count.
                If ArrayDB(i) >= ExtractDB Then Flow_Vary = False
            Else
                ' With any other OptHeating value, only bins warmer than ExtractDB count. A bin
                ' equal to ExtractDB is skipped in both modes.
                If ArrayDB(i) <= ExtractDB Then Flow_Vary = False
            End If

            If Flow_Vary = True Then
                ' Abs gives a positive saving for both heating and cooling. Mass_Flow_Rate_Supply
                ' * Air_CP equals MCp_Supply_Air, so Qe = Eff * Cmin * |ExtractDB - bin|.
                ' Continuing the example with a rate of 2010: Qe = 9 * 2010 = 18090.
                Qe = Abs(ArrayDB(i) - Modified_DB) * HP.Mass_Flow_Rate_Supply * HP.Air_CP
                ' Dividing by 1000 and multiplying by the bin hours turns the rate into energy.
                ' With the Qe of 18090 above and a 100 hour bin: 18.09 * 100 = 1809.
                Q_Before(i) = Qe / 1000 * ArrayHB(i)
                ' CInt rounds to the nearest integer with halves to even, and throws
                ' OverflowException beyond the Int32 range or for NaN.
                kWh(i) = CInt(Q_Before(i))
                ' Cost is rounded separately from kWh. For example, 1809 kWh at 0.12 gives 217.08,
                ' stored as 217.
                TotalCost(i) = CInt(kWh(i) * HP.Energy_Cost)
                Cash_Total = Cash_Total + TotalCost(i)
                kwh_Total = kwh_Total + kWh(i)

            Else
                ' Skipped bins store zero, so OKS and OCS still get ten entries. The two += 0.0
                ' lines leave the totals unchanged.
                kWh(i) = 0.0#
                TotalCost(i) = 0.0#
                Cash_Total += 0.0#
                kwh_Total += 0.0#

            End If

            Flow_Vary = True 'Reset back the value

        Next


        'Payback period calculation
        P_period = HP.Ex_Works_Price_Forign / Cash_Total * 12

        'assigning values
        With Me.OKS
            ' The payback above is the ex-works price over the cash total, times 12. It is in
            ' months when the table's hours cover a year. It is Infinity or NaN when no bin saved
            ' cash, for example when every bin lies on the skipped side of ExtractDB.
            .Overall_kWh_Saving_1 = kWh(0)
            .Overall_kWh_Saving_2 = kWh(1)
            .Overall_kWh_Saving_3 = kWh(2)
            .Overall_kWh_Saving_4 = kWh(3)
            .Overall_kWh_Saving_5 = kWh(4)
            .Overall_kWh_Saving_6 = kWh(5)
            .Overall_kWh_Saving_7 = kWh(6)
            .Overall_kWh_Saving_8 = kWh(7)
            .Overall_kWh_Saving_9 = kWh(8)
            .Overall_kWh_Saving_10 = kWh(9)
        End With

        ' OCS receives the rounded cash figures, with zeros for skipped bins.
        With Me.OCS
            .Overall_Cash_Saving_1 = TotalCost(0)
            .Overall_Cash_Saving_2 = TotalCost(1)
            .Overall_Cash_Saving_3 = TotalCost(2)
            .Overall_Cash_Saving_4 = TotalCost(3)
            .Overall_Cash_Saving_5 = TotalCost(4)
            .Overall_Cash_Saving_6 = TotalCost(5)
            .Overall_Cash_Saving_7 = TotalCost(6)
            .Overall_Cash_Saving_8 = TotalCost(7)
            .Overall_Cash_Saving_9 = TotalCost(8)
            .Overall_Cash_Saving_10 = TotalCost(9)
        End With

        ' The stored totals equal the sums of the ten OKS and OCS entries, because both were built
        ' from the same rounded values.
        Total_Cash_Saving = Cash_Total
        Total_Energy_Saving = kwh_Total
        Payback_Period = P_period

    End Sub

    'Public members

    Public Property Total_Cash_Saving() As Double
        Get
            ' Sum of the rounded per-bin cash figures, in whatever currency unit the energy cost
            ' was given in.
            Return mTCS
        End Get
        Protected Friend Set(ByVal Value As Double)
            ' The setter is Protected Friend, so only code in this assembly or in derived classes
            ' can overwrite what a constructor computed.
            mTCS = Value
        End Set
    End Property

    ''' <summary>
    ''' Sum of the ten rounded kWh figures held in Energy_Saving.
    ''' </summary>
    Public Property Total_Energy_Saving() As Double
        Get
            Return mTES
        End Get
        Protected Friend Set(ByVal value As Double)
            mTES = value
        End Set
    End Property

    ''' <summary>
    ''' Ex-works price over cash total times 12. It is in months when the city's hours sum to a
    ''' year, and Infinity or NaN when the cash total is zero.
    ''' </summary>
    Public Property Payback_Period() As Double
        Get
            Return mPP
        End Get
        Protected Friend Set(ByVal value As Double)
            mPP = value
        End Set
    End Property


    '***************************************************************************************************************************************
    'United_Kingdom_London_BD))

    Private Sub United_Kingdom_London_BD()

        ' London bins are spaced 4 degrees apart, from -8 to 28, in ascending order like every
        ' table in this class. Both constructors read only DB and HB from these routines; WB and
        ' RB are reached through their properties.
        With DB
            .Dry_Bulb_1 = -8
            .Dry_Bulb_2 = -4
            .Dry_Bulb_3 = 0
            .Dry_Bulb_4 = 4
            .Dry_Bulb_5 = 8
            .Dry_Bulb_6 = 12
            .Dry_Bulb_7 = 16
            .Dry_Bulb_8 = 20
            .Dry_Bulb_9 = 24
            .Dry_Bulb_10 = 28

        End With

        'Wet_Bulb in deg.C
        With WB
            ' Wet bulb of each bin, in the same bin order as the dry bulb values above.
            .Wet_Bulb_1 = -8.7
            .Wet_Bulb_2 = -5.1
            .Wet_Bulb_3 = -1
            .Wet_Bulb_4 = 2.6
            .Wet_Bulb_5 = 6.4
            .Wet_Bulb_6 = 10.3
            .Wet_Bulb_7 = 13.3
            .Wet_Bulb_8 = 15.7
            .Wet_Bulb_9 = 16.8
            .Wet_Bulb_10 = 20.3
        End With

        'Total Working Hours
        With HB
            ' London's hours sum to 8760. The 14 hours of the 28 degree bin are used in the worked
            ' example of the first constructor.
            .Hours_1 = 1
            .Hours_2 = 67
            .Hours_3 = 428
            .Hours_4 = 1294
            .Hours_5 = 2170
            .Hours_6 = 2150
            .Hours_7 = 1767
            .Hours_8 = 713
            .Hours_9 = 156
            .Hours_10 = 14
        End With

        'Relative Humidity
        With RB
            ' Relative humidity per bin, in percent, exposed through the Relative_Humidity
            ' property only.
            .Relative_Humidity_1 = 79
            .Relative_Humidity_2 = 75
            .Relative_Humidity_3 = 81.5
            .Relative_Humidity_4 = 80
            .Relative_Humidity_5 = 80.3
            .Relative_Humidity_6 = 81
            .Relative_Humidity_7 = 74.1
            .Relative_Humidity_8 = 63.9
            .Relative_Humidity_9 = 48.7
            .Relative_Humidity_10 = 49.6
        End With

    End Sub


    '***************************************************************************************************************************************
    'United_Kingdom_Aberdeen_BD))

    Private Sub United_Kingdom_Aberdeen_BD()

        ' Aberdeen bins step about 4 degrees, from -10.8 to 25.3.
        With DB
            .Dry_Bulb_1 = -10.8
            .Dry_Bulb_2 = -6.8
            .Dry_Bulb_3 = -2.8
            .Dry_Bulb_4 = 1.2
            .Dry_Bulb_5 = 5.2
            .Dry_Bulb_6 = 9.3
            .Dry_Bulb_7 = 13.3
            .Dry_Bulb_8 = 17.3
            .Dry_Bulb_9 = 21.3
            .Dry_Bulb_10 = 25.3

        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = -10.5
            .Wet_Bulb_2 = -7.3
            .Wet_Bulb_3 = -3.8
            .Wet_Bulb_4 = 0.8
            .Wet_Bulb_5 = 3.8
            .Wet_Bulb_6 = 7.8
            .Wet_Bulb_7 = 11.4
            .Wet_Bulb_8 = 13.9
            .Wet_Bulb_9 = 16.1
            .Wet_Bulb_10 = 18.9
        End With

        'Total Working Hours
        With HB
            ' These hours sum to 5940 rather than 8760, so Aberdeen's totals and payback cover
            ' that many hours.
            .Hours_1 = 6
            .Hours_2 = 12
            .Hours_3 = 100
            .Hours_4 = 1060
            .Hours_5 = 1455
            .Hours_6 = 1600
            .Hours_7 = 1220.0
            .Hours_8 = 420
            .Hours_9 = 60
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            .Relative_Humidity_1 = 98
            .Relative_Humidity_2 = 92.2
            .Relative_Humidity_3 = 87
            .Relative_Humidity_4 = 89.3
            .Relative_Humidity_5 = 79
            .Relative_Humidity_6 = 81.4
            .Relative_Humidity_7 = 80.6
            .Relative_Humidity_8 = 68
            .Relative_Humidity_9 = 58.1
            .Relative_Humidity_10 = 53
        End With


    End Sub


    '***************************************************************************************************************************************
    'Kuwait_City_BD))

    Private Sub Kuwait_City_BD()

        ' Me.DB is the same field the other routines reach as DB.
        With Me.DB

            .Dry_Bulb_1 = 3.1
            .Dry_Bulb_2 = 8.3
            .Dry_Bulb_3 = 13.6
            .Dry_Bulb_4 = 18.8
            .Dry_Bulb_5 = 24.1
            .Dry_Bulb_6 = 29.3
            .Dry_Bulb_7 = 34.6
            .Dry_Bulb_8 = 39.8
            .Dry_Bulb_9 = 45.1
            .Dry_Bulb_10 = 50.3

        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 2.4
            .Wet_Bulb_2 = 5.9
            .Wet_Bulb_3 = 9.4
            .Wet_Bulb_4 = 13.2
            .Wet_Bulb_5 = 16.3
            .Wet_Bulb_6 = 18.1
            .Wet_Bulb_7 = 19.1
            .Wet_Bulb_8 = 19.7
            .Wet_Bulb_9 = 20.3
            .Wet_Bulb_10 = 20.8
        End With

        'Total Working Hours
        With HB
            ' Kuwait hours sum to 8760, with most hours in the bins from 13.6 to 29.3 degrees.
            .Hours_1 = 24
            .Hours_2 = 432
            .Hours_3 = 1390
            .Hours_4 = 1413
            .Hours_5 = 1306
            .Hours_6 = 1414
            .Hours_7 = 1075
            .Hours_8 = 1031
            .Hours_9 = 647
            .Hours_10 = 28
        End With

        'Relative Humidity
        With RB
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 69.1
            .Relative_Humidity_3 = 58.3
            .Relative_Humidity_4 = 51.2
            .Relative_Humidity_5 = 44
            .Relative_Humidity_6 = 31.2
            .Relative_Humidity_7 = 22
            .Relative_Humidity_8 = 12.1
            .Relative_Humidity_9 = 8.1
            .Relative_Humidity_10 = 5.3
        End With


    End Sub

    '***************************************************************************************************************************************
    'UAE_Dubai_BD))

    Private Sub UAE_Dubai_BD()

        ' Dubai bins step about 3.7 degrees, from 11.9 to 45.4.
        With DB

            .Dry_Bulb_1 = 11.9
            .Dry_Bulb_2 = 15.6
            .Dry_Bulb_3 = 19.3
            .Dry_Bulb_4 = 23.1
            .Dry_Bulb_5 = 26.8
            .Dry_Bulb_6 = 30.5
            .Dry_Bulb_7 = 34.2
            .Dry_Bulb_8 = 37.9
            .Dry_Bulb_9 = 41.7
            .Dry_Bulb_10 = 45.4
        End With

        ' Wet bulb peaks at 25.1 in bins 7 and 8, then falls in the hotter bins.
        With WB
            .Wet_Bulb_1 = 11.4
            .Wet_Bulb_2 = 13.6
            .Wet_Bulb_3 = 16.0
            .Wet_Bulb_4 = 18.0
            .Wet_Bulb_5 = 20.3
            .Wet_Bulb_6 = 23.5
            .Wet_Bulb_7 = 25.1
            .Wet_Bulb_8 = 25.1
            .Wet_Bulb_9 = 23.9
            .Wet_Bulb_10 = 22.3
        End With

        'Total Working Hours
        With HB
            ' Dubai hours sum to 8760.
            .Hours_1 = 14
            .Hours_2 = 361
            .Hours_3 = 1059
            .Hours_4 = 1388
            .Hours_5 = 1507
            .Hours_6 = 1703
            .Hours_7 = 1643
            .Hours_8 = 883
            .Hours_9 = 182
            .Hours_10 = 20
        End With

        'Relative Humidity
        With RB
            .Relative_Humidity_1 = 94
            .Relative_Humidity_2 = 81
            .Relative_Humidity_3 = 72
            .Relative_Humidity_4 = 61
            .Relative_Humidity_5 = 56
            .Relative_Humidity_6 = 56
            .Relative_Humidity_7 = 48
            .Relative_Humidity_8 = 36
            .Relative_Humidity_9 = 23
            .Relative_Humidity_10 = 12
        End With

    End Sub


    '***************************************************************************************************************************************
    'Germany_Frankfurt_BD))

    Private Sub Germany_Frankfurt_BD()

        ' Frankfurt bins step about 4.6 degrees, from -10.8 to 30.8.
        With DB

            .Dry_Bulb_1 = -10.8
            .Dry_Bulb_2 = -6.2
            .Dry_Bulb_3 = -1.6
            .Dry_Bulb_4 = 3.1
            .Dry_Bulb_5 = 7.7
            .Dry_Bulb_6 = 12.3
            .Dry_Bulb_7 = 16.9
            .Dry_Bulb_8 = 21.6
            .Dry_Bulb_9 = 26.2
            .Dry_Bulb_10 = 30.8
        End With

        With WB
            .Wet_Bulb_1 = -10.2
            .Wet_Bulb_2 = -6.7
            .Wet_Bulb_3 = -2.5
            .Wet_Bulb_4 = 2
            .Wet_Bulb_5 = 6.4
            .Wet_Bulb_6 = 10.9
            .Wet_Bulb_7 = 13.9
            .Wet_Bulb_8 = 15.3
            .Wet_Bulb_9 = 17.6
            .Wet_Bulb_10 = 19.6
        End With

        'Total Working Hours
        With HB
            ' Frankfurt hours sum to 8760, and every bin has at least 10 hours.
            .Hours_1 = 10
            .Hours_2 = 126
            .Hours_3 = 864
            .Hours_4 = 1952
            .Hours_5 = 1562
            .Hours_6 = 2020
            .Hours_7 = 1359
            .Hours_8 = 578
            .Hours_9 = 266
            .Hours_10 = 23
        End With

        'Relative Humidity
        With RB
            .Relative_Humidity_1 = 97
            .Relative_Humidity_2 = 90
            .Relative_Humidity_3 = 87
            .Relative_Humidity_4 = 83
            .Relative_Humidity_5 = 84
            .Relative_Humidity_6 = 85
            .Relative_Humidity_7 = 72
            .Relative_Humidity_8 = 52
            .Relative_Humidity_9 = 43
            .Relative_Humidity_10 = 35
        End With

    End Sub


    '***************************************************************************************************************************************
    'Saudi_Arabia_Riyadh_BD))

    Private Sub Saudi_Arabia_Riyadh_BD()

        'Dry_Bulb in deg.C
        With DB
            ' Riyadh bins step about 4.3 degrees, from 5.1 to 44.
            .Dry_Bulb_1 = 5.1
            .Dry_Bulb_2 = 9.4
            .Dry_Bulb_3 = 13.7
            .Dry_Bulb_4 = 18.1
            .Dry_Bulb_5 = 22.4
            .Dry_Bulb_6 = 26.7
            .Dry_Bulb_7 = 31.0
            .Dry_Bulb_8 = 35.4
            .Dry_Bulb_9 = 39.7
            .Dry_Bulb_10 = 44
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 4.4
            .Wet_Bulb_2 = 7.8
            .Wet_Bulb_3 = 10.9
            .Wet_Bulb_4 = 13.7
            .Wet_Bulb_5 = 16.1
            .Wet_Bulb_6 = 18.1
            .Wet_Bulb_7 = 19.5
            .Wet_Bulb_8 = 20.4
            .Wet_Bulb_9 = 20.2
            .Wet_Bulb_10 = 18.1
        End With

        With HB
            ' This hours table is symmetric about its middle and sums to 8760. The same ten values
            ' appear in the Jeddah, Bahrain and Qatar, Mumbai, Calcutta, Chennai, Delhi, Cairo and
            ' Alexandria routines.
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        With RB
            ' Humidity falls in near-equal steps from 90 to 6 across the bins.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 80.7
            .Relative_Humidity_3 = 71.3
            .Relative_Humidity_4 = 62.0
            .Relative_Humidity_5 = 52.7
            .Relative_Humidity_6 = 43.3
            .Relative_Humidity_7 = 34.0
            .Relative_Humidity_8 = 24.7
            .Relative_Humidity_9 = 15.3
            .Relative_Humidity_10 = 6
        End With


    End Sub


    '***************************************************************************************************************************************
    'Saudi_Arabia_Jeddah_BD))

    Private Sub Saudi_Arabia_Jeddah_BD()

        With DB

            ' Jeddah bins step about 2.8 degrees, from 14.8 to 40.2.
            .Dry_Bulb_1 = 14.8
            .Dry_Bulb_2 = 17.6
            .Dry_Bulb_3 = 20.4
            .Dry_Bulb_4 = 23.3
            .Dry_Bulb_5 = 26.1
            .Dry_Bulb_6 = 28.9
            .Dry_Bulb_7 = 31.7
            .Dry_Bulb_8 = 34.6
            .Dry_Bulb_9 = 37.4
            .Dry_Bulb_10 = 40.2
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 13.8
            .Wet_Bulb_2 = 15.7
            .Wet_Bulb_3 = 17.3
            .Wet_Bulb_4 = 18.9
            .Wet_Bulb_5 = 20.1
            .Wet_Bulb_6 = 21.1
            .Wet_Bulb_7 = 21.8
            .Wet_Bulb_8 = 22.2
            .Wet_Bulb_9 = 22.1
            .Wet_Bulb_10 = 21.5
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls by exactly 8 per bin, from 90 to 18.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 82
            .Relative_Humidity_3 = 74
            .Relative_Humidity_4 = 66
            .Relative_Humidity_5 = 58
            .Relative_Humidity_6 = 50
            .Relative_Humidity_7 = 42
            .Relative_Humidity_8 = 34
            .Relative_Humidity_9 = 26
            .Relative_Humidity_10 = 18
        End With

    End Sub


    '***************************************************************************************************************************************
    'Bahrain_And_Qatar_BD))

    Private Sub Bahrain_And_Qatar_BD()

        With DB

            ' One table serves both the Qatar_Doha and Bahrain_Manama enum values, so changing it
            ' changes both results.
            .Dry_Bulb_1 = 11.0
            .Dry_Bulb_2 = 14.1
            .Dry_Bulb_3 = 17.3
            .Dry_Bulb_4 = 20.4
            .Dry_Bulb_5 = 23.5
            .Dry_Bulb_6 = 26.7
            .Dry_Bulb_7 = 29.8
            .Dry_Bulb_8 = 32.9
            .Dry_Bulb_9 = 36.1
            .Dry_Bulb_10 = 39.2
        End With

        With WB
            .Wet_Bulb_1 = 10.1
            .Wet_Bulb_2 = 12.5
            .Wet_Bulb_3 = 14.8
            .Wet_Bulb_4 = 16.8
            .Wet_Bulb_5 = 18.6
            .Wet_Bulb_6 = 20.4
            .Wet_Bulb_7 = 21.8
            .Wet_Bulb_8 = 23.0
            .Wet_Bulb_9 = 24.0
            .Wet_Bulb_10 = 24.5
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls from 90 to 30 in steps of about 6.7.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 83.3
            .Relative_Humidity_3 = 76.7
            .Relative_Humidity_4 = 70
            .Relative_Humidity_5 = 63.3
            .Relative_Humidity_6 = 56.7
            .Relative_Humidity_7 = 50
            .Relative_Humidity_8 = 43.3
            .Relative_Humidity_9 = 36.7
            .Relative_Humidity_10 = 30
        End With

    End Sub


    '***************************************************************************************************************************************
    'Oman_Muscat_BD))

    Private Sub Oman_Muscat_BD()

        With DB

            ' Muscat bins are exactly 4 degrees apart, from 12 to 48.
            .Dry_Bulb_1 = 12.0
            .Dry_Bulb_2 = 16.0
            .Dry_Bulb_3 = 20.0
            .Dry_Bulb_4 = 24.0
            .Dry_Bulb_5 = 28.0
            .Dry_Bulb_6 = 32.0
            .Dry_Bulb_7 = 36.0
            .Dry_Bulb_8 = 40.0
            .Dry_Bulb_9 = 44.0
            .Dry_Bulb_10 = 48.0
        End With

        With WB
            .Wet_Bulb_1 = 11.0
            .Wet_Bulb_2 = 12.4
            .Wet_Bulb_3 = 16.4
            .Wet_Bulb_4 = 19.0
            .Wet_Bulb_5 = 22.2
            .Wet_Bulb_6 = 25.6
            .Wet_Bulb_7 = 25.2
            .Wet_Bulb_8 = 23.4
            .Wet_Bulb_9 = 22.6
            .Wet_Bulb_10 = 22.7
        End With

        'Total Working Hours
        With HB
            ' The first bin has zero hours, so it yields zero kWh and zero cash in both
            ' constructors whatever its temperature. The ten values still sum to 8760.
            .Hours_1 = 0
            .Hours_2 = 100
            .Hours_3 = 1015
            .Hours_4 = 1645
            .Hours_5 = 1922
            .Hours_6 = 2359
            .Hours_7 = 1249
            .Hours_8 = 371
            .Hours_9 = 96
            .Hours_10 = 3
        End With

        'Relative Humidity
        With RB
            .Relative_Humidity_1 = 89
            .Relative_Humidity_2 = 66.1
            .Relative_Humidity_3 = 69.6
            .Relative_Humidity_4 = 62.7
            .Relative_Humidity_5 = 60.6
            .Relative_Humidity_6 = 60.6
            .Relative_Humidity_7 = 42.1
            .Relative_Humidity_8 = 24.3
            .Relative_Humidity_9 = 14.9
            .Relative_Humidity_10 = 10
        End With

    End Sub


    '***************************************************************************************************************************************
    'India_Mumbai_BD))

    Private Sub India_Mumbai_BD()

        With DB

            ' Mumbai bins step about 2 degrees, from 16.5 to 35.
            .Dry_Bulb_1 = 16.5
            .Dry_Bulb_2 = 18.6
            .Dry_Bulb_3 = 20.6
            .Dry_Bulb_4 = 22.7
            .Dry_Bulb_5 = 24.7
            .Dry_Bulb_6 = 26.8
            .Dry_Bulb_7 = 28.8
            .Dry_Bulb_8 = 30.9
            .Dry_Bulb_9 = 32.9
            .Dry_Bulb_10 = 35.0
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 15.5
            .Wet_Bulb_2 = 16.8
            .Wet_Bulb_3 = 17.9
            .Wet_Bulb_4 = 19.1
            .Wet_Bulb_5 = 20.0
            .Wet_Bulb_6 = 20.8
            .Wet_Bulb_7 = 21.5
            .Wet_Bulb_8 = 22.0
            .Wet_Bulb_9 = 22.3
            .Wet_Bulb_10 = 22.5
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls in near-equal steps from 90 to 34.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 83.8
            .Relative_Humidity_3 = 77.6
            .Relative_Humidity_4 = 71.3
            .Relative_Humidity_5 = 65.1
            .Relative_Humidity_6 = 58.9
            .Relative_Humidity_7 = 52.7
            .Relative_Humidity_8 = 46.4
            .Relative_Humidity_9 = 40.2
            .Relative_Humidity_10 = 34
        End With

    End Sub


    '***************************************************************************************************************************************
    'India_Calcutta_BD))

    Private Sub India_Calcutta_BD()

        With DB

            ' Calcutta bins step about 2.8 degrees, from 12 to 37.
            .Dry_Bulb_1 = 12.0
            .Dry_Bulb_2 = 14.8
            .Dry_Bulb_3 = 17.6
            .Dry_Bulb_4 = 20.3
            .Dry_Bulb_5 = 23.1
            .Dry_Bulb_6 = 25.9
            .Dry_Bulb_7 = 28.7
            .Dry_Bulb_8 = 31.4
            .Dry_Bulb_9 = 34.2
            .Dry_Bulb_10 = 37.0
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 11.1
            .Wet_Bulb_2 = 13.2
            .Wet_Bulb_3 = 15.2
            .Wet_Bulb_4 = 17.1
            .Wet_Bulb_5 = 18.8
            .Wet_Bulb_6 = 20.4
            .Wet_Bulb_7 = 21.9
            .Wet_Bulb_8 = 23.1
            .Wet_Bulb_9 = 24.1
            .Wet_Bulb_10 = 25.0
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls in near-equal steps from 90 to 38.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 84.2
            .Relative_Humidity_3 = 78.4
            .Relative_Humidity_4 = 72.7
            .Relative_Humidity_5 = 66.9
            .Relative_Humidity_6 = 61.1
            .Relative_Humidity_7 = 55.3
            .Relative_Humidity_8 = 49.6
            .Relative_Humidity_9 = 43.8
            .Relative_Humidity_10 = 38
        End With


    End Sub

    '***************************************************************************************************************************************
    'India_Chennai_BD))

    Private Sub India_Chennai_BD()

        With DB
            ' Chennai bins are exactly 2 degrees apart, from 19.9 to 37.9.
            .Dry_Bulb_1 = 19.9
            .Dry_Bulb_2 = 21.9
            .Dry_Bulb_3 = 23.9
            .Dry_Bulb_4 = 25.9
            .Dry_Bulb_5 = 27.9
            .Dry_Bulb_6 = 29.9
            .Dry_Bulb_7 = 31.9
            .Dry_Bulb_8 = 33.9
            .Dry_Bulb_9 = 35.9
            .Dry_Bulb_10 = 37.9
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 18.7
            .Wet_Bulb_2 = 20.0
            .Wet_Bulb_3 = 21.2
            .Wet_Bulb_4 = 22.1
            .Wet_Bulb_5 = 23.2
            .Wet_Bulb_6 = 23.9
            .Wet_Bulb_7 = 24.5
            .Wet_Bulb_8 = 25
            .Wet_Bulb_9 = 25.3
            .Wet_Bulb_10 = 25.5
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls by 6.1 per bin, from 90 to 35.1.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 83.9
            .Relative_Humidity_3 = 77.8
            .Relative_Humidity_4 = 71.7
            .Relative_Humidity_5 = 65.6
            .Relative_Humidity_6 = 59.5
            .Relative_Humidity_7 = 53.4
            .Relative_Humidity_8 = 47.3
            .Relative_Humidity_9 = 41.2
            .Relative_Humidity_10 = 35.1
        End With


    End Sub


    '***************************************************************************************************************************************
    'India_Delhi_BD))

    Private Sub India_Delhi_BD()


        With DB
            ' Delhi bins are 3.9 degrees apart, from 6.6 to 41.7.
            .Dry_Bulb_1 = 6.6
            .Dry_Bulb_2 = 10.5
            .Dry_Bulb_3 = 14.4
            .Dry_Bulb_4 = 18.3
            .Dry_Bulb_5 = 22.2
            .Dry_Bulb_6 = 26.1
            .Dry_Bulb_7 = 30.0
            .Dry_Bulb_8 = 33.9
            .Dry_Bulb_9 = 37.8
            .Dry_Bulb_10 = 41.7
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 5.9
            .Wet_Bulb_2 = 9.0
            .Wet_Bulb_3 = 11.8
            .Wet_Bulb_4 = 14.6
            .Wet_Bulb_5 = 16.9
            .Wet_Bulb_6 = 19.0
            .Wet_Bulb_7 = 20.5
            .Wet_Bulb_8 = 21.8
            .Wet_Bulb_9 = 22.7
            .Wet_Bulb_10 = 22.6
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls by 8.1 per bin, from 90 to 17.1.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 81.9
            .Relative_Humidity_3 = 73.8
            .Relative_Humidity_4 = 65.7
            .Relative_Humidity_5 = 57.6
            .Relative_Humidity_6 = 49.5
            .Relative_Humidity_7 = 41.4
            .Relative_Humidity_8 = 33.3
            .Relative_Humidity_9 = 25.2
            .Relative_Humidity_10 = 17.1
        End With

    End Sub

    '***************************************************************************************************************************************
    'Hong_Kong_BD))

    Private Sub Hong_Kong_BD()

        'Dry_Bulb in deg.C

        With DB
            ' Hong Kong bins step about 2.8 degrees, from 8.6 to 33.6.
            .Dry_Bulb_1 = 8.6
            .Dry_Bulb_2 = 11.4
            .Dry_Bulb_3 = 14.2
            .Dry_Bulb_4 = 16.9
            .Dry_Bulb_5 = 19.7
            .Dry_Bulb_6 = 22.5
            .Dry_Bulb_7 = 25.3
            .Dry_Bulb_8 = 28.1
            .Dry_Bulb_9 = 30.8
            .Dry_Bulb_10 = 33.6
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 7.4
            .Wet_Bulb_2 = 8.9
            .Wet_Bulb_3 = 12.1
            .Wet_Bulb_4 = 14.6
            .Wet_Bulb_5 = 17.2
            .Wet_Bulb_6 = 20.0
            .Wet_Bulb_7 = 22.9
            .Wet_Bulb_8 = 25.4
            .Wet_Bulb_9 = 26.1
            .Wet_Bulb_10 = 26.4
        End With

        'Total Working Hours
        With HB
            ' Hong Kong hours sum to 8760, with the largest share in the 28.1 degree bin.
            .Hours_1 = 29
            .Hours_2 = 217
            .Hours_3 = 607
            .Hours_4 = 1381
            .Hours_5 = 1112
            .Hours_6 = 843
            .Hours_7 = 1596
            .Hours_8 = 2027
            .Hours_9 = 884
            .Hours_10 = 64
        End With

        'Relative Humidity
        With RB
            .Relative_Humidity_1 = 85
            .Relative_Humidity_2 = 71
            .Relative_Humidity_3 = 79
            .Relative_Humidity_4 = 78
            .Relative_Humidity_5 = 78
            .Relative_Humidity_6 = 79
            .Relative_Humidity_7 = 81
            .Relative_Humidity_8 = 80
            .Relative_Humidity_9 = 55
            .Relative_Humidity_10 = 57
        End With


    End Sub

    '***************************************************************************************************************************************
    'Korea_Soeul_BD))

    Private Sub Korea_Soeul_BD()

        'Dry_Bulb in deg.C
        With DB
            ' Seoul bins step about 5.2 degrees, from -13.6 to 33.6.
            .Dry_Bulb_1 = -13.6
            .Dry_Bulb_2 = -8.4
            .Dry_Bulb_3 = -3.1
            .Dry_Bulb_4 = 2.1
            .Dry_Bulb_5 = 7.4
            .Dry_Bulb_6 = 12.6
            .Dry_Bulb_7 = 17.9
            .Dry_Bulb_8 = 23.1
            .Dry_Bulb_9 = 28.4
            .Dry_Bulb_10 = 33.6
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = -14.1
            .Wet_Bulb_2 = -10.6
            .Wet_Bulb_3 = -5.6
            ' Wet bulb values here can be slightly below zero even when the dry bulb is above it.
            .Wet_Bulb_4 = -0.04
            .Wet_Bulb_5 = 4.9
            .Wet_Bulb_6 = 8.9
            .Wet_Bulb_7 = 14.2
            .Wet_Bulb_8 = 19.4
            .Wet_Bulb_9 = 23.1
            .Wet_Bulb_10 = 26.5
        End With

        'Total Working Hours
        With HB
            ' Seoul hours sum to 8760.
            .Hours_1 = 29
            .Hours_2 = 342
            .Hours_3 = 939
            .Hours_4 = 1263
            .Hours_5 = 1095
            .Hours_6 = 1262
            .Hours_7 = 1517
            .Hours_8 = 1624
            .Hours_9 = 675
            .Hours_10 = 14
        End With

        'Relative Humidity
        With RB
            .Relative_Humidity_1 = 77
            .Relative_Humidity_2 = 36
            .Relative_Humidity_3 = 47
            .Relative_Humidity_4 = 62
            .Relative_Humidity_5 = 68
            .Relative_Humidity_6 = 62
            .Relative_Humidity_7 = 67
            .Relative_Humidity_8 = 71
            .Relative_Humidity_9 = 64
            .Relative_Humidity_10 = 57
        End With

    End Sub


    '***************************************************************************************************************************************
    'Egypt_Cairo_BD))

    Private Sub Egypt_Cairo_BD()

        'Dry_Bulb in deg.C
        With DB
            ' Cairo bins mostly step about 3.5 degrees, from 7 to 38. The last step is 2.4
            ' degrees.
            .Dry_Bulb_1 = 7.0
            .Dry_Bulb_2 = 10.4
            .Dry_Bulb_3 = 13.9
            .Dry_Bulb_4 = 18.3
            .Dry_Bulb_5 = 21.8
            .Dry_Bulb_6 = 25.2
            .Dry_Bulb_7 = 28.7
            .Dry_Bulb_8 = 32.1
            .Dry_Bulb_9 = 35.6
            .Dry_Bulb_10 = 38.0
        End With

        'Wet Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 6.2
            .Wet_Bulb_2 = 9.0
            .Wet_Bulb_3 = 11.5
            .Wet_Bulb_4 = 14.5
            .Wet_Bulb_5 = 16.9
            .Wet_Bulb_6 = 18.2
            .Wet_Bulb_7 = 19.5
            .Wet_Bulb_8 = 20.9
            .Wet_Bulb_9 = 21.1
            .Wet_Bulb_10 = 20.3
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls from 90 to 17 in steps of 7 to 9.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 82
            .Relative_Humidity_3 = 74
            .Relative_Humidity_4 = 67
            .Relative_Humidity_5 = 59
            .Relative_Humidity_6 = 51
            .Relative_Humidity_7 = 42
            .Relative_Humidity_8 = 34
            .Relative_Humidity_9 = 26
            .Relative_Humidity_10 = 17
        End With

    End Sub


    '***************************************************************************************************************************************
    'Egypt_Alexandria_BD))

    Private Sub Egypt_Alexandria_BD()

        'Dry_Bulb in deg.C
        With DB
            ' Alexandria bins step about 2.9 degrees, from 6.8 to 32.5.
            .Dry_Bulb_1 = 6.8
            .Dry_Bulb_2 = 9.7
            .Dry_Bulb_3 = 12.6
            .Dry_Bulb_4 = 15.4
            .Dry_Bulb_5 = 18.3
            .Dry_Bulb_6 = 21.2
            .Dry_Bulb_7 = 24.0
            .Dry_Bulb_8 = 26.9
            .Dry_Bulb_9 = 29.7
            .Dry_Bulb_10 = 32.5
        End With

        'Wet_Bulb in deg.C
        With WB
            .Wet_Bulb_1 = 6.0
            .Wet_Bulb_2 = 8.5
            .Wet_Bulb_3 = 10.6
            .Wet_Bulb_4 = 12.9
            .Wet_Bulb_5 = 14.5
            .Wet_Bulb_6 = 16.5
            .Wet_Bulb_7 = 18.1
            .Wet_Bulb_8 = 19.7
            .Wet_Bulb_9 = 20.8
            .Wet_Bulb_10 = 21.6
        End With

        'Total Working Hours
        With HB
            .Hours_1 = 7
            .Hours_2 = 145
            .Hours_3 = 570
            .Hours_4 = 1558
            .Hours_5 = 2100
            .Hours_6 = 2100
            .Hours_7 = 1558
            .Hours_8 = 570
            .Hours_9 = 145
            .Hours_10 = 7
        End With

        'Relative Humidity
        With RB
            ' Humidity falls from 90 to 37 in steps of 5 or 6.
            .Relative_Humidity_1 = 90
            .Relative_Humidity_2 = 84
            .Relative_Humidity_3 = 78
            .Relative_Humidity_4 = 73
            .Relative_Humidity_5 = 67
            .Relative_Humidity_6 = 61
            .Relative_Humidity_7 = 55
            .Relative_Humidity_8 = 50
            .Relative_Humidity_9 = 44
            .Relative_Humidity_10 = 37
        End With

    End Sub


    ''' <summary>
    ''' Temperatures after recovery, filled only by the constant-efficiency constructor. After the
    ''' heatpipe constructor it holds whatever a new Dry_Bulb holds.
    ''' </summary>
    Public ReadOnly Property Dry_Bulb_2() As Dry_Bulb
        Get
            Return DB2
        End Get
    End Property


    ''' <summary>
    ''' Both constructors read the city bins through this property, so it has to keep returning DB
    ''' for their arrays to get the loaded table.
    ''' </summary>
    Public ReadOnly Property Dry_Bulb() As Dry_Bulb
        Get
            Return DB
        End Get
    End Property

    ''' <summary>
    ''' Wet bulb bins of the loaded city. The savings loops do not read them.
    ''' </summary>
    Public ReadOnly Property Wet_Bulb() As Wet_Bulb
        Get
            Return WB
        End Get
    End Property

    ''' <summary>
    ''' Hours per bin of the loaded city, the weights applied to each bin's load.
    ''' </summary>
    Public ReadOnly Property Hours() As Hours
        Get
            Return HB
        End Get
    End Property

    ''' <summary>
    ''' Relative humidity bins of the loaded city. The savings loops do not read them.
    ''' </summary>
    Public ReadOnly Property Relative_Humidity() As Relative_Humidity
        Get
            Return RB
        End Get
    End Property

    ''' <summary>
    ''' Per-bin rounded cash figures, whose ten values add up to Total_Cash_Saving.
    ''' </summary>
    Public ReadOnly Property Cash_Saving() As Overall_Cash_Saving
        Get
            Return OCS
        End Get
    End Property

    ''' <summary>
    ''' Per-bin rounded kWh, whose ten values add up to Total_Energy_Saving.
    ''' </summary>
    Public ReadOnly Property Energy_Saving() As Overall_kWh_Saving
        Get
            Return OKS
        End Get
    End Property

End Class
