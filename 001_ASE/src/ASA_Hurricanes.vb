''' <summary>
''' Storm stations 5S00 to 5S15 built from the hurricane reports. Each storm gets its station at the
''' centre, whose weather is written with the clear eye, and a ring of eyewall stations ("4" IDs) a
''' tenth of its radius out, which take the storm's weather.
''' </summary>
Public Class ASA_Hurricanes
    Public Enum HurricaneType
        Hurricane
    End Enum

    Private Structure HurricaneStruct
        Dim Latitude As Single
        Dim Longitude As Single
        Dim Name As String
        Dim HType As HurricaneType
        Dim MaxSpeed As Integer
        Dim RadiusNM As Integer
    End Structure

    ''' <summary>
    ''' Slot i holds storm "5S" & i; a slot without a name is empty.
    ''' </summary>
    Private Shared Storms(15) As HurricaneStruct

    Public Shared Sub Generate_Hurricane(ByVal Latitude As Single, ByVal Longitude As Single, ByVal Name As String, ByVal HType As HurricaneType, ByVal MaxSpeed As Integer, ByVal RadiusNM As Integer, ByVal Index As Integer)
        If Index < 0 Or Index > 15 Then Exit Sub
        Storms(Index) = New HurricaneStruct With {.Latitude = Latitude, .Longitude = Longitude, .Name = Name, .HType = HType, .MaxSpeed = MaxSpeed, .RadiusNM = RadiusNM}
        Dim id As String = "5S" & Index.ToString("00")
        Dim st As New WorldData.Station.StationStruct With {.ICAOID = id, .Latitude = Latitude, .Longitude = Longitude, .Name = "Hurricane " & Name, .StationType = WorldData.Station.StationTypes.RemoteStation}
        WorldData.Station.AddOrUpdateStation(st)
        ' Stored again so the report points at its new station.
        Dim wx As WorldData.Weather.WeatherType = WorldData.Weather.GetPointData(id)
        If wx.ICAOID IsNot Nothing Then WorldData.Weather.SetPointData(wx)
        Dim ring As Single = RadiusNM / 10.0F / 60.0F
        For k As Integer = 0 To 7
            Dim brg As Double = k * Math.PI / 4
            st.ICAOID = "4" & Index.ToString("00") & k.ToString("0")
            st.Name = "Hurricane " & Name & " eyewall"
            st.Latitude = CSng(Latitude + ring * Math.Cos(brg))
            st.Longitude = CSng(Longitude + ring * Math.Sin(brg) / Math.Cos(Latitude * Math.PI / 180))
            WorldData.Station.AddOrUpdateStation(st)
        Next
        DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Hurricane " & Name & " depicted at " & Latitude.ToString & " " & Longitude.ToString & ", " & MaxSpeed.ToString & "kt", "ASE_Log.txt", True, True)
    End Sub

    ''' <summary>
    ''' The storm index 0 to 15 within RangeNM of the position, the closest one; 99 when there is none.
    ''' </summary>
    Public Shared Function IndexToHurricaneWithinRange(ByVal Latitude As Single, ByVal Longitude As Single, ByVal RangeNM As Single) As Integer
        Dim found As Integer = 99
        Dim best As Single = RangeNM
        For i As Integer = 0 To 15
            If Storms(i).Name IsNot Nothing Then
                Dim d As Single = AvMath.LLFuncs.Calculate_Distance(Latitude, Longitude, Storms(i).Latitude, Storms(i).Longitude)
                If d <= best Then best = d : found = i
            End If
        Next
        Return found
    End Function

    ''' <summary>
    ''' True for a station inside a storm's eye, a twentieth of its radius from the centre.
    ''' </summary>
    Public Shared Function isclosetoeye(ByVal ICAOID As String) As Boolean
        If ICAOID Is Nothing Then Return False
        Dim st As WorldData.Station.StationStruct = WorldData.Station.StationLookup(ICAOID, False)
        If st.ICAOID Is Nothing Then Return False
        For i As Integer = 0 To 15
            If Storms(i).Name IsNot Nothing AndAlso AvMath.LLFuncs.Calculate_Distance(st.Latitude, st.Longitude, Storms(i).Latitude, Storms(i).Longitude) <= Storms(i).RadiusNM / 20.0F Then Return True
        Next
        Return False
    End Function
End Class
