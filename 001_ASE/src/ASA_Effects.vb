' Creates short-lived lift and sink sources at the aircraft's position and turns them, and wake
' turbulence, into items on the ASA_SCAccess queue. Generate_Thermal and Generate_Draft each read
' interpolated weather at the aircraft, build a ThermalType and append it to the shared
' WorldData.Weather.TempThermalData. When that array already holds eleven entries, they drop its
' oldest entry. Activate_VAS sends a thermal from that array or from ThermalData, and writes its
' Generated flag back through the thermal's Index. ResetThermalGeneratedFlags clears those flags
' so that thermals are sent again. The three shared timestamps carry the throttling from one call
' to the next.
Imports PeldaTo.DraroFen_Logging

Public Class ASA_Effects

    ''' <summary>
    ''' Set only after a thermal is actually added, so a call that exits early does not start the
    ''' 60-second wait.
    ''' </summary>
    Public Shared LastThermalGenTime As DateTime
    ''' <summary>
    ''' Set only after a draft is added, and checked against a 20-second gap.
    ''' </summary>
    Public Shared LastDraftGenTime As DateTime
    ''' <summary>
    ''' Set on each send in both branches of Activate_VAS, but only the non-FSX branch checks it,
    ''' against a 10-second gap.
    ''' </summary>
    Public Shared LastVasActivateTime As DateTime

    ''' <summary>
    ''' Blocks the calling thread for about strength × 0.4 seconds, because it sleeps between queued
    ''' items.
    ''' </summary>
    Public Shared Sub Activate_Wake_Effect(ByVal strength As Integer)
        Dim rollfactor As Integer
        Dim rollvalue As Double
        Dim magfac As Double

        LogMessage(ASA_Data.ASAAppData, "Wake effect activated... Strength Factor: " & strength.ToString("0"), "ASE_Log.txt", True, True)

        Dim randy As New Random
        ' Values 5 to 10 give a positive roll and 1 to 4 a negative one, so six of the ten
        ' outcomes roll the same way.
        rollfactor = randy.Next(1, 11)

        rollvalue = 0

        If rollfactor >= 5 Then
            rollvalue = (strength / 3)
        Else
            rollvalue = -(strength / 3)
        End If

        ' WakeTurbulenceStrength is a percentage. With strength 6 and option 50, rollvalue is ±2 ×
        ' 0.5 = ±1.
        magfac = (ASA_Data.ASAOptions("WakeTurbulenceStrength") / 100)
        rollvalue = rollvalue * magfac

        Dim newstrength As Integer

        newstrength = strength * magfac

        ' The loop count comes from strength, not the scaled value: strength 6 queues 24 identical
        ' rotations 100 ms apart. A strength of zero or less queues nothing.
        For X As Integer = 1 To strength
            For Y As Integer = 1 To 4
                ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct() With {.QType = ASA_SCAccess.Qtypes.SendRotation, .SingleData1 = rollvalue}, True)
                Threading.Thread.Sleep(100)
            Next
        Next
    End Sub

    Public Shared Sub Generate_Thermal()
        Dim NewThermal As WorldData.Weather.ThermalType
        Dim distfromexistcent As Single
        Dim Z As Integer
        Dim ManUpdraftMin As Integer
        Dim ManUpdraftMax As Integer

        Dim intensity As Single

        Dim manupdraft As Integer

        Dim levelwx As WorldData.Weather.WeatherType


        ' A thermal older than 60 seconds ago must exist first. The timestamp starts at DateTime's
        ' default, so the first call passes.
        If DateDiff(DateInterval.Second, LastThermalGenTime, Now) < 60 Then Exit Sub

        If WorldData.Weather.TempThermalData IsNot Nothing Then
            'Check to make sure we aren't within 2 miles of an existing thermal center
            For Each xthermal As WorldData.Weather.ThermalType In WorldData.Weather.TempThermalData
                distfromexistcent = AvMath.LLFuncs.Calculate_Distance(xthermal.Lat, xthermal.Lon, ASA_Data.FS_Latitude, ASA_Data.FS_Longitude)
                ' Leaves without touching LastThermalGenTime, so the next call tries again as soon
                ' as the aircraft moves at least 2 away, as Calculate_Distance measures it.
                If distfromexistcent < 2 Then Exit Sub
            Next
        End If

        levelwx = ASA_Interpolation.NewGetInterpolatedWx(ASA_Data.FS_Latitude, ASA_Data.FS_Longitude, Nothing, False, False)

        ' With no weather held there are no layers, and nothing is generated.
        If levelwx.Layers Is Nothing Then Exit Sub


        ' The temperature of layer 0 picks the band that scales both the rate and the height of
        ' the thermal.
        intensity = levelwx.Layers(0).Temperature
        ManUpdraftMin = 0
        ManUpdraftMax = ASA_Data.ASAOptions("MaximumUpdraftThermalRate")
        manupdraft = ASA_Synthesis.SynRand.Next(ManUpdraftMin, ManUpdraftMax)

        'Based on the temperature, paste in a variable updraft
        Select Case intensity
            Case Is <= 0
                ' Multiplying an Integer by a fraction gives a Double, which is rounded back into
                ' the Integer. For example, a draw of 500 at 5 degrees becomes 250.
                manupdraft = manupdraft * 0.2
            Case 1 To 10
                manupdraft = manupdraft * 0.5
            Case 11 To 20
                manupdraft = manupdraft * 1
            Case Is >= 21
                manupdraft = manupdraft * 1.5
        End Select

        ' Only the ×1.5 band can go past the option value, for example a draw of 700 with a
        ' maximum of 800 gives 1050, which is cut to 800. The lower clamp keeps the rate at zero
        ' or more.
        If manupdraft > ManUpdraftMax Then manupdraft = ManUpdraftMax
        If manupdraft < ManUpdraftMin Then manupdraft = ManUpdraftMin

        NewThermal = New WorldData.Weather.ThermalType

        NewThermal.Lat = ASA_Data.FS_Latitude
        NewThermal.Lon = ASA_Data.FS_Longitude

        'manual
        NewThermal.FPM = manupdraft

        NewThermal.Decay = 1.0!
        NewThermal.Range = 2.0!

        ' The base is 400 to 1000 above the ground under the aircraft, and the top is 1000 to
        ' 10000 above that base.
        NewThermal.BaseAlt = ASA_Data.FS_GroundAltitude + ASA_Synthesis.SynRand.Next(400, 1000)
        NewThermal.UpperAlt = NewThermal.BaseAlt + ASA_Synthesis.SynRand.Next(1000, 10000)

        Select Case intensity
            Case Is <= 0
                ' In these two bands the factor scales the depth above BaseAlt, so the top stays
                ' above the base. For example, a depth of 4000 × 0.5 gives 2000.
                NewThermal.UpperAlt = NewThermal.BaseAlt + (NewThermal.UpperAlt - NewThermal.BaseAlt) * 0.2
            Case 1 To 10
                NewThermal.UpperAlt = NewThermal.BaseAlt + (NewThermal.UpperAlt - NewThermal.BaseAlt) * 0.5
            Case 11 To 20
                NewThermal.UpperAlt = NewThermal.UpperAlt * 1
            Case Is >= 21
                ' Unlike the lower bands, this scales the absolute top. A base of 1500 and a top
                ' of 6500 give 9750.
                NewThermal.UpperAlt = NewThermal.UpperAlt * 1.5
        End Select

        If WorldData.Weather.TempThermalData IsNot Nothing Then
            'Hand in array modification:
            If UBound(WorldData.Weather.TempThermalData) > 9 Then
                For Z = 0 To UBound(WorldData.Weather.TempThermalData) - 1
                    WorldData.Weather.TempThermalData(Z) = WorldData.Weather.TempThermalData(Z + 1)
                    WorldData.Weather.TempThermalData(Z).Index = Z
                Next

                ' After the shift, slot 10 holds a stale copy of the former last entry, which is
                ' replaced here.
                NewThermal.Index = 10
                WorldData.Weather.TempThermalData(10) = NewThermal
            Else
                ' Below that size the array grows by one, and the new thermal takes the new last
                ' slot as its Index.
                ReDim Preserve WorldData.Weather.TempThermalData(UBound(WorldData.Weather.TempThermalData) + 1)
                NewThermal.Index = UBound(WorldData.Weather.TempThermalData)
                WorldData.Weather.TempThermalData(UBound(WorldData.Weather.TempThermalData)) = NewThermal
            End If
        Else
            ' The first thermal starts a one-element array.
            ReDim WorldData.Weather.TempThermalData(0)
            NewThermal.Index = 0
            WorldData.Weather.TempThermalData(0) = NewThermal
        End If
        LogMessage(ASA_Data.ASAAppData, "Thermal generated: " & NewThermal.FPM.ToString() & "fpm, Temp = " & intensity.ToString(), "ASE_Log.txt", True, True)
        LastThermalGenTime = Now

    End Sub


    Public Shared Sub Generate_Draft()
        Dim newdraft As Integer
        Dim winddir As Integer
        Dim windspd As Integer
        Dim downdraft As Boolean
        Dim groundaltgradient As Long
        Dim avggroundaltgradient As Integer
        Dim newthermaly As WorldData.Weather.ThermalType
        Dim levelwx As WorldData.Weather.WeatherType
        Dim Z As Integer
        Dim groundaltgradientfactor As Single
        Dim windstrengthfactor As Single
        Dim draftstrengthfactor As Single
        Dim alt As Integer
        Dim minupdraft As Long
        Dim maxupdraft As Long
        Dim distfromexistcent As Single
        Dim relblayer As Integer
        Dim negheadingdiff As Integer
        Dim posheadingdiff As Integer


        ' Drafts can be made every 20 seconds, three times as often as thermals, and they share
        ' the same 2-distance spacing from every entry.
        If DateDiff(DateInterval.Second, LastDraftGenTime, Now) < 20 Then Exit Sub

        If WorldData.Weather.TempThermalData IsNot Nothing Then
            'Check to make sure we aren't within 2 miles of an existing thermal center
            For Each xthermal As WorldData.Weather.ThermalType In WorldData.Weather.TempThermalData
                distfromexistcent = AvMath.LLFuncs.Calculate_Distance(xthermal.Lat, xthermal.Lon, ASA_Data.FS_Latitude, ASA_Data.FS_Longitude)
                If distfromexistcent < 2 Then Exit Sub
            Next
        End If

        newthermaly = New WorldData.Weather.ThermalType

        alt = 0

        newthermaly.Lat = ASA_Data.FS_Latitude
        newthermaly.Lon = ASA_Data.FS_Longitude
        newthermaly.Decay = 1.0!
        newthermaly.Range = 2.0!

        winddir = 0
        windspd = 0
        groundaltgradientfactor = 1.0!
        windstrengthfactor = 1.0!

        levelwx = ASA_Interpolation.NewGetInterpolatedWx(newthermaly.Lat, newthermaly.Lon, Nothing, False, False)

        ' As for thermals: with no weather held there are no layers to read below.
        If levelwx.Layers Is Nothing Then Exit Sub

        relblayer = 0

        'Use layer winds for entire layer
        Select Case ASA_Data.FS_Altitude
            Case Is < 4500
                relblayer = 1
            Case 4501 To 7500
                relblayer = 2
            Case 7501 To 10500
                relblayer = 3
            Case 10501 To 15000
                relblayer = 4
            Case 15001 To 22000
                relblayer = 5
            Case 22001 To 27500
                relblayer = 6
            Case 27501 To 32000
                relblayer = 7
            Case 32001 To 37500
                relblayer = 8
            Case 37501 To 41500
                relblayer = 9
            Case 41501 To 47500
                relblayer = 10
            Case Is > 45000
                relblayer = 11
        End Select

        winddir = levelwx.Layers(relblayer).DirectionT
        windspd = levelwx.Layers(relblayer).SpeedKT

        downdraft = False
        ' 15 knots gives a factor of 1.0 and 30 knots gives 2.0.
        windstrengthfactor = windspd / 15

        groundaltgradient = 0

        ' Needs at least eleven MonitoredGroundAlt samples. The differences cancel pairwise, so
        ' the sum equals sample 0 minus sample 10.
        For Z = 0 To 9
            groundaltgradient = groundaltgradient + (ASA_Data.MonitoredGroundAlt(Z) - ASA_Data.MonitoredGroundAlt(Z + 1))
        Next

        ' Samples of 1200 and 1000 give a sum of 200, an average of 20, and later a gradient
        ' factor of 2.0.
        avggroundaltgradient = Math.Abs(groundaltgradient / 10)

        If groundaltgradient < 0 Then
            ' (H − 180) − (W − 180) is just H − W. Folding values above 180 gives the smaller
            ' angle between heading and wind direction, from 0 to 180.
            negheadingdiff = Math.Abs((ASA_Data.FS_True_Heading - 180) - (winddir - 180))
            If negheadingdiff > 180 Then negheadingdiff = 360 - negheadingdiff
            ' When the gradient is negative, a heading within 90° of the wind direction gives
            ' lift. For a zero or positive gradient the same test gives sink.
            If negheadingdiff <= 90 Then
                downdraft = False
            Else
                downdraft = True
            End If
        Else
            posheadingdiff = Math.Abs((ASA_Data.FS_True_Heading - 180) - (winddir - 180))
            If posheadingdiff > 180 Then posheadingdiff = 360 - posheadingdiff
            If posheadingdiff <= 90 Then
                downdraft = True
            Else
                downdraft = False
            End If
        End If

        groundaltgradientfactor = avggroundaltgradient / 10

        ' The average of both factors: a gradient factor of 2.0 and a wind factor of 1.0 give 1.5.
        draftstrengthfactor = (groundaltgradientfactor + windstrengthfactor) / 2

        ' The base falls as the factor rises. At 0 it is 300 to 900 above ground. At 1.5 the 0
        ' result is raised to 100, which gives 100 to 300.
        minupdraft = 100 + (200 * (1 - draftstrengthfactor))
        If minupdraft < 100 Then minupdraft = 100
        maxupdraft = minupdraft + minupdraft * 2
        newthermaly.BaseAlt = ASA_Data.FS_GroundAltitude + ASA_Synthesis.SynRand.Next(minupdraft, maxupdraft)

        ' The depth grows with the factor. At 1.5 it runs from 625 to 8125 above the base.
        minupdraft = 250 + (250 * draftstrengthfactor)
        maxupdraft = minupdraft + (5000 * draftstrengthfactor)
        newthermaly.UpperAlt = newthermaly.BaseAlt + ASA_Synthesis.SynRand.Next(minupdraft, maxupdraft)


        ' The reused variables now hold a rate in fpm. At a factor of 1.5 the floor is 50.
        minupdraft = 20 + (20 * draftstrengthfactor)

        If Not downdraft Then
            ' The ceiling is the option scaled by the factor and capped at the option. With an
            ' option of 600 and a factor of 1.5, the draw is Next(50, 600).
            maxupdraft = ASA_Data.ASAOptions("MaximumUpdraftThermalRate") * draftstrengthfactor
            If minupdraft > ASA_Data.ASAOptions("MaximumUpdraftThermalRate") Then
                minupdraft = ASA_Data.ASAOptions("MaximumUpdraftThermalRate")
            End If

            If maxupdraft > ASA_Data.ASAOptions("MaximumUpdraftThermalRate") Then
                maxupdraft = ASA_Data.ASAOptions("MaximumUpdraftThermalRate")
            End If

            ' In calm air over flat ground the factor is 0, so the ceiling becomes 0 and the floor
            ' 20. Setting the floor to ceiling − 1 keeps the range in order for Next.
            If minupdraft > maxupdraft Then minupdraft = maxupdraft - 1
            newdraft = ASA_Synthesis.SynRand.Next(minupdraft, maxupdraft)
        Else
            maxupdraft = ASA_Data.ASAOptions("MaximumDowndraftRate") * draftstrengthfactor
            If minupdraft > ASA_Data.ASAOptions("MaximumDowndraftRate") Then
                minupdraft = ASA_Data.ASAOptions("MaximumDowndraftRate")
            End If

            If maxupdraft > ASA_Data.ASAOptions("MaximumDowndraftRate") Then
                maxupdraft = ASA_Data.ASAOptions("MaximumDowndraftRate")
            End If

            If minupdraft > maxupdraft Then minupdraft = maxupdraft - 1
            ' Negated, so a downdraft is stored as a negative FPM.
            newdraft = -ASA_Synthesis.SynRand.Next(minupdraft, maxupdraft)
        End If

        newthermaly.FPM = newdraft

        ' Same capped insertion as in Generate_Thermal. Index must match the slot for
        ' Activate_VAS.
        If WorldData.Weather.TempThermalData IsNot Nothing Then
            'Hand in array modification:
            If UBound(WorldData.Weather.TempThermalData) > 9 Then
                For Z = 0 To UBound(WorldData.Weather.TempThermalData) - 1
                    WorldData.Weather.TempThermalData(Z) = WorldData.Weather.TempThermalData(Z + 1)
                    WorldData.Weather.TempThermalData(Z).Index = Z
                Next

                newthermaly.Index = 10
                WorldData.Weather.TempThermalData(10) = newthermaly
            Else
                ReDim Preserve WorldData.Weather.TempThermalData(UBound(WorldData.Weather.TempThermalData) + 1)
                newthermaly.Index = UBound(WorldData.Weather.TempThermalData)
                WorldData.Weather.TempThermalData(UBound(WorldData.Weather.TempThermalData)) = newthermaly
            End If
        Else
            ReDim WorldData.Weather.TempThermalData(0)
            newthermaly.Index = 0
            WorldData.Weather.TempThermalData(0) = newthermaly
        End If

        LogMessage(ASA_Data.ASAAppData, "Up/downdraft generated: " & newthermaly.FPM.ToString() & "fpm, Downdraft = " & downdraft.ToString() & ", Winddir = " & winddir.ToString & ", Windspeed = " & windspd.ToString & ", Strengthfactor = " & draftstrengthfactor.ToString(), "ASE_Log.txt", True, True)

        LastDraftGenTime = Now
    End Sub

    ''' <summary>
    ''' Clears Generated on every entry of both arrays, so the FSX branch of Activate_VAS will queue
    ''' each thermal again.
    ''' </summary>
    Public Shared Sub ResetThermalGeneratedFlags()
        Dim Z As Integer

        If WorldData.Weather.ThermalData IsNot Nothing Then
            For Z = 0 To UBound(WorldData.Weather.ThermalData)
                WorldData.Weather.ThermalData(Z).Generated = False
            Next
        End If

        If WorldData.Weather.TempThermalData IsNot Nothing Then
            For Z = 0 To UBound(WorldData.Weather.TempThermalData)
                WorldData.Weather.TempThermalData(Z).Generated = False
            Next
        End If
        LogMessage(ASA_Data.ASAAppData, "Thermal generation flags have been reset...", "ASE_Log.txt", True, True)
    End Sub


    ''' <summary>
    ''' thisthermal is passed ByVal. The lasting Generated flag is written through Index into
    ''' TempThermalData when temptype is True, and into ThermalData when it is False.
    ''' </summary>
    Public Shared Sub Activate_VAS(ByVal thisthermal As WorldData.Weather.ThermalType, Optional ByVal temptype As Boolean = True)
        Dim realpercentinthermal As Integer
        Dim realstrength As Integer

        ' A zero depth would divide by zero on the next line, so the thermal is given a 250 depth.
        If thisthermal.UpperAlt = thisthermal.BaseAlt Then
            thisthermal.UpperAlt = thisthermal.BaseAlt + 250
        End If

        ' The percentage of the way from base to top. With a base of 1000, a top of 5000 and an
        ' altitude of 3000, the result is 50.
        realpercentinthermal = 100 * ((ASA_Data.FS_Altitude - thisthermal.BaseAlt) / (thisthermal.UpperAlt - thisthermal.BaseAlt))
        realstrength = thisthermal.FPM
        Dim levellingrange As Integer
        Dim maxstrength As Integer

        ' With Decay 1, levellingrange is 11 and maxstrength is 80. At 5 % into a 400 fpm thermal
        ' this gives 400 × 5 / 11, about 182.
        levellingrange = 1 + (10 * thisthermal.Decay)
        maxstrength = 100 - (20 * thisthermal.Decay)

        Select Case realpercentinthermal
            ' Below the base the strength is zero. Between the two ramps, and above 100 percent,
            ' no case matches and the full FPM is kept.
            Case Is < 0
                realstrength = 0
            Case 0 To levellingrange
                realstrength = realstrength * (realpercentinthermal / levellingrange)
            Case maxstrength To 100
                ' With Decay 1 the strength fades linearly from 80 % to zero at 100 %. At 90 %,
                ' 400 fpm × (1 − 10 × 5 / 100) gives 200.
                realstrength = realstrength * (1 - ((realpercentinthermal - maxstrength) * (100 / (100 - maxstrength)) / 100))
        End Select

        ' Only FS9 uses the altitude-scaled strength. The FSX branch sends the thermal's full FPM
        ' along with its geometry.
        If ASA_Data.fsVersion = "FS9" Then
            thisthermal.FPM = realstrength
        End If

        If ASA_Data.fsVersion = "FSX" Then
            ' Queued once per Generated flag, with position, range, altitudes and decay.
            If Not thisthermal.Generated Then
                ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct() With {.QType = ASA_SCAccess.Qtypes.SendThermal, .IntData1 = thisthermal.FPM, .SingleData1 = thisthermal.Range, .IntData2 = thisthermal.BaseAlt, .IntData3 = thisthermal.UpperAlt, .SingleData2 = thisthermal.Decay, .SingleData3 = thisthermal.Lat, .SingleData4 = thisthermal.Lon}, True)
                thisthermal.Generated = True
                If temptype Then
                    WorldData.Weather.TempThermalData(thisthermal.Index).Generated = True
                Else
                    WorldData.Weather.ThermalData(thisthermal.Index).Generated = True
                End If
                LastVasActivateTime = Now
            End If
        Else
            ' Any version other than FSX sends only a rate, at most once every 10 seconds.
            If DateDiff(DateInterval.Second, LastVasActivateTime, Now) < 10 Then Exit Sub
            ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct() With {.QType = ASA_SCAccess.Qtypes.SendThermal, .IntData1 = thisthermal.FPM}, True)
            LastVasActivateTime = Now
        End If

    End Sub


End Class
