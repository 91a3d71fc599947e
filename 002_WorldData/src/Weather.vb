Imports PeldaTo.HiFi_Utilities
Imports PeldaTo.HiFi_Windows

	''' <summary>
	''' Synthesized weather at a point.
	''' </summary>
	''' <remarks>Contains all regional weather information synthesized from all weather sources.</remarks>
Public Class Weather

	''' <summary>
	''' Cloud layer data store.
	''' </summary>
	Public Structure CloudType
		Dim BaseAltitudeFT As Integer
		Dim ThicknessFT As Integer
		Dim TypeCloud As Byte
		Dim Coverage As Byte
		Dim Turbulence As Byte
		Dim Shear As Byte
		Dim TopShape As Byte
		Dim IcingRate As Byte
		''' <summary>
		''' TypeCloud codes: 1 cirrus, 8 stratus, 9 cumulus, 10 cumulonimbus.
		''' </summary>
		Public Enum CloudFeature As Byte
			Cirrus = 1
			Stratus = 8
			Cumulus = 9
			Cumulonimbus = 10
		End Enum
		''' <summary>
		''' The non-precipitating layer cloud: stratus (with precipitation it is encoded as nimbostratus).
		''' </summary>
		Public Const NonPrec As Byte = CloudFeature.Stratus
	End Structure

	''' <summary>
	''' String data class store.
	''' </summary>
	''' <remarks>Contains and DSI text data used to define weather processing.</remarks>
	Public Structure StringType
		Dim METAR As String
		Dim Aloft As String
		Dim TAF As String
		Dim METAR_Includes_Altimeter As Boolean
		Dim METAR_Includes_Temperature As Boolean
		Dim METAR_Includes_Dewpoint As Boolean
		Dim METAR_Includes_SurfaceWinds As Boolean
		Dim METAR_Includes_Visibility As Boolean
		Dim METAR_Includes_Clouds As Boolean
		Dim METAR_IsAuto As Boolean
		Dim METAR_IsCAVOK As Boolean
		Dim METAR_Conditions() As String
	End Structure
	''' <summary>
	''' Layered weather data store.
	''' </summary>
	''' <remarks>Contains and altitude layered weather cell. </remarks>
	Public Structure LayerType
		Dim AltitudeFT As Long
		Dim DirectionT As Integer
		Dim SpeedKT As Integer
		Dim GustingToKT As Integer
		Dim IsVariable As Boolean
		Dim VariableTLow As Integer
		Dim VariableTHigh As Integer
		Dim Turbulence As Byte
		Dim Temperature As Single
		Dim Dewpoint As Single
		Dim Shear As Byte
	End Structure
	''' <summary>
	''' Simplified eured ATC cache structure store.
	''' </summary>
	''' <remarks>Contains approximate aircraft location and ATC information.</remarks>
	Public Structure LocalACType
		Dim Latitude As Single
		Dim Longitude As Single
		Dim Altitude As Single
		Dim ATCID As String
		Dim Weight As Single
	End Structure
	''' <summary>
	''' Weather type data struture store.
	''' </summary>
	''' <remarks>Contains all the weather data within the ASE Engine.</remarks>
	Public Structure WeatherType
		''' <summary>
		''' Buckets are shared by several stations, so records keep their ICAOID; lookups compare it
		''' to find the right entry in a bucket.
		''' </summary>
		Dim StationIndex As Long
		Dim ICAOID As String
		Dim Clouds() As CloudType
		Dim Layers() As LayerType
		Dim SourceStrings As StringType
		Dim ZuluValidTime As Date
		Dim AltimeterQNH As Single
		Dim AltimeterReportingAsQNH As Boolean
		Dim VisibilitySM As Single
		Dim VisibilityCeilingFT As Integer
		Dim PrecipRate As Byte
		Dim PrecipType As Byte
		Dim ThunderStorms As Boolean
		Dim LastSourceUpdate As Date
		Dim LastSynthesisUpdate As Date
		''' <summary>
		''' SetPointData sets this to the record's position in its bucket, and SetInterpData sets it
		''' to the position in InterpData.
		''' </summary>
		Dim Index As Integer
		Dim StormLocAdded As Boolean
		Dim CloudsAbove20K As Boolean
		''' <summary>
		''' Bucket number in IndexedPointData, as given by Station.GetIndexBasedonICAOID.
		''' </summary>
		Dim LIndex As Integer
		''' <summary>
		''' Index of the station's entry from Station.StationLookup.
		''' </summary>
		Dim SIndex As Integer
		Dim InterpolationInformation As String
	End Structure
	''' <summary>
	''' ASE Base thermal data storage.
	''' </summary>
	''' <remarks>Contains all of the base thermal information within the ASE engine.</remarks>
	Public Structure ThermalType
		Dim Lat As Single
		Dim Lon As Single
		Dim BaseAlt As Long
		Dim UpperAlt As Long
		Dim Decay As Single
		Dim FPM As Integer
		Dim Range As Single
		Dim Generated As Boolean
		Dim Index As Integer
	End Structure
	''' <summary>
	''' Forecast data class storage.
	''' </summary>
	''' <remarks>Contains forecast information as stored for use at a location.</remarks>
	Public Structure FWType
		Dim TypeForecast As Byte
		Dim StartTimeZ As Date
		Dim EndTimeZ As Date
		Dim Clouds() As CloudType
		Dim Layers() As LayerType
		Dim AltimeterQNH As Single
		Dim EncodedMETARString As String
	End Structure
	''' <summary>
	''' Indexed point data storage.
	''' </summary>
	''' <remarks>Used for index access to point data array.</remarks>
	Public Structure IndexPointData
		Dim PointData() As WeatherType
	End Structure
	''' <summary>
	''' Defines Indexed point data structure
	''' </summary>
	''' <remarks>Structure is based upon the dynamic demand for worldwide information which is
	''' unknown a priori. As the simulation progresses, it becomes necessary to alter the structure
	''' as distinct locations in the world are encountered that cannot be predicted.  By indexing to
	''' this structure by station, and then storing various arrays data at each station that become
	''' necessary as the simulation progresses, great savings in RAM can be realized.  Lookup is somewhat
	''' more time consuming in that each array defined at a specified station location must be queried
	''' for the desired point information. For example, the Point data, Interpolation data and the
	''' time change interpolation arrays may each have their own index, but at a specified station,
	''' they can still be grouped in a specific way to satisfy simulation behavior based upon time.
	''' NOTE:  Keep in mind, that the data itself as stored at a point must provide a unique record
	''' type that allows verification to ensure that the record found is the right record and that
	''' there is not some type of stack overflow violation.  i.e. each point data structure contains
	''' an ICAOID identifier which provides such verification in this example.</remarks>
	Public Shared IndexedPointData(146) As IndexPointData	 '==>>> Use this.

	''' <summary>
	''' A flat list searched from the start on each call, not split into buckets like
	''' IndexedPointData.
	''' </summary>
	Public Shared InterpData() As WeatherType
	Public Shared ThermalData() As ThermalType 'Resident weather.  Refreshed thermals go here...
	Public Shared TempThermalData() As ThermalType 'Dynamic weather in development.  Incoming

	''' <summary>
	''' Store for lastupdate date
	''' </summary>
	''' <remarks>Essentially, all records in the cache have this date.</remarks>
	Public Shared LastUpdate As Date

	'Location selection of data from the indexed point weather.
	''' <summary>
	''' Retrieves weather based upon location defined as paramter.
	''' </summary>
	''' <param name="ICAOID">Station identifier.</param>
	Public Shared Function GetPointData(ByVal ICAOID As String) As WeatherType
		' Several stations can share one bucket, so the loop below still has to match the ICAOID.
		Dim indx As Integer = Station.GetIndexBasedonICAOID(ICAOID)
		Dim i As Integer
		'------------------------------------------------------------------
		If (ICAOID Is Nothing) Or (IndexedPointData(indx).PointData Is Nothing) Then
			' Return Nothing on a structure yields an empty WeatherType whose ICAOID is Nothing.
			' Callers test ICAOID to tell a miss from a hit.
			Return Nothing
		End If
		For i = 0 To UBound(IndexedPointData(indx).PointData)
			With IndexedPointData(indx).PointData(i)
				If .ICAOID = ICAOID Then
					Return IndexedPointData(indx).PointData(i)
				End If
			End With
		Next i
		'If we get here, we have a problem!
		Return Nothing
	End Function
	''' <summary>
	''' Stores synthesized weather for a station.
	''' </summary>
	''' <param name="inwx">Weather record to store.</param>
	Public Shared Sub SetPointData(ByVal inwx As WeatherType)
		Dim zindx As Integer
		Dim ind As Integer
		Dim SD As Station.StationStruct
		Dim i As Integer
		'-----------------------------------------------------------------
		If (inwx.ICAOID Is Nothing) Then Exit Sub

		' Only IDs found in the station table are stored. Unknown IDs are dropped without notice.
		SD = Station.StationLookup(inwx.ICAOID, False)
		If SD.ICAOID Is Nothing Then Exit Sub

		' -1 means no record for this ICAOID exists yet in the bucket.
		zindx = -1	' Result flag..
		ind = Station.GetIndexBasedonICAOID(inwx.ICAOID)
		If IndexedPointData(ind).PointData Is Nothing Then
			ReDim IndexedPointData(ind).PointData(0)
			zindx = 0
		Else
			For i = 0 To UBound(IndexedPointData(ind).PointData)
				If (IndexedPointData(ind).PointData(i).ICAOID = inwx.ICAOID) Then
					zindx = i
					Exit For
				End If
			Next i
			If zindx = -1 Then		'Add record to file
				' A new station is added at the end of its bucket, so earlier records keep their
				' positions.
				ReDim Preserve IndexedPointData(ind).PointData(UBound(IndexedPointData(ind).PointData) + 1)
				zindx = UBound(IndexedPointData(ind).PointData)
			End If
		End If
		' The record stores its own location so it can be found again without another search.
		inwx.Index = zindx
		inwx.LIndex = ind
		inwx.SIndex = SD.Index
		inwx.LastSynthesisUpdate = Now
		' The whole record is replaced, including any source strings held by the old one.
		IndexedPointData(ind).PointData(zindx) = inwx
		' One timestamp is shared by all stations, not kept for each record.
		LastUpdate = Now
	End Sub

	'Interploated weather class management.
	Public Shared Function GetInterpData(ByVal ICAOID As String) As WeatherType
		' Returns an empty record, with ICAOID Nothing, when the list is empty or has no match.
		Dim i As Long
		'***************************************************************
		If Not InterpData Is Nothing Then
			For i = 0 To UBound(InterpData)
				With InterpData(i)
					If .ICAOID = ICAOID Then
						Return InterpData(i)
					End If
				End With
			Next i
		End If
		Return Nothing
	End Function

	''' <summary>
	''' Unlike SetPointData, the ID is not checked against the station table, and LIndex and SIndex
	''' are not set.
	''' </summary>
	Public Shared Sub SetInterpData(ByVal inwx As WeatherType)
		Dim zindx As Long
		Dim i As Long
		'-----------------------------------------------------------------
		If (inwx.ICAOID Is Nothing) Then Exit Sub

		zindx = -1	' Result flag..
		If InterpData Is Nothing Then
			ReDim InterpData(0)
			zindx = 0
		Else
			For i = 0 To UBound(InterpData)
				If (InterpData(i).ICAOID = inwx.ICAOID) Then
					zindx = i
					Exit For
				End If
			Next i
			If zindx = -1 Then		'Add record to file
				ReDim Preserve InterpData(UBound(InterpData) + 1)
				zindx = UBound(InterpData)
			End If
		End If
		inwx.LastSynthesisUpdate = Now
		inwx.Index = CInt(zindx)
		InterpData(CInt(zindx)) = inwx
	End Sub

	''' <summary>
	''' Stores new source strings for a station when its METAR has changed.
	''' </summary>
	''' <param name="inwx">Weather record carrying the source strings.</param>
	Public Shared Sub SetOnlyNewSourceStrings(ByVal inwx As WeatherType)
		Dim zindx As Long
		Dim ind As Integer
		Dim SD As Station.StationStruct
		Dim i As Long
		'-----------------------------------------------------------------
		If (inwx.ICAOID Is Nothing) Then Exit Sub

		SD = Station.StationLookup(inwx.ICAOID, False)
		If SD.ICAOID Is Nothing Then Exit Sub

		zindx = -1	' Result flag..
		ind = Station.GetIndexBasedonICAOID(inwx.ICAOID)
		If IndexedPointData(ind).PointData Is Nothing Then
			ReDim IndexedPointData(ind).PointData(0)
			zindx = 0
		Else
			For i = 0 To UBound(IndexedPointData(ind).PointData)
				If (IndexedPointData(ind).PointData(CInt(i)).ICAOID = inwx.ICAOID) Then
					zindx = i
					Exit For
				End If
			Next i
			If zindx = -1 Then		'Add record to file
				ReDim Preserve IndexedPointData(ind).PointData(UBound(IndexedPointData(ind).PointData) + 1)
				zindx = UBound(IndexedPointData(ind).PointData)
			End If
		End If
		' If the METAR is unchanged, nothing is written, even when Aloft or TAF differ. For a new
		' station, the slot added above is already in place at this point.
		If inwx.SourceStrings.METAR = IndexedPointData(ind).PointData(CInt(zindx)).SourceStrings.METAR Then Exit Sub
		' Only source and location fields are written. Synthesized fields and LastSynthesisUpdate
		' of an existing record stay as they were.
		IndexedPointData(ind).PointData(CInt(zindx)).SourceStrings.Aloft = inwx.SourceStrings.Aloft
		IndexedPointData(ind).PointData(CInt(zindx)).SourceStrings.METAR = inwx.SourceStrings.METAR
		IndexedPointData(ind).PointData(CInt(zindx)).SourceStrings.TAF = inwx.SourceStrings.TAF
		IndexedPointData(ind).PointData(CInt(zindx)).ICAOID = inwx.ICAOID
		IndexedPointData(ind).PointData(CInt(zindx)).Index = CInt(zindx)
		IndexedPointData(ind).PointData(CInt(zindx)).LIndex = ind
		IndexedPointData(ind).PointData(CInt(zindx)).SIndex = SD.Index
		IndexedPointData(ind).PointData(CInt(zindx)).LastSourceUpdate = inwx.LastSourceUpdate
		LastUpdate = Now
	End Sub

    ''' <summary>
    ''' Erase and Synopsis point data from all parent data stations
    ''' </summary>
    ''' <remarks>Old data is removed as all "aging" data is performed during data synthesis.</remarks>
    Public Shared Sub ClearPointData()
        Dim indx As Integer
        'Erase all point data (cleaning out numerous stations from the last point data generation
        For Indx = 0 To 146
            ' Each bucket goes back to PointData Nothing, so the next SetPointData starts it again
            ' at slot 0. The bound 146 matches IndexedPointData(146).
            IndexedPointData(Indx) = Nothing
        Next
        ' Nothing gives Date.MinValue here, since Date is a value type.
        LastUpdate = Nothing
    End Sub

End Class
