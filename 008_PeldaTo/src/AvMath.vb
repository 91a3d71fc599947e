Namespace Global.AvMath

    ''' <summary>
    ''' Positions on the earth: great circle distance (nautical miles), true bearing and
    ''' degree differences between two latitude/longitude points.
    ''' </summary>
    Public Class LLFuncs
        Public Const EarthRadiusNM As Double = 3440.065

        Public Structure LLCoords
            Public latitude As Double
            Public longitude As Double
        End Structure

        Private Shared Function Rad(ByVal deg As Double) As Double
            Return deg * Math.PI / 180.0R
        End Function

        ''' <summary>Great circle distance in nautical miles.</summary>
        Public Shared Function Calculate_Distance(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double) As Single
            Dim dlat As Double = Rad(lat2 - lat1)
            Dim dlon As Double = Rad(lon2 - lon1)
            Dim a As Double = Math.Sin(dlat / 2) ^ 2 + Math.Cos(Rad(lat1)) * Math.Cos(Rad(lat2)) * Math.Sin(dlon / 2) ^ 2
            Return CSng(2 * EarthRadiusNM * Math.Asin(Math.Min(1.0R, Math.Sqrt(a))))
        End Function

        ''' <summary>Initial true bearing from point 1 to point 2, 0 to 360 degrees.</summary>
        Public Shared Function Calculate_Bearing(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double) As Single
            Dim dlon As Double = Rad(lon2 - lon1)
            Dim y As Double = Math.Sin(dlon) * Math.Cos(Rad(lat2))
            Dim x As Double = Math.Cos(Rad(lat1)) * Math.Sin(Rad(lat2)) - Math.Sin(Rad(lat1)) * Math.Cos(Rad(lat2)) * Math.Cos(dlon)
            Dim brg As Double = Math.Atan2(y, x) * 180.0R / Math.PI
            Return CSng((brg + 360.0R) Mod 360.0R)
        End Function

        ''' <summary>Latitude of lat1 less lat2, in degrees.</summary>
        Public Shared Function LatDif(ByVal lat1 As Double, ByVal lat2 As Double) As Double
            Return lat1 - lat2
        End Function

        ''' <summary>Longitude of lon1 less lon2, in degrees, the short way round (-180 to 180).</summary>
        Public Shared Function LonDif(ByVal lon1 As Double, ByVal lon2 As Double) As Double
            Return WrapLon(lon1 - lon2)
        End Function

        Private Shared Function WrapLon(ByVal lon As Double) As Double
            Do While lon > 180.0R : lon -= 360.0R : Loop
            Do While lon < -180.0R : lon += 360.0R : Loop
            Return lon
        End Function

        ''' <summary>Position plus an offset in degrees; the longitude wraps at the date line.</summary>
        Public Shared Function LatLonAdd(ByVal pos As LLCoords, ByVal offset As LLCoords) As LLCoords
            Dim rtn As LLCoords
            rtn.latitude = pos.latitude + offset.latitude
            rtn.longitude = WrapLon(pos.longitude + offset.longitude)
            Return rtn
        End Function

        ''' <summary>
        ''' Decimal degrees as degrees, minutes and seconds text: "Lat" gives N/S, "Long" E/W,
        ''' e.g. 47.4502, "Lat" gives N47° 27' 01".
        ''' </summary>
        Public Shared Function ConvertFromDecimal(ByVal value As Double, ByVal latlong As String) As String
            Dim hemi As String
            If latlong = "Lat" Then
                hemi = If(value < 0, "S", "N")
            Else
                hemi = If(value < 0, "W", "E")
            End If
            Dim totalsec As Long = CLng(Math.Round(Math.Abs(value) * 3600.0R))
            Dim deg As Long = totalsec \ 3600
            Dim min As Long = (totalsec Mod 3600) \ 60
            Dim sec As Long = totalsec Mod 60
            Return hemi & deg.ToString & "° " & min.ToString("00") & "' " & sec.ToString("00") & """"
        End Function
    End Class

    ''' <summary>Unit conversions.</summary>
    Public Class Conversion
        Public Const MetersPerFoot As Double = 0.3048
        Public Const MetersPerSM As Double = 1609.344
        Public Const MillibarsPerInch As Double = 33.8639

        Public Shared Function FeetToMeters(ByVal feet As Double) As Double
            Return feet * MetersPerFoot
        End Function
        Public Shared Function MetersToFeet(ByVal meters As Double) As Double
            Return meters / MetersPerFoot
        End Function
        Public Shared Function SMToMeters(ByVal sm As Double) As Double
            Return sm * MetersPerSM
        End Function
        Public Shared Function SMToKM(ByVal sm As Double) As Double
            Return sm * MetersPerSM / 1000.0R
        End Function
        Public Shared Function MetersToSM(ByVal meters As Double) As Double
            Return meters / MetersPerSM
        End Function
        Public Shared Function MillibarsToInches(ByVal mb As Double) As Double
            Return mb / MillibarsPerInch
        End Function
        Public Shared Function InchesToMillibars(ByVal inches As Double) As Double
            Return inches * MillibarsPerInch
        End Function
    End Class

    ''' <summary>
    ''' Winds as vectors: a wind from a direction (degrees true) at a speed becomes U (east) and
    ''' V (north) parts of the air's motion, so that winds can be averaged and turned back.
    ''' </summary>
    Public Class DirectionFuncs
        Public Shared Function DirectionSpeed_to_UVector(ByVal direction As Double, ByVal speed As Double) As Double
            Return -speed * Math.Sin(direction * Math.PI / 180.0R)
        End Function
        Public Shared Function DirectionSpeed_to_VVector(ByVal direction As Double, ByVal speed As Double) As Double
            Return -speed * Math.Cos(direction * Math.PI / 180.0R)
        End Function
        ''' <summary>U and V back to "direction,speed" in whole degrees (0-359) and knots.</summary>
        Public Shared Function UV_to_DirSpeedString(ByVal u As Double, ByVal v As Double) As String
            Dim speed As Double = Math.Sqrt(u * u + v * v)
            Dim dir As Double = Math.Atan2(-u, -v) * 180.0R / Math.PI
            Dim idir As Integer = CInt(Math.Round(dir + 360.0R)) Mod 360
            Return idir.ToString & "," & CInt(Math.Round(speed)).ToString
        End Function
    End Class

    ''' <summary>
    ''' Magnetic variation (declination, east positive) from World Magnetic Model coefficient
    ''' lines (WMM.COF: a header "epoch name date", then "n m g h g' h'" rows, ended by 9s),
    ''' at sea level for today's date.
    ''' </summary>
    Public Class MagVarClass
        Public Shared Function getMagVar(ByVal lat As Double, ByVal lon As Double, ByVal wmmLines() As String, ByVal appDataPath As String) As Single
            Try
                Return CSng(Declination(lat, lon, DecimalYear(Now), wmmLines))
            Catch ex As Exception
                PeldaTo.DraroFen_Logging.LogMessage(appDataPath, "Error computing magnetic variation: " & ex.Message, "ASE_Log.txt", True, True)
                Return 0
            End Try
        End Function

        Private Shared Function DecimalYear(ByVal d As DateTime) As Double
            Dim days As Integer = If(DateTime.IsLeapYear(d.Year), 366, 365)
            Return d.Year + (d.DayOfYear - 1 + d.TimeOfDay.TotalDays) / days
        End Function

        Private Shared Function Declination(ByVal glat As Double, ByVal glon As Double, ByVal year As Double, ByVal lines() As String) As Double
            Const MaxN As Integer = 12
            Dim g(MaxN, MaxN), h(MaxN, MaxN) As Double
            Dim epoch As Double = 0
            Dim nmax As Integer = 0
            For Each line As String In lines
                Dim vals() As String = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If vals.Length = 0 OrElse vals(0).StartsWith("9999") Then Continue For
                Dim inv = Globalization.CultureInfo.InvariantCulture
                If vals.Length = 3 Then
                    epoch = Double.Parse(vals(0), inv)
                ElseIf vals.Length >= 6 Then
                    Dim n As Integer = CInt(vals(0)), m As Integer = CInt(vals(1))
                    If n > MaxN Or m > n Then Continue For
                    Dim dt As Double = year - epoch
                    g(n, m) = Double.Parse(vals(2), inv) + dt * Double.Parse(vals(4), inv)
                    h(n, m) = Double.Parse(vals(3), inv) + dt * Double.Parse(vals(5), inv)
                    If n > nmax Then nmax = n
                End If
            Next
            If nmax = 0 Then Throw New ArgumentException("no World Magnetic Model coefficients")

            ' Geodetic (WGS84, sea level) to geocentric: colatitude cos/sin, radius, and the tilt
            ' (ca, sa) between the two verticals.
            Const A As Double = 6378.137, B As Double = 6356.7523142, RE As Double = 6371.2
            Dim rlat As Double = glat * Math.PI / 180.0R
            Dim slat As Double = Math.Sin(rlat), clat As Double = Math.Cos(rlat)
            Dim a2 As Double = A * A, b2 As Double = B * B, c2 As Double = a2 - b2
            Dim q As Double = Math.Sqrt(a2 - c2 * slat * slat)
            Dim q2 As Double = (a2 / b2) ^ 2
            Dim ct As Double = slat / Math.Sqrt(q2 * clat * clat + slat * slat)
            Dim st As Double = Math.Sqrt(1 - ct * ct)
            Dim r As Double = Math.Sqrt((a2 * a2 - c2 * (a2 + b2) * slat * slat) / (q * q))
            Dim d As Double = Math.Sqrt(a2 * clat * clat + b2 * slat * slat)
            Dim ca As Double = d / r
            Dim sa As Double = c2 * clat * slat / (r * d)
            If st < 0.000001 Then st = 0.000001

            ' Gauss-normalised associated Legendre functions P and dP/dtheta, with Schmidt
            ' factors S turning the model's semi-normalised coefficients into Gauss form.
            Dim P(MaxN, MaxN), dP(MaxN, MaxN), S(MaxN, MaxN) As Double
            P(0, 0) = 1 : dP(0, 0) = 0 : S(0, 0) = 1
            For n As Integer = 1 To nmax
                S(n, 0) = S(n - 1, 0) * (2 * n - 1) / n
                For m As Integer = 0 To n
                    If m > 0 Then S(n, m) = S(n, m - 1) * Math.Sqrt((n - m + 1) * If(m = 1, 2, 1) / (n + m))
                    If n = m Then
                        P(n, m) = st * P(n - 1, m - 1)
                        dP(n, m) = st * dP(n - 1, m - 1) + ct * P(n - 1, m - 1)
                    Else
                        Dim k As Double = 0
                        If n > 1 Then k = ((n - 1) ^ 2 - m * m) / ((2 * n - 1) * (2 * n - 3))
                        P(n, m) = ct * P(n - 1, m) - If(n > 1, k * P(n - 2, m), 0)
                        dP(n, m) = ct * dP(n - 1, m) - st * P(n - 1, m) - If(n > 1, k * dP(n - 2, m), 0)
                    End If
                Next
            Next

            Dim rlon As Double = glon * Math.PI / 180.0R
            Dim bt As Double = 0, bp As Double = 0, br As Double = 0
            For n As Integer = 1 To nmax
                Dim ar As Double = (RE / r) ^ (n + 2)
                For m As Integer = 0 To n
                    Dim cm As Double = Math.Cos(m * rlon), sm As Double = Math.Sin(m * rlon)
                    Dim gs As Double = g(n, m) * S(n, m), hs As Double = h(n, m) * S(n, m)
                    br += ar * (n + 1) * (gs * cm + hs * sm) * P(n, m)
                    bt -= ar * (gs * cm + hs * sm) * dP(n, m)
                    bp += ar * m * (gs * sm - hs * cm) * P(n, m) / st
                Next
            Next
            Dim bx As Double = -bt * ca - br * sa
            Dim by As Double = bp
            Return Math.Atan2(by, bx) * 180.0R / Math.PI
        End Function
    End Class

    ''' <summary>Imported by the smoothing code; it uses none of its own.</summary>
    Public Class Constants
    End Class

End Namespace
