' Computes properties of the ethylene glycol (_EGS) and propylene glycol (_PGS) solutions from a
' fluid temperature and a glycol percentage. Density, specific heat and thermal conductivity come
' from closed-form polynomials in both inputs. Viscosity interpolates linearly between polynomials
' in the percentage, fitted at 5-degree temperature steps. Every function first copies its
' arguments into T and G, so no result depends on an earlier call.
Option Explicit On

Friend Class Glycol
    ''' <summary>
    ''' Working copies of the latest inputs; each function overwrites both before use, so they carry
    ''' no meaningful state between calls.
    ''' </summary>
    Private T As Double 'Fluid Temp
    Private G As Double 'Fluid Mix %

#Region "Ethelene Glycol Solution Properties"

    Public Sub New()

    End Sub

    Function Density_EGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc

        Dim Density As Double

        ' Quadratic in T with a T·G cross term. Example: T = 20 and G = 0 give -0.96 - 3.832 +
        ' 1003.2 = 998.408.
        Density = -0.0024 * (T ^ 2) - (0.0029 * G + 0.1916) * T + 1.604 * G + 1003.2

        Return Density

    End Function


    Function SpecificHeat_EGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc

        Dim SpecificHeat As Double

        ' Linear in T, with a slope that grows with G and an intercept that falls with G.
        SpecificHeat = ((0.000054 * G) + 0.00121) * T - 0.0179056 * G + 4.121285

        Return SpecificHeat

    End Function


    Function ThermalConductivity_EGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc

        Dim TC As Double

        TC = ((0.000000125 * G) - 0.0000097688) * (T ^ 2) + ((0.0021057754 - 0.0000252184 * G)) * T - _
        0.0038739818 * (G) + 0.5475031762

        Return TC

    End Function

    ''' <summary>
    ''' Returns 0 for any T outside -10 to 25, because no Case matches and vscity keeps its default.
    ''' </summary>
    Function Viscosity_EGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc
        ' Int truncates downward, so 30.7 becomes 30. Viscosity therefore uses whole percentages
        ' while the other properties use the exact value.
        G = Int(G)

        Dim vscity As Double
        Dim F1 As Double 'lower temp
        Dim F2 As Double 'higher temp

        ' Case ranges share end points and the first match wins. So T = -5 takes the -10 To -5
        ' band with factor 1 and yields that band's F2, which equals the next band's F1, keeping
        ' the curve continuous.
        Select Case T
            Case -10 To -5
                F1 = 0.004 * G ^ 2 + 0.0035 * G + 2.44
                F2 = 0.0037 * G ^ 2 - 0.0473 * G + 3.1025
                vscity = F1 + (F2 - F1) * (T + 10) / 5
            Case -5 To 0
                F1 = 0.0037 * G ^ 2 - 0.0473 * G + 3.1025
                F2 = 0.0023 * G ^ 2 + 0.0116 * G + 1.78
                vscity = F1 + (F2 - F1) * (T + 5) / 5
            ' Example with G = 0 and T = 2.5: F1 = 1.78 and F2 = 1.5207, so vscity = 1.78 +
            ' (1.5207 - 1.78) × 0.5 = 1.65035.
            Case 0 To 5
                F1 = 0.0023 * G ^ 2 + 0.0116 * G + 1.78
                F2 = 0.0018 * G ^ 2 + 0.0118 * G + 1.5207
                vscity = F1 + (F2 - F1) * T / 5
            Case 5 To 10
                F1 = 0.0018 * G ^ 2 + 0.0118 * G + 1.5207
                F2 = 0.0014 * G ^ 2 + 0.0125 * G + 1.3125
                vscity = F1 + (F2 - F1) * (T - 5) / 5
            Case 10 To 15
                F1 = 0.0014 * G ^ 2 + 0.0125 * G + 1.3125
                F2 = 0.0011 * G ^ 2 + 0.0126 * G + 1.1429
                vscity = F1 + (F2 - F1) * (T - 10) / 5
            Case 15 To 20
                F1 = 0.0011 * G ^ 2 + 0.0126 * G + 1.1429
                F2 = 0.0009 * G ^ 2 + 0.0122 * G + 1.0093
                vscity = F1 + (F2 - F1) * (T - 15) / 5
            Case 20 To 25
                F1 = 0.0009 * G ^ 2 + 0.0122 * G + 1.0093
                F2 = 0.0008 * G ^ 2 + 0.012 * G + 0.8918
                vscity = F1 + (F2 - F1) * (T - 20) / 5
        End Select

        Return vscity

    End Function

#End Region

#Region "Propylene Glycol Solution Properties"

    Function Density_PGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc

        Dim Density As Double

        ' Unlike the ethylene form, the T² coefficient here also depends on G.
        Density = -(0.000004 * G + 0.00242) * (T ^ 2) - (0.0052 * G + 0.1862) * T _
             + 1.04 * G + 1004.3

        Return Density

    End Function


    Function SpecificHeat_PGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc

        Dim SpecificHeat As Double

        SpecificHeat = (0.0000592 * G + 0.001005) * T - 0.0136488 * G + 4.190395

        Return SpecificHeat

    End Function


    Function ThermalConductivity_PGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc

        Dim TC As Double

        TC = (0.00000011 * G - 0.0000094263) * (T ^ 2) + (0.0021026314 - 0.0000288228 * G) * T - _
        0.004159021 * (G) + 0.5492987014

        Return TC

    End Function


    ''' <summary>
    ''' Uses the same banded interpolation, whole-percentage truncation and 0 result outside -10 to
    ''' 25 as Viscosity_EGS, with different coefficients.
    ''' </summary>
    Function Viscosity_PGS(ByVal FluidTempOn As Double, ByVal Glycolpc As Double) As Double
        T = FluidTempOn
        G = Glycolpc
        G = Int(G)

        Dim vscity As Double
        Dim F1 As Double 'lower temp
        Dim F2 As Double 'higher temp

        Select Case T
            Case -10 To -5
                F1 = 0.0006 * G ^ 2 + 1.1015 * G - 21.67
                F2 = 0.0103 * G ^ 2 - 0.0475 * G + 1.64
                vscity = F1 + (F2 - F1) * (T + 10) / 5
            Case -5 To 0
                F1 = 0.0103 * G ^ 2 - 0.0475 * G + 1.64
                F2 = 0.0083 * G ^ 2 - 0.0987 * G + 2.778
                vscity = F1 + (F2 - F1) * (T + 5) / 5
            Case 0 To 5
                F1 = 0.0083 * G ^ 2 - 0.0987 * G + 2.778
                F2 = 0.0053 * G ^ 2 - 0.0195 * G + 1.6461
                vscity = F1 + (F2 - F1) * T / 5
            Case 5 To 10
                F1 = 0.0053 * G ^ 2 - 0.0195 * G + 1.6461
                F2 = 0.0038 * G ^ 2 - 0.0075 * G + 1.4054
                vscity = F1 + (F2 - F1) * (T - 5) / 5
            Case 10 To 15
                F1 = 0.0038 * G ^ 2 - 0.0075 * G + 1.4054
                F2 = 0.0028 * G ^ 2 - 0.0003 * G + 1.2171
                vscity = F1 + (F2 - F1) * (T - 10) / 5
            Case 15 To 20
                F1 = 0.0028 * G ^ 2 - 0.0003 * G + 1.2171
                F2 = 0.0021 * G ^ 2 + 0.0035 * G + 1.0718
                vscity = F1 + (F2 - F1) * (T - 15) / 5
            Case 20 To 25
                F1 = 0.0021 * G ^ 2 + 0.0035 * G + 1.0718
                F2 = 0.0016 * G ^ 2 + 0.0059 * G + 0.9436
                vscity = F1 + (F2 - F1) * (T - 20) / 5
        End Select

        Return vscity

    End Function

#End Region


End Class
