''' <summary>
''' Validates heat pipe selection inputs against fixed ranges and cross-field rules, one rule group
''' per method. A failed check sets the Error_Encounted flag and appends a short code string to
''' Globel.ExceptionCollection. One check appends a sentence instead of a code. That list is a
''' module-level list shared by every handler, so codes from many checks and many instances collect
''' in one place. Callers run whichever checks apply, then read the flag and the list; checks only
''' ever set the flag True, so one failure stays visible after later checks pass. Most checks wrap
''' their work in Try and, on an exception, record their code joined to the message with " - ".
''' </summary>
Friend Class ErrorHandler

#Region "Member Variables"

    ''' <summary>
    ''' Backing field for Error_Encounted; the constructor starts it False and any failed check sets
    ''' it True.
    ''' </summary>
    Private mER As Boolean
    Private errorCode As Short

#End Region

#Region "Validation of Heatpipe Parameters"
    ''' <summary>
    ''' Flags row counts above 5 with code "1"; exactly 5 passes here, while
    ''' RowsGreaterThen4Selection below rejects 5. No lower bound is applied.
    ''' </summary>
    Friend Sub RowsGreaterThen4(ByVal Rows As Integer)
        Dim err As String = "1"
        Try
            If Rows > 5 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same code "1" as RowsGreaterThen4 but with a limit of 4, so Rows = 5 fails here and passes
    ''' there.
    ''' </summary>
    Friend Sub RowsGreaterThen4Selection(ByVal Rows As Integer)
        Dim err As String = "1"
        Try
            If Rows > 4 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects an internal depth below 150 with code "44"; 150 itself passes.
    ''' </summary>
    Friend Sub InternalDepthCheck(ByVal InternalDepth As Double)
        Dim err As String = "44"
        Try
            If InternalDepth < 150 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Code "2" is raised when the depth exceeds 1750 or twice the finned length, whichever limit
    ''' is lower. Example: a finned length of 600 gives a limit of 1200, so a depth of 1300 fails
    ''' even though it is under 1750.
    ''' </summary>
    Friend Sub InternalDepthCheckwithFinnedLength(ByVal InternalDepth As Double, ByVal FinnedLength As Double)
        Dim err As String = "2"
        Try
            If InternalDepth > 1750 Or InternalDepth > (2 * FinnedLength) Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The only check that stores a readable sentence rather than a numeric code; any
    ''' ApplicationType other than Dubai fails.
    ''' </summary>
    Friend Sub ApplicationTypeCheck(ByVal AppType As ApplicationType)
        Dim err As String = "Invailid Application Type selected, must be Dubai"
        Try
            If AppType <> ApplicationType.Dubai Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Accepts 0.1 to 25 inclusive: 25 passes and 25.01 adds code "3". Or evaluates both sides,
    ''' which makes no difference for plain comparisons.
    ''' </summary>
    Friend Sub AirFlowRateCheck(ByVal airFlowRate As Double)
        Dim err As String = "3"
        Try
            If airFlowRate < 0.1 Or airFlowRate > 25 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same range and the same code as AirFlowRateCheck.
    ''' </summary>
    Friend Sub AirFlowRateCheckHS(ByVal airFlowRate As Double)
        Dim err As String = "3"
        Try
            If airFlowRate < 0.1 Or airFlowRate > 25 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Row count must be 1 to 3, else code "4".
    ''' </summary>
    Friend Sub NoOfRowsCheck(ByVal rows As Integer)
        Dim err As String = "4"
        Try
            If rows < 1 Or rows > 3 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Wider range of 1 to 5 rows, reported with code "1", the same code the RowsGreaterThen4
    ''' checks use.
    ''' </summary>
    Friend Sub NoOfRowsCheckHS(ByVal rows As Integer)
        Dim err As String = "1"
        Try
            If rows < 1 Or rows > 5 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only an upper limit applies: a face velocity above 3 adds "61", while zero or negative
    ''' values pass.
    ''' </summary>
    Friend Sub ExtractSideFaceVelocityCheckHPD(ByVal facevelocity As Decimal)
        Dim err As String = "61"
        Try
            If facevelocity > 3 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Supply-side limit of 5 with code "58"; the extract-side twin below uses the same limit with
    ''' code "59".
    ''' </summary>
    Friend Sub SupplySideFaceVelocityCheckHR(ByVal facevelocity As Decimal)
        Dim err As String = "58"
        Try
            If facevelocity > 5 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    Friend Sub ExtractSideFaceVelocityCheckHR(ByVal facevelocity As Decimal)
        Dim err As String = "59"
        Try
            If facevelocity > 5 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Allows 1 to 10 rows, else code "5".
    ''' </summary>
    Friend Sub NoOfRowsCheckStraight(ByVal rows As Integer)
        Dim err As String = "5"
        Try
            If rows < 1 Or rows > 10 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only the copper plus louvre combination is rejected and appends "7"; the local err value "6"
    ''' appears only in the catch message.
    ''' </summary>
    Friend Sub Fin_Material(ByVal AppType As ApplicationType, ByVal FinMat As FinMat, ByVal [Type] As String, ByVal finKind As FinType)
        Dim err As String = "6"
        Try
            If FinMat = FinMat.Copper And finKind = FinType.Louvre Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("7")
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' A fin count outside 8 to 14 appends "9"; "8" is used only when an exception is caught.
    ''' </summary>
    Friend Sub FPI(ByVal AppType As ApplicationType, ByVal FPI As Integer, ByVal FinMat As FinMat, ByVal finKind As FinType)
        Dim err As String = "8"
        Try
            If FPI < 8 Or FPI > 14 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("9")
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same 8 to 14 range as FPI, but appends "12" and uses "11" in the catch message.
    ''' </summary>
    Friend Sub FPIStraight(ByVal AppType As ApplicationType, ByVal FPI As Integer, ByVal FinMat As FinMat, ByVal finKind As FinType)
        Dim err As String = "11"
        Try
            If FPI < 8 Or FPI > 14 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("12")
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Requires the supply-to-extract finned length ratio to stay within 0.75 to 1.33 inclusive,
    ''' adding "60" otherwise.
    ''' </summary>
    Friend Sub SupplyExtractFinnedLengthRatio(ByVal Finned_Length_Supply As Double, ByVal Finned_Length_Extract As Double)
        Dim err As String = "60"
        Try
            ' Both lengths must be positive before dividing, so a zero or negative length skips
            ' the check and records nothing. Example: 1000 / 800 = 1.25 passes, while 1000 / 700 ≈
            ' 1.43 adds "60".
            If Finned_Length_Supply > 0 And Finned_Length_Extract > 0 Then
                Dim ratio As Double = 0
                ratio = Finned_Length_Supply / Finned_Length_Extract
                If ratio < 0.75 Or ratio > 1.33 Then
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add(err)
                End If
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the three dimensions independently, so one call can add up to three codes. These are
    ''' "64" for supply height, "65" for extract height and "66" for width, each raised outside its
    ''' inclusive range.
    ''' </summary>
    Friend Sub HeightAndWidthHPHR(ByVal supplyMM As Double, ByVal exractMM As Double, ByVal Width As Double)
        Dim err As String = "64"
        Try
            If supplyMM < 200 Or supplyMM > 2500 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
            If exractMM < 200 Or exractMM > 2500 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("65")
            End If
            If Width < 190.5 Or Width > 1905 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("66")
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Height and width are tested separately: "48" for a height outside 190.5 to 3810, "49" for a
    ''' width outside 100 to 3810. Both can be added in one call.
    ''' </summary>
    Friend Sub HeightAndWidthHS(ByVal Height As Double, ByVal Width As Double)
        Dim err As String = "48"
        Try
            If Height < 190.5 Or Height > 3810 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
            If Width < 100 Or Width > 3810 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("49")
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Dry bulb must lie in 1 to 50 inclusive, else "16".
    ''' </summary>
    Friend Sub Check_Air_off_Cooling_Coil_Properties_Dry_bulb(ByVal Air_off_Cooling_Coil_Properties_Dry_Bulb As Double)
        Dim err As String = "16"
        Try
            If Air_off_Cooling_Coil_Properties_Dry_Bulb < 1 Or Air_off_Cooling_Coil_Properties_Dry_Bulb > 50 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Relative humidity must lie in 5 to 100 inclusive, else "17".
    ''' </summary>
    Friend Sub Check_Air_off_Cooling_Coil_Properties_RH(ByVal Air_off_Cooling_Coil_Properties_Rel_humidity As Double)
        Dim err As String = "17"
        Try
            If Air_off_Cooling_Coil_Properties_Rel_humidity < 5 Or Air_off_Cooling_Coil_Properties_Rel_humidity > 100 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs two independent tests, so both "18" (range 2 to 50) and "19" can be added in one call.
    ''' </summary>
    Friend Sub Check_Air_off_Cooling_Coil_Properties_Wet_Bulb(ByVal Air_off_Cooling_Coil_Properties_Wet_Bulb As Double, ByVal Air_off_Cooling_Coil_Properties_Dry_Bulb As Double)
        Dim err As String = "18"
        Try
            If Air_off_Cooling_Coil_Properties_Wet_Bulb < 2 Or Air_off_Cooling_Coil_Properties_Wet_Bulb > 50 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
            ' A wet bulb above the dry bulb is rejected and equal values pass. err switches to
            ' "19" so a later exception reports that code.
            If Air_off_Cooling_Coil_Properties_Wet_Bulb > Air_off_Cooling_Coil_Properties_Dry_Bulb Then
                Me.Error_Encounted = True
                err = "19"
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Flags "21" when the humidity ratio after the cooling coil exceeds the ratio after the
    ''' precool stage; equal ratios pass.
    ''' </summary>
    Friend Sub Compare_HumidityRatio(ByVal Air_off_Cooling_Coil_Properties_Humidity_Ratio As Double, ByVal Air_off_Heatpipe_Precool_Properties_Humidity_Ratio As Double)
        Dim err As String = "21"
        Try
            If Air_off_Cooling_Coil_Properties_Humidity_Ratio > Air_off_Heatpipe_Precool_Properties_Humidity_Ratio Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so an exception here reaches the caller instead of being recorded. Air
    ''' volumes are always checked; the remaining rules depend on isoptSelection, isCooling and
    ''' isOptWB.
    ''' </summary>
    Friend Sub checkTempRangesHPHR(ByVal isoptSelection As Boolean, _
                                   ByVal isOptWB As Boolean, _
                                   ByVal isCooling As Boolean, _
                                   ByVal extractOffDB As Decimal, _
                                   ByVal extractOffWB As Decimal, _
                                   ByVal extractOffRH As Decimal, _
                                   ByVal extractOnDB As Decimal, _
                                   ByVal extractOnWB As Decimal, _
                                   ByVal extractOnRH As Decimal, _
                                   ByVal supplyOnDB As Decimal, _
                                   ByVal supplyOnWB As Decimal, _
                                   ByVal supplyOnRH As Decimal, _
                                   ByVal supplyOffWB As Decimal, _
                                   ByVal supplyOffDB As Decimal, _
                                   ByVal supplyOffRH As Decimal, _
                                   ByVal supplyVelocity As Decimal, _
                                   ByVal extractVelocity As Decimal, _
                                   ByVal Air_Volume_Supply As Decimal, _
                                   ByVal Air_Volume_Extract As Decimal)

        ' Both volumes use the same 0.1 to 25 inclusive range as AirFlowRateCheck, with separate
        ' codes "22" and "23".
        If Air_Volume_Supply < 0.1 Or Air_Volume_Supply > 25 Then
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add("22")
        End If

        If Air_Volume_Extract < 0.1 Or Air_Volume_Extract > 25 Then
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add("23")
        End If
        ' When isoptSelection is False the on-coil inputs are checked; when True only supply
        ' off-coil values are compared.
        If isoptSelection = False Then
            ' In cooling, the supply on-coil air must be at least as warm as the extract air (else
            ' "27") and lie in 10 to 60 (else "24"). Example: supply 28 with extract 24 passes;
            ' supply 22 with extract 24 adds "27".
            If isCooling = True Then
                If supplyOnDB < extractOnDB Then
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add("27")
                End If
                If supplyOnDB < 10 Or supplyOnDB > 60 Then
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add("24")
                End If
                ' When wet bulb is the moisture input, neither stream's wet bulb may exceed its
                ' dry bulb. Codes "25" and "26" are shared with the heating branch.
                If isOptWB = True Then
                    If supplyOnDB < supplyOnWB Then
                        Me.Error_Encounted = True
                        Globel.ExceptionCollection.Add("25")
                    End If
                    If extractOnDB < extractOnWB Then
                        Me.Error_Encounted = True
                        Globel.ExceptionCollection.Add("26")
                    End If
                End If
            Else
                ' Heating reverses the rule: supply air warmer than extract adds "28". The allowed
                ' supply range also widens to -30 to 60 ("29").
                If supplyOnDB > extractOnDB Then
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add("28")
                End If
                If supplyOnDB < -30 Or supplyOnDB > 60 Then
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add("29")
                End If
                If isOptWB = True Then
                    If supplyOnDB < supplyOnWB Then
                        Me.Error_Encounted = True
                        Globel.ExceptionCollection.Add("25")
                    End If
                    If extractOnDB < extractOnWB Then
                        Me.Error_Encounted = True
                        Globel.ExceptionCollection.Add("26")
                    End If
                End If
            End If
        Else
            ' Cooling requires the supply off temperature not to exceed the supply on temperature
            ' ("30"). Otherwise the supply off dry bulb must not fall below its wet bulb ("31").
            If isCooling = True Then
                If supplyOffDB > supplyOnDB Then
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add("30")
                End If
            Else
                If supplyOffDB < supplyOffWB Then
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add("31")
                End If
            End If
        End If
        ' Extract on-coil dry bulb is checked on every path, with a mode-dependent range: -10 to
        ' 50 in cooling ("68"), 10 to 60 in heating ("69").
        If isCooling = True Then
            If extractOnDB < -10 Or extractOnDB > 50 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("68")
            End If
        Else
            If extractOnDB < 10 Or extractOnDB > 60 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("69")
            End If
        End If
        ' Relative humidity limits of 5 to 100 apply to both streams only when wet bulb is not the
        ' moisture input.
        If isOptWB = False Then
            If supplyOnRH < 5 Or supplyOnRH > 100 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("70")
            End If
            If extractOnRH < 5 Or extractOnRH > 100 Then
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add("71")
            End If
        End If

    End Sub

    ''' <summary>
    ''' optSelection decides whether position 4 inputs or the position 1 versus position 3 relation
    ''' is checked. OptWetBulb chooses between wet bulb and relative humidity checks.
    ''' </summary>
    Friend Sub checkTemperatureRanges(ByVal optSelection As Boolean, _
                                      ByVal pos1DBTemp As Double, _
                                      ByVal pos3DBTemp As Double, _
                                      ByVal pos4DBtemp As Double, _
                                      ByVal pos4WBTemp As Double, _
                                      ByVal OptWetBulb As Boolean, _
                                      ByVal pos4RelHm As Double, _
                                      ByVal pos1WBTemp As Double, _
                                      ByVal pos1RelHM As Double, _
                                      ByVal pos3WBTemp As Double)
        ' Holds the last code added, so the catch message names the most recent failing check; it
        ' stays empty if an exception comes before any failure.
        Dim err As String = ""
        Try

            ' Position 1 dry bulb is always checked against 10 to 60.
            If pos1DBTemp < 10 Or pos1DBTemp > 60 Then
                err = "35"
                Me.Error_Encounted = True
                Globel.ExceptionCollection.Add(err)
            End If
            ' Wet bulb mode needs the position 1 wet bulb within 7 to 60 and not above its dry
            ' bulb. Otherwise relative humidity must be 5 to 100.
            If OptWetBulb = True Then
                If pos1WBTemp < 7 Or pos1WBTemp > 60 Then
                    err = "36"
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add(err)
                End If
                If pos1WBTemp > pos1DBTemp Then
                    err = "37"
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add(err)
                End If
            Else
                If pos1RelHM < 5 Or pos1RelHM > 100 Then
                    err = "38"
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add(err)
                End If
            End If
            ' Position 4 is checked only when optSelection is True, with the same wet bulb or
            ' humidity choice as position 1 but a wet bulb floor of 10 instead of 7.
            If optSelection = True Then
                If pos4DBtemp < 10 Or pos4DBtemp > 60 Then
                    err = "39"
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add(err)

                End If
                If OptWetBulb = True Then
                    If pos4WBTemp < 10 Or pos4WBTemp > 60 Then
                        err = "40"
                        Me.Error_Encounted = True
                        Globel.ExceptionCollection.Add(err)

                    End If
                    If pos4WBTemp > pos4DBtemp Then
                        err = "41"
                        Me.Error_Encounted = True
                        Globel.ExceptionCollection.Add(err)

                    End If
                Else
                    If pos4RelHm < 5 Or pos4RelHm > 100 Then
                        err = "42"
                        Me.Error_Encounted = True
                        Globel.ExceptionCollection.Add(err)
                    End If
                End If
            End If
            If optSelection = False Then
                ' Strictly greater is required: pos1 25 with pos3 25 adds "43", as does any pos3
                ' above pos1.
                If pos1DBTemp <= pos3DBTemp Then
                    err = "43"
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add(err)
                End If
            End If
            If optSelection = False Then
                ' Position 3 dry bulb below 2.5 adds "62", independently of the comparison above.
                If pos3DBTemp < 2.5 Then
                    err = "62"
                    Me.Error_Encounted = True
                    Globel.ExceptionCollection.Add(err)
                End If
            End If

        Catch ex As Exception
            Me.Error_Encounted = True
            Globel.ExceptionCollection.Add(err + " - " + ex.Message)
        End Try
    End Sub

    Friend Sub checkFinMAterial()

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Callers read this after running checks; no check sets it back to False.
    ''' </summary>
    Friend Property Error_Encounted() As Boolean
        Get
            Return mER
        End Get
        Set(ByVal value As Boolean)
            mER = value
        End Set
    End Property
    Friend Property Error_Code() As Short
        Get
            Return errorCode
        End Get
        Set(ByVal value As Short)
            errorCode = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Starts each handler with no error flagged. The shared code list is not cleared here, so
    ''' codes recorded through earlier handlers remain.
    ''' </summary>
    Friend Sub New()
        Error_Encounted = False
    End Sub

End Class
