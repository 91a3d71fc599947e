Imports System.IO
Imports Xunit
Imports WorldData
Imports AvMath

''' <summary>
''' Covers Station and Weather lookups over sample files, the magnetic model, and the AvMath
''' distance, bearing, conversion and wind helpers.
''' </summary>
Public Class WorldDataTests
    Private Shared Function NewDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "worlddata_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        ' The trailing separator is needed because callers build file paths by concatenation.
        Return d & Path.DirectorySeparatorChar
    End Function

    ''' <summary>One vorstations.dat / ndbstations.dat record in the layout Station.vb reads.</summary>
    Private Shared Sub WriteNavaid(ByVal bw As BinaryWriter, ByVal ident As String, ByVal name As String, ByVal type As String, ByVal lat As Single, ByVal lon As Single, ByVal elev As Single, ByVal freq As Single)
        ' The ident is written as a length byte, one byte per character, then a zero byte.
        ' BinaryWriter.Write(String) length-prefixes the name and type. Four Singles follow.
        bw.Write(CByte(ident.Length))
        For Each c As Char In ident : bw.Write(CByte(AscW(c))) : Next
        bw.Write(CByte(0))
        bw.Write(name) : bw.Write(type)
        bw.Write(lat) : bw.Write(lon) : bw.Write(elev) : bw.Write(freq)
    End Sub

    ''' <summary>Empties the station and point indexes and points the data folder at new sample files.</summary>
    Private Shared Function FreshStations() As String
        Dim d As String = NewDir()
        ' Station data lives in shared fields, so it is replaced with 147 empty entries to drop
        ' what earlier tests loaded.
        ReDim Station.IndexedStationData(146)
        ReDim Station.IndexedAirportData(146)
        ' Cleared so that the VOR and NDB lookups below must get their data from the files in the
        ' new folder.
        Station.VORData = Nothing : Station.NDBData = Nothing
        Weather.ClearPointData()
        ' "ABC" has a three-character ID and "EGLL" has only two fields; the lookups below expect
        ' both lines to be skipped.
        File.WriteAllLines(d & "airports.dat", {"KSEA,47.4499,-122.3118,433", "KATL,33.6367,-84.4281,1026", "KPDX,45.5887,-122.5975,31", "ABC,1,2,3", "EGLL,51.4775"})
        Using bw As New BinaryWriter(File.Create(d & "vorstations.dat"))
            WriteNavaid(bw, "SEA", "SEATTLE", "VORTAC", 47.435!, -122.3097!, 110, 116.8!)
            WriteNavaid(bw, "BTG", "BATTLE GROUND", "VORTAC", 45.7477!, -122.5917!, 120, 116.6!)
        End Using
        Using bw As New BinaryWriter(File.Create(d & "ndbstations.dat"))
            WriteNavaid(bw, "LA", "LAKER", "NDB", 47.27!, -122.26!, 60, 362)
        End Using
        Station.airportdatafolder = d
        ' The downloaded station list, as the engine adds it.
        For Each s As String() In {({"KSEA", "47.4499", "-122.3118", "131"}), ({"KPDX", "45.5887", "-122.5975", "9"}), ({"EGLL", "51.4775", "-0.4614", "25"})}
            Dim st As New Station.StationStruct With {.ICAOID = s(0), .Latitude = Val(s(1)), .Longitude = Val(s(2)), .ElevationM = Val(s(3)), .Name = s(0), .StationType = Station.StationTypes.Airport}
            ' A first add of an ID returns 1.
            Assert.Equal(CByte(1), Station.AddOrUpdateStation(st))
        Next
        Return d
    End Function

    <Fact>
    Public Sub WorldData_Stations_LoadFilesLookupAndFindClosest()
        FreshStations()
        ' Station list: a second add of an ID updates position only.
        Assert.Equal(CByte(0), Station.AddOrUpdateStation(New Station.StationStruct With {.ICAOID = "KPDX", .Latitude = 45.59!, .Longitude = -122.6!, .ElevationM = 10}))
        Dim pdx As Station.StationStruct = Station.StationLookup("KPDX")
        Assert.Equal(45.59!, pdx.Latitude)
        Assert.Equal("KPDX", pdx.Name)
        ' KATL exists only in airports.dat, so the plain lookup returns an empty structure.
        Assert.Null(Station.StationLookup("KATL").ICAOID)

        ' airports.dat: four-character IDs with four fields only; elevation feet to metres.
        Dim atl As Station.StationStruct = Station.StationLookup("KATL", True)
        Assert.Equal("KATL", atl.ICAOID)
        Assert.Equal(313, atl.ElevationM)
        Assert.Equal(Station.StationTypes.Airport, atl.StationType)
        Assert.Null(Station.AirportLookup("ABC").ICAOID)
        Assert.Null(Station.AirportLookup("EGLL").ICAOID)

        ' vorstations.dat and ndbstations.dat.
        Dim vor As Station.VORNDBStruct = Station.VORLookup("BTG")
        Assert.Equal("BATTLE GROUND", vor.Name)
        Assert.Equal(116.6!, vor.Freq)
        ' SEA exists, so the empty result comes from the flag together with the point at 40, -100,
        ' far from Seattle.
        Assert.Null(Station.VORLookup("SEA", True, 40, -100).Ident)
        Assert.Equal(-122.26!, Station.NDBLookup("LA").Lon)

        ' Closest stations to a point near Seattle.
        Dim cs As Station.ClosestStationStruct = Station.ScanClosestStations(47.6!, -122.33!, 150)
        Assert.Equal("KSEA", cs.Closest.ICAOID)
        Assert.InRange(cs.Closest.RangeNM, 8.0!, 10.0!)
        Dim ids = cs.WithinRange.Select(Function(w) w.ICAOID).OrderBy(Function(x) x).ToArray()
        Assert.Equal({"KPDX", "KSEA"}, ids)
    End Sub

    <Fact>
    Public Sub WorldData_Weather_SetAndReadPointData()
        FreshStations()
        Dim wx As New Weather.WeatherType With {.ICAOID = "KPDX", .AltimeterQNH = 1013.2!, .VisibilitySM = 10}
        ' One cloud layer and one wind layer are given.
        ReDim wx.Clouds(0) : ReDim wx.Layers(0)
        wx.Clouds(0).BaseAltitudeFT = 2500 : wx.Clouds(0).Coverage = 8 : wx.Clouds(0).TypeCloud = Weather.CloudType.NonPrec
        wx.Layers(0).DirectionT = 270 : wx.Layers(0).SpeedKT = 12
        Weather.SetPointData(wx)
        wx.ICAOID = "KXYZ"
        ' KXYZ is not a listed station, so nothing is stored for it and its lookup returns empty.
        Weather.SetPointData(wx)

        Dim got As Weather.WeatherType = Weather.GetPointData("KPDX")
        Assert.Equal(1013.2!, got.AltimeterQNH)
        ' The stored NonPrec cloud reads back as the Stratus feature value.
        Assert.Equal(CByte(Weather.CloudType.CloudFeature.Stratus), got.Clouds(0).TypeCloud)
        Assert.Equal(12, got.Layers(0).SpeedKT)
        Assert.Equal(Station.StationLookup("KPDX").Index, got.SIndex)
        Assert.Null(Weather.GetPointData("KXYZ").ICAOID)

        ' A second write replaces the record in place.
        got.VisibilitySM = 3
        ' Writing the fetched record again replaces it in place, leaving a single entry in its
        ' bucket (UBound 0).
        Weather.SetPointData(got)
        Assert.Equal(3.0!, Weather.GetPointData("KPDX").VisibilitySM)
        Assert.Equal(0, UBound(Weather.IndexedPointData(got.LIndex).PointData))

        ' The closest station holding weather.
        Dim cd As Station.ClosestStationStruct = Station.ScanClosestDataStations(47.6!, -122.33!, 500)
        Assert.Equal("KPDX", cd.Closest.ICAOID)
    End Sub

    <Fact>
    Public Sub WorldData_MagVar_FromShippedWmmFile()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs from the test output folder until the source tree's WMM.COF is found.
        Do Until File.Exists(Path.Combine(dir, "001_ASE", "src", "WMM.COF"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim logdir As String = NewDir()
        Dim model As New WorldData.WMM(Path.Combine(dir, "001_ASE", "src", "WMM.COF"), logdir)
        ' Published declinations for 2025-2027: Seattle about 15 E, Sydney about 12.8 E, New York about 12.6 W.
        Assert.InRange(MagVarClass.getMagVar(47.45, -122.31, model.LineArray, logdir), 14.0!, 16.0!)
        Assert.InRange(MagVarClass.getMagVar(-33.95, 151.18, model.LineArray, logdir), 11.8!, 13.8!)
        Assert.InRange(MagVarClass.getMagVar(40.64, -73.78, model.LineArray, logdir), -13.6!, -11.6!)
        ' With no model loaded the variation is 0.
        Assert.Equal(0.0!, MagVarClass.getMagVar(47.45, -122.31, New WorldData.WMM(logdir & "none.cof", logdir).LineArray, logdir))
    End Sub

    <Fact>
    Public Sub WorldData_AvMath_DistanceBearingAndWindVectors()
        ' One degree of latitude is 60 NM.
        Assert.InRange(LLFuncs.Calculate_Distance(0, 0, 1, 0), 59.9!, 60.1!)
        Assert.InRange(LLFuncs.Calculate_Distance(40.64, -73.78, 51.47, -0.45), 2980.0!, 3010.0!)
        ' The points are only 1° apart across the 180° meridian, so the result is 60 NM, not 359°.
        Assert.InRange(LLFuncs.Calculate_Distance(0, 179.5, 0, -179.5), 59.9!, 60.1!)
        Assert.InRange(LLFuncs.Calculate_Bearing(0, 0, 0, 10), 89.9!, 90.1!)
        Assert.InRange(LLFuncs.Calculate_Bearing(0, 0, -1, 0), 179.9!, 180.1!)
        ' From (0, 1) to (1, 0) the track runs north-west, giving 315°.
        Assert.InRange(LLFuncs.Calculate_Bearing(0, 1, 1, 0), 314.9!, 315.1!)
        ' The difference goes the short way across 180°: -2, not 358.
        Assert.Equal(-2.0, LLFuncs.LonDif(179, -179), 6)
        ' 0.95° is 57.0', so the result is 33° 57' 00" S.
        Assert.Equal("S33° 57' 00""", LLFuncs.ConvertFromDecimal(-33.95, "Lat"))
        ' 0.31° is 18.6', which is 18' 36".
        Assert.Equal("W122° 18' 36""", LLFuncs.ConvertFromDecimal(-122.31, "Long"))
        ' 1013.25 hPa is 29.92 inHg.
        Assert.Equal("29.92", Conversion.MillibarsToInches(1013.25).ToString("00.00"))

        ' Winds round-trip through U/V, and 350 and 010 blend to north, not south.
        Dim u As Double = DirectionFuncs.DirectionSpeed_to_UVector(270, 20)
        Dim v As Double = DirectionFuncs.DirectionSpeed_to_VVector(270, 20)
        Assert.Equal("270,20", DirectionFuncs.UV_to_DirSpeedString(u, v))
        ' Averaging vectors rather than angles: the u parts cancel and v averages to 20·cos 10° ≈
        ' 19.7. That rounds to "0,20", whereas averaging 350 and 10 as numbers would give 180.
        u = (DirectionFuncs.DirectionSpeed_to_UVector(350, 20) + DirectionFuncs.DirectionSpeed_to_UVector(10, 20)) / 2
        v = (DirectionFuncs.DirectionSpeed_to_VVector(350, 20) + DirectionFuncs.DirectionSpeed_to_VVector(10, 20)) / 2
        Assert.Equal("0,20", DirectionFuncs.UV_to_DirSpeedString(u, v))
        Assert.Equal("135,10", DirectionFuncs.UV_to_DirSpeedString(DirectionFuncs.DirectionSpeed_to_UVector(135, 10), DirectionFuncs.DirectionSpeed_to_VVector(135, 10)))
    End Sub
End Class
