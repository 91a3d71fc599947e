' Paints a weather and navigation map onto one in-memory bitmap, ThisImage, centred on
' RefLat/RefLon and spanning Range/60 degrees both north-south and east-west. Render_Map drives a
' full redraw. Clear repaints background tiles through New_BG_Render, and New_DataTagList and
' Add_DataTagItem collect the stations, airports, navaids, met areas, reports and route in view.
' CreateWxDataTagList and CreateWindsDataTagList derive symbol lists from weather data, and each
' list goes through Draw_DataTagList, which projects latitude and longitude to pixels and draws
' icons, dots, lines, polygons and labels. The Toggle_ fields decide which layers appear, and
' Range sets the scale, the tile resolution and the icon size. Init_Image, run by the constructor,
' must come before any drawing, because it creates the canvas and loads the icons whose array
' positions CreateWxDataTagList refers to by number.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports WorldData
Imports AvMath

Public Class ASA_Imagery
    ''' <summary>
    ''' Canvas that every drawing method paints into; Init_Image replaces it, and its width and
    ''' height set the pixels-per-degree scale in Draw_DataTagList and New_BG_Render.
    ''' </summary>
    Public ThisImage As System.Drawing.Bitmap
    ''' <summary>
    ''' View span: Range/60 gives the degrees covered across the canvas in both directions, so 500
    ''' covers 8.33 degrees. Init_Image sets it to 500, so the 5000 here holds only until the
    ''' constructor finishes. Many thresholds compare against it: 500 picks point or interpolated
    ''' weather, above 3000 weather symbols are suppressed, and the Select in CreateWindsDataTagList
    ''' only knows the listed values.
    ''' </summary>
    Public Range As Integer = 5000
    ''' <summary>
    ''' Latitude of the canvas centre in degrees; PanReferencePosition moves it and every projection
    ''' measures offsets from it.
    ''' </summary>
    Public RefLat As Single = 0!
    Public RefLon As Single = 0!
    ''' <summary>
    ''' Fills the blank canvas in Init_Image; Clear repaints with tiles rather than with this brush.
    ''' </summary>
    Public BGFillBrush As SolidBrush = Nothing
    ''' <summary>
    ''' Stays Nothing when the icon file is absent, which is why Render_Map checks it before calling
    ''' Draw_Airplane.
    ''' </summary>
    Private AirplaneIcon As Bitmap = Nothing
    Private BMBG As Bitmap = Nothing
    ''' <summary>
    ''' Matched against each item's StationDataIndex in Draw_DataTagList to draw the yellow
    ''' selection ring; -1 equals no array index, so nothing is ringed.
    ''' </summary>
    Public SelectedItemIndex As Long = -1
    ''' <summary>
    ''' Icons in load order: cloud few, scattered, broken, overcast and CB, then precipitation misc,
    ''' light, moderate, more and heavy, the two hurricane icons and the three visibility icons.
    ''' That gives slots 0 to 14, which CreateWxDataTagList writes as plain numbers. These slots
    ''' hold only when every file exists; an absent file moves each later icon down one place.
    ''' </summary>
    Private MultiImage() As Bitmap
    ''' <summary>
    ''' Layer switches. Render_Map uses them to decide which lists to fill, CreateWxDataTagList to
    ''' decide which weather becomes a symbol, and Draw_DataTagList to choose between a dot, an icon
    ''' or nothing.
    ''' </summary>
    Public Toggle_Clouds As Boolean = True
    Public Toggle_Winds As Boolean = False
    Public Toggle_Precip As Boolean = True
    Public Toggle_Stations As Boolean = True
    Public Toggle_VORNDBs As Boolean = False
    Public Toggle_METREPs As Boolean = False
    Public Toggle_Airports As Boolean = False
    Public Toggle_Vis As Boolean = False
    Public Toggle_Route As Boolean = False
    ''' <summary>
    ''' Index into the interpolated weather's Layers array; grid points whose Layers array is too
    ''' short for this index get no arrow.
    ''' </summary>
    Public WindsLevel As Byte = 0
    Public DrawAirplane As Boolean = False
    Public ImageWidth As Integer = 0
    Public EnableProcessing As Boolean = False
    ''' <summary>
    ''' Set as the Image of the wind list, so each grid arrow is this bitmap rotated by the item's
    ''' ForceRotate.
    ''' </summary>
    Public WindArrowImage As Bitmap = Nothing


    ''' <summary>
    ''' Stations in view, rebuilt by each Render_Map; Draw_DataTagList writes RenderedPosition into
    ''' its item array, which lets a click be matched to a station.
    ''' </summary>
    Public ActiveDTL As DataTagStruct
    Public AirportDTL As DataTagStruct
    Public VORDTL As DataTagStruct
    Public NDBDTL As DataTagStruct
    Public PIREPDTL As DataTagStruct
    ''' <summary>
    ''' One list per met area that has boundaries; Render_Map resets it to Nothing before refilling
    ''' it.
    ''' </summary>
    Public MetDTLs() As DataTagStruct

    Public DoingAutoProcess As Boolean = False
    Public DoingManualProcess As Boolean = False
    Public RequestPending As Boolean = False
    Public RequestComplete As Boolean = False

    ''' <summary>
    ''' When True, the item loops sleep one millisecond every twenty-odd items and New_BG_Render
    ''' pauses around each tile load, spreading the work out in time.
    ''' </summary>
    Public DoItSlow As Boolean = False

    ''' <summary>
    ''' Time stamp of the last completed Render_Map.
    ''' </summary>
    Public LastMapProc As Date = Nothing

    Public Structure MyWpItemsStruct
        Public Name As String
        Public Lat As Single
        Public Lon As Single
        Public Type As WPTypes
    End Structure

    Public Enum WPTypes
        Departure = 0
        Destination = 1
        Alternate = 2
        Enroute = 3
    End Enum

    ''' <summary>
    ''' Pixel position of an item already drawn; Draw_DataTagList keeps these to nudge overlapping
    ''' labels, to join route points and to place labels.
    ''' </summary>
    Public Structure PastLocStruct
        Public X As Integer
        Public Y As Integer
    End Structure

    ''' <summary>
    ''' Creates a 32-bit ARGB canvas of the given size, fills it with the brush and loads the icon
    ''' set from the Images folder under ASA_Data.ASAAppPath.
    ''' </summary>
    Public Overloads Sub Init_Image(ByVal inSize As Size, ByVal BGcolor As SolidBrush, Optional ByVal inBGimage As Bitmap = Nothing)
        BGFillBrush = BGcolor
        ThisImage = New System.Drawing.Bitmap(inSize.Width, inSize.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(ThisImage)
        ' A new 32-bit ARGB bitmap starts as transparent black, so this fill gives the canvas the
        ' brush colour before any tile is drawn.
        g.FillRectangle(BGFillBrush, New RectangleF(0, 0, inSize.Width, inSize.Height))
        g.Dispose()

        ' Dir reports no match for an absent file, so that icon is skipped instead of failing the
        ' load.
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconAirplane.png") <> "" Then
            AirplaneIcon = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconAirplane.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconCloudFew.png") <> "" Then
            ' The first cloud icon always takes slot 0; each following block grows the array by
            ' one and writes the new last slot, so slot numbers follow the order of these blocks.
            ReDim Preserve MultiImage(0)
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconCloudFew.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconCloudSct.png") <> "" Then
            ' The Nothing check covers the case where every earlier icon file was absent.
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconCloudSct.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconCloudBkn.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconCloudBkn.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconCloudOvc.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconCloudOvc.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconCloudCB.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconCloudCB.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Misc.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Misc.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Light.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Light.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Mod.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Mod.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-More.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-More.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Heavy.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconPrecip-Heavy.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconHurricane-Northern.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconHurricane-Northern.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconHurricane-Southern.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconHurricane-Southern.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconVisibility-IMC.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconVisibility-IMC.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconVisibility-MMC.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconVisibility-MMC.png"))
        End If
        If FileSystem.Dir(ASA_Data.ASAAppPath & "\Images\mapiconVisibility-VMC.png") <> "" Then
            If MultiImage Is Nothing Then
                ReDim Preserve MultiImage(0)
            Else
                ReDim Preserve MultiImage(UBound(MultiImage) + 1)
            End If
            MultiImage(UBound(MultiImage)) = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\mapiconVisibility-VMC.png"))
        End If
        ' Loaded with no existence check, so an absent arrow file throws out of Init_Image and
        ' with it out of the constructor.
        WindArrowImage = New Bitmap(IO.File.OpenRead(ASA_Data.ASAAppPath & "\Images\WindArrowSliver.png"))
        ' Starts each new image at Range 500, which New_BG_Render serves from the high-resolution
        ' tiles and CreateWxDataTagList serves from point weather.
        Range = 500

    End Sub


    Sub New()
        ' The 612 by 495 base size is multiplied by ASA_Data.autoScaleSize; the fill colour is
        ' semi-transparent, with alpha 200 of 255.
        Init_Image(New Size(612 * ASA_Data.autoScaleSize, 495 * ASA_Data.autoScaleSize), New SolidBrush(Color.FromArgb(200, 180, 200, 200)))

    End Sub
    ''' <summary>
    ''' Returns a new bitmap of the same size, with the image turned about its centre by inangle
    ''' degrees; on a y-down screen a positive angle turns it counter-clockwise, and corners that
    ''' swing outside the frame are cut off. With a 40 by 40 image and 90 degrees, the source's
    ''' upper-left maps to (0, 40), its upper-right to (0, 0) and its lower-left to (40, 40), so the
    ''' top edge ends up on the left.
    ''' </summary>
    Public Shared Function Free_Rotate(ByVal inimage As Bitmap, ByVal inangle As Single) As Bitmap
        ' Works on a copy so the caller's bitmap is left intact; the copy is disposed once drawn.
        Dim theimage As New Bitmap(inimage)
        Dim wid As Single = theimage.Width
        Dim hgt As Single = theimage.Height
        Dim cx, cy As Single
        Dim uu As Single
        Dim vv As Single
        ' 2. Build a "pointer" array of the source points to be 
        '    mapped into the final image.  The "pointer" Array 
        '    is called "srcPtr()"
        Dim sPtrArray(3) As Point
        ' Corner order matters: slots 0, 1 and 2 must be upper-left, upper-right and lower-left,
        ' the three points DrawImage takes as a parallelogram.
        sPtrArray(0) = New Point(0, 0)
        sPtrArray(1) = New Point(wid, 0)
        sPtrArray(2) = New Point(0, hgt)
        sPtrArray(3) = New Point(wid, hgt)
        ' srcPtr and sPtrArray are the same array, so the loops below change the corners in place.
        Dim srcPtr() As Point = sPtrArray
        cx = wid / 2
        cy = hgt / 2
        Dim ih As Int64 = 0
        Do
            ' Shifts the corners so the centre is the origin; Point holds integers, so an odd size
            ' such as width 25 with centre 12.5 is rounded to whole pixels.
            srcPtr(ih).X = srcPtr(ih).X - cx
            srcPtr(ih).Y = srcPtr(ih).Y - cy
            ih = ih + 1
        Loop Until ih > 3
        ' 3.  Calculate the sin and cosine of the rotation angles
        Dim theta As Single = inangle * Math.PI / 180     ' degrees->radians
        Dim s As Single = Math.Sin(theta)       ' sin of theta
        Dim c As Single = Math.Cos(theta)       ' cosine of theta
        ' 4. Rotate the points in "srcPtr"
        Dim jh As Long
        jh = 0
        Do
            uu = srcPtr(jh).X   ' Grab the X coord. of a point in SrcPtr

            vv = srcPtr(jh).Y   ' Grab the Y coord. of a point in SrcPtr
            ' 2D rotation with the signs arranged for screen coordinates, where y grows downward.
            srcPtr(jh).X = uu * c + vv * s
            srcPtr(jh).Y = -uu * s + vv * c
            jh = jh + 1
        Loop Until jh > 3

        ' 5. Adjust the points in "srcPtr" to move the rotated points
        jh = 0

        Do
            ' Moves the rotated corners back so the rotation centre is again the middle of the
            ' output bitmap.
            srcPtr(jh).X = srcPtr(jh).X + cx
            srcPtr(jh).Y = srcPtr(jh).Y + cy
            jh = jh + 1
        Loop Until jh > 3
        ' 6. Make our Destination image (the final image) 
        '    and scan the source image, mapping points into 
        '    into the final image

        Dim myOut As Bitmap = New Bitmap(CInt(wid), CInt(hgt))

        Dim ee As Graphics = Graphics.FromImage(myOut)
        ' Keeps only the first three corners, since this DrawImage overload takes exactly three
        ' points and infers the fourth.
        ReDim Preserve srcPtr(2)
        ee.DrawImage(theimage, srcPtr)
        ' The rotated output is the only bitmap left alive, and the caller owns and disposes it.
        theimage.Dispose()
        ee.Dispose()

        Return myOut

    End Function

    ''' <summary>
    ''' Draws the airplane icon at the canvas centre, on top of whatever was drawn before.
    ''' </summary>
    Public Sub Draw_Airplane()
        Dim g As Graphics
        Dim fm As Bitmap
        Dim loc As PointF
        g = Graphics.FromImage(ThisImage)

        ' The icon is rotated only when the sim connection object exists and ASA_Data.FS_Connected
        ' is set; otherwise it is drawn unturned.
        If ASA_SimEvents.mConnect IsNot Nothing AndAlso ASA_Data.FS_Connected Then
            ' Negating the heading makes Free_Rotate turn the icon clockwise, so a heading of 90
            ' turns the image a quarter turn clockwise.
            fm = Free_Rotate(AirplaneIcon, ASA_Data.FS_True_Heading * -1)
            ' Offsets by half the rotated bitmap's size so its centre lands on the canvas centre;
            ' Free_Rotate keeps the size, so this is the same offset as for the unrotated icon.
            loc = New PointF((ThisImage.Width / 2) - (fm.Width / 2), (ThisImage.Height / 2) - (fm.Height / 2))
            g.DrawImage(fm, loc)
            g.Dispose()
            ' fm is the fresh bitmap from Free_Rotate and is disposed here, while the else branch
            ' draws AirplaneIcon itself and must leave it alive.
            fm.Dispose()
        Else
            loc = New PointF((ThisImage.Width / 2) - (AirplaneIcon.Width / 2), (ThisImage.Height / 2) - (AirplaneIcon.Height / 2))
            g.DrawImage(AirplaneIcon, loc)
            g.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' One point on the map. MultiImageIndex, Stretch and StretchDist are parallel arrays with one
    ''' slot per weather symbol stacked at the point, and cplace, vplace and pplace record which
    ''' slot holds the cloud, visibility and precipitation symbol. StationLIndex and
    ''' StationDataIndex address
    ''' Station.IndexedStationData(StationLIndex).StationData(StationDataIndex).
    ''' </summary>
    Public Structure DTIStruct
        Dim Label As String
        Dim Lat As Single
        Dim Lon As Single
        ''' <summary>
        ''' Pixel position written by Draw_DataTagList before any label nudge; for SIGMET points it
        ''' is the position shifted one pixel right and down.
        ''' </summary>
        Dim RenderedPosition As Point
        Dim StationDataIndex As Integer
        Dim StationLIndex As Integer
        ''' <summary>
        ''' Slot numbers into MultiImage; 10 and 11 mark the hurricane icons, which Draw_DataTagList
        ''' sorts to the end and shrinks at Range 3000.
        ''' </summary>
        Dim MultiImageIndex() As Byte
        Dim Stretch() As Boolean
        ''' <summary>
        ''' Stretch factor times 40: Draw_DataTagList scales a stretched symbol by StretchDist/40,
        ''' and a value of 0 or less gives a factor of 8.
        ''' </summary>
        Dim StretchDist() As Integer
        ''' <summary>
        ''' Doubles a symbol's size when its Stretch slot is False.
        ''' </summary>
        Dim StretchMedium As Boolean
        Dim LabelSize As Integer
        Dim LabelBrush As Brush
        Dim PointBrush As Brush
        Dim PointSize As Integer
        Dim Bold As Boolean
        ''' <summary>
        ''' Filter, PFilter and VFilter are set by CreateWxDataTagList, on both the output item and
        ''' the caller's station item, when that station shows clouds, precipitation or low
        ''' visibility.
        ''' </summary>
        Dim Filter As Boolean
        Dim PFilter As Boolean
        Dim VFilter As Boolean
        Dim cplace As Integer
        Dim pplace As Integer
        Dim vplace As Integer
        ''' <summary>
        ''' Rotation in degrees handed to Free_Rotate for wind arrows.
        ''' </summary>
        Dim ForceRotate As Integer
        ''' <summary>
        ''' Set by Render_Map when the weather lookup finds no report for the station;
        ''' Draw_DataTagList then uses the list's BackupImage when the list has an Image.
        ''' </summary>
        Dim NoDataStation As Boolean
    End Structure

    ''' <summary>
    ''' A drawable layer: its items plus the settings every item falls back to when its own
    ''' LabelBrush, PointBrush, LabelSize or PointSize is unset. SmallRange is the zoom switch. At a
    ''' Range equal to or above it, toggled-on station, airport, navaid and PIREP items become
    ''' 4-pixel dots with no labels; below it they get icons and labels. HasClouds, HasPrecip and
    ''' HasVis set how many symbol slots Draw_DataTagList walks.
    ''' </summary>
    Public Structure DataTagStruct
        Dim Items() As DTIStruct
        Dim ClickSize As Size
        Dim LabelBrush As Brush
        Dim LabelHighLightBrush As Brush
        Dim PointBrush As Brush
        Dim LabelSize As Integer
        Dim TypeTag As TagTypeList
        Dim SmallRange As Integer
        Dim Image As Bitmap
        Dim BackupImage As Bitmap
        Dim HasClouds As Boolean
        Dim HasPrecip As Boolean
        Dim HasVis As Boolean
    End Structure
    ''' <summary>
    ''' Kind of layer; Draw_DataTagList branches on it, and its toggle checks pair each kind with
    ''' its switch.
    ''' </summary>
    Public Enum TagTypeList
        Airport = 0
        WxStation = 1
        PrecipTarget = 2
        LightningTarget = 3
        Waypoint = 4
        CloudTarget = 5
        WindTarget = 6
        PressureTarget = 7
        WarningTarget = 8
        Route = 9
        Hurricanes = 10
        VOR = 11
        NDB = 12
        Sigmets = 13
        Pireps = 14
    End Enum


    ''' <summary>
    ''' Draws one layer onto ThisImage and returns the list with RenderedPosition filled in. Cloud
    ''' and precipitation lists first get their symbol icons in stacked passes. Then every item is
    ''' projected and drawn as a dot, an icon, a rotated wind arrow or a sized circle; route items
    ''' are joined by lines, SIGMET points are gathered into a filled polygon, and labels follow
    ''' when zoomed in. An empty list, or any exception, leaves without a Return, so the caller gets
    ''' a default structure; Render_Map does not use the result.
    ''' </summary>
    Public Function Draw_DataTagList(ByVal inDT As DataTagStruct) As DataTagStruct
        Try
            If inDT.Items IsNot Nothing Then
                Dim myStart As Date = Now
                Dim BMCount As Integer
                Dim SBBrush As Brush
                Dim g As Graphics = Graphics.FromImage(ThisImage)
                Dim ipx, ipy As Integer

                Dim lastpoints() As PastLocStruct = Nothing

                Dim vertscale As Single
                Dim horizscale As Single

                ' Pixels per degree: a 612 by 495 canvas at Range 500 spans 8.33 degrees, giving
                ' 59.4 pixels per degree vertically and 73.44 horizontally.
                vertscale = ThisImage.Height / (Range / 60)
                horizscale = ThisImage.Width / (Range / 60)

                Dim myrand As New Random
                BMCount = -1
                ' Only weather symbol lists take this path; CreateWxDataTagList always tags its
                ' output CloudTarget.
                If inDT.TypeTag = TagTypeList.CloudTarget Or inDT.TypeTag = TagTypeList.PrecipTarget Then
                    Dim BMSortList() As Integer
                    ' Sort keys: an item's highest symbol slot index, so items with more stacked
                    ' symbols sort later and draw over sparser ones; items without symbols get 0.
                    ReDim BMSortList(0 To UBound(inDT.Items))
                    For i = 0 To UBound(inDT.Items)
                        If inDT.Items(i).MultiImageIndex IsNot Nothing Then
                            BMSortList(i) = UBound(inDT.Items(i).MultiImageIndex)
                            ' Hurricane icons in the first slot get key 9999 so they sort after
                            ' every other item.
                            If inDT.Items(i).MultiImageIndex(0) = 10 Or inDT.Items(i).MultiImageIndex(0) = 11 Then
                                BMSortList(i) = 9999 'So they get put at the end and rendered on top
                            End If
                        Else
                            BMSortList(i) = 0
                        End If
                    Next
                    ' Reorders the items in step with the keys; Array.Sort is not stable, so items
                    ' with equal keys may change places between calls.
                    Array.Sort(BMSortList, inDT.Items)
                    Dim ii As Integer = -1
                    ' ii ends as the highest slot number to draw: one kind of weather gives 0, all
                    ' three give 2, and none leaves -1 and skips the passes.
                    If inDT.HasClouds Then
                        ii = ii + 1
                    End If
                    If inDT.HasPrecip Then
                        ii = ii + 1
                    End If
                    If inDT.HasVis Then
                        ii = ii + 1
                    End If
                    Dim BMC, BMRot As Integer
                    Dim cc2 As Integer = 0
                    Dim cc2Max As Integer = 50
                    ' Draws slot BMC for every item before moving to the next slot, so every first
                    ' symbol lies under every second symbol across the whole map.
                    For BMC = 0 To ii
                        For BMRot = 0 To UBound(inDT.Items)
                            If cc2 >= cc2Max Then
                                cc2 = 0

                            Else
                                cc2 = cc2 + 1

                            End If
                            Dim tlat As Single
                            Dim tlon As Single
                            tlat = inDT.Items(BMRot).Lat
                            tlon = inDT.Items(BMRot).Lon

                            ' North is up: at Range 500, a point 1 degree north of centre lands at
                            ' row 247.5 - 59.4, rounded to 188; an eastward offset adds to the
                            ' column.
                            ipy = CInt(ThisImage.Height / 2 - (AvMath.LLFuncs.LatDif(tlat, RefLat) * vertscale))
                            ipx = CInt((AvMath.LLFuncs.LonDif(tlon, RefLon) * horizscale) + ThisImage.Width / 2)
                            If MultiImage IsNot Nothing And inDT.Items(BMRot).MultiImageIndex IsNot Nothing Then
                                If UBound(inDT.Items(BMRot).MultiImageIndex) >= BMC Then
                                    Dim EXBMI = BMC
                                    Dim EXBMrot As Integer
                                    ' Slots past the last loaded icon are skipped, which covers
                                    ' icons whose files were absent.
                                    If inDT.Items(BMRot).MultiImageIndex(EXBMI) <= UBound(MultiImage) Then
                                        ' The rotation is stored on the station record, so a
                                        ' station keeps the same random turn of its symbol between
                                        ' redraws.
                                        EXBMrot = Station.IndexedStationData(inDT.Items(BMRot).StationLIndex).StationData(inDT.Items(BMRot).StationDataIndex).LastDrawRotation
                                        ' A stored 0, the default, or 1 counts as unset; Next(1,
                                        ' 360) then picks 1 to 359 degrees and writes it back.
                                        If EXBMrot <= 1 Then
                                            EXBMrot = myrand.Next(1, 360)
                                            Station.IndexedStationData(inDT.Items(BMRot).StationLIndex).StationData(inDT.Items(BMRot).StationDataIndex).LastDrawRotation = EXBMrot
                                        End If
                                        Dim FirstImage As Bitmap = Free_Rotate(MultiImage(inDT.Items(BMRot).MultiImageIndex(EXBMI)), EXBMrot)

                                        Dim newsize As New Size
                                        ' Size scales inversely with Range: a 64-pixel icon
                                        ' becomes 64/500 × 400 = 51 pixels at Range 500 and 256
                                        ' pixels at Range 100.
                                        newsize.Width = CInt(((FirstImage.Width / Range) * 100) * 4)
                                        newsize.Height = CInt(((FirstImage.Height / Range) * 100) * 4)
                                        ' Hurricane icons are cut to two thirds only at exactly
                                        ' Range 3000.
                                        If inDT.Items(BMRot).MultiImageIndex(EXBMI) = 10 Or inDT.Items(BMRot).MultiImageIndex(EXBMI) = 11 Then

                                            If Range = 3000 Then
                                                newsize.Width = CInt(newsize.Width * 0.66)
                                                newsize.Height = CInt(newsize.Height * 0.66)
                                            End If
                                        End If
                                        Dim stscale As Single
                                        If inDT.Items(BMRot).Stretch(EXBMI) = True Then
                                            stscale = 0
                                            If inDT.Items(BMRot).StretchDist(EXBMI) > 0 Then
                                                ' StretchDist 68 gives a factor of 1.7, turning that
                                                ' 51-pixel icon into 87 pixels.
                                                stscale = CSng(inDT.Items(BMRot).StretchDist(EXBMI) / 40)
                                            Else
                                                stscale = 8
                                            End If
                                            If stscale < 0.0001 Then
                                                stscale = 0.0001
                                            End If
                                            newsize.Width = CInt(newsize.Width * stscale)
                                            newsize.Height = CInt(newsize.Height * stscale)

                                        Else
                                            If inDT.Items(BMRot).StretchMedium Then
                                                newsize.Width = newsize.Width * 2
                                                newsize.Height = newsize.Height * 2
                                            End If
                                        End If
                                        ' Centres the sized symbol on the projected point.
                                        g.DrawImage(FirstImage, New RectangleF(ipx - (newsize.Width / 2), ipy - (newsize.Height / 2), newsize.Width, newsize.Height))
                                        ' Each rotated copy is disposed right after drawing, while
                                        ' the icon in MultiImage is reused.
                                        FirstImage.Dispose()

                                    End If
                                End If
                            End If
                        Next
                    Next
                End If


                ' Second pass, over the items of every layer kind; cc counts up to 20, so with
                ' DoItSlow set it sleeps once every 21 items.
                Dim cc = 0
                Dim cc3 As Integer = 20
                Dim plist() As PointF = Nothing
                For BMRot = 0 To UBound(inDT.Items)
                    If cc >= cc3 Then
                        cc = 0
                        If DoItSlow = True Then
                            System.Threading.Thread.Sleep(1)
                        End If
                    Else
                        cc = cc + 1
                    End If

                    Dim tlat As Single
                    Dim tlon As Single
                    tlat = inDT.Items(BMRot).Lat
                    tlon = inDT.Items(BMRot).Lon
                    ipy = CInt(ThisImage.Height / 2 - (AvMath.LLFuncs.LatDif(tlat, RefLat) * vertscale))
                    ipx = CInt((AvMath.LLFuncs.LonDif(tlon, RefLon) * horizscale) + ThisImage.Width / 2)
                    ' Positions are stored before the overlap nudge below, so RenderedPosition is
                    ' the projected point, while the label may sit one or more 8-pixel steps away.
                    inDT.Items(BMRot).RenderedPosition.X = ipx
                    inDT.Items(BMRot).RenderedPosition.Y = ipy

                    ' Zoomed-out branch: at a Range equal to or above SmallRange, toggled-on
                    ' station, airport, navaid and PIREP points are plain 4-pixel dots and are not
                    ' added to lastpoints. Every other item takes the Else branch.
                    If (Range >= inDT.SmallRange) And ((Toggle_Stations = True And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports = True And inDT.TypeTag = TagTypeList.Airport) Or (Toggle_VORNDBs = True And inDT.TypeTag = TagTypeList.VOR) Or (Toggle_METREPs = True And inDT.TypeTag = TagTypeList.Pireps) Or (Toggle_VORNDBs = True And inDT.TypeTag = TagTypeList.NDB)) Then
                        g.SmoothingMode = SmoothingMode.AntiAlias
                        g.FillEllipse(inDT.PointBrush, New RectangleF(ipx - 2, ipy - 2, 4, 4))
                    Else
                        ' Layers with a shared Image draw that bitmap centred on the point; a wind
                        ' arrow is its rotated copy, drawn at the unrotated image's size.
                        If inDT.Image IsNot Nothing Then
                            If inDT.TypeTag = TagTypeList.WindTarget And Toggle_Winds = True Then
                                Dim WindArrow As Bitmap = Free_Rotate(inDT.Image, inDT.Items(BMRot).ForceRotate)
                                g.DrawImage(WindArrow, New RectangleF(ipx - (inDT.Image.Width / 2), ipy - (inDT.Image.Height / 2), inDT.Image.Width, inDT.Image.Height))
                                WindArrow.Dispose()
                            ElseIf ((Toggle_Stations = True And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports = True And inDT.TypeTag = TagTypeList.Airport) Or (Toggle_VORNDBs = True And inDT.TypeTag = TagTypeList.VOR) Or (Toggle_VORNDBs = True And inDT.TypeTag = TagTypeList.NDB) Or (Toggle_METREPs = True And inDT.TypeTag = TagTypeList.Pireps)) Then
                                ' Stations flagged as having no report use BackupImage instead.
                                If inDT.Items(BMRot).NoDataStation Then
                                    g.DrawImage(inDT.BackupImage, New RectangleF(ipx - (inDT.BackupImage.Width / 2), ipy - (inDT.BackupImage.Height / 2), inDT.BackupImage.Width, inDT.BackupImage.Height))
                                Else
                                    g.DrawImage(inDT.Image, New RectangleF(ipx - (inDT.Image.Width / 2), ipy - (inDT.Image.Height / 2), inDT.Image.Width, inDT.Image.Height))
                                End If
                            End If
                        Else
                            ' Empty branch: items carrying weather symbols, drawn in the passes
                            ' above, and SIGMET vertices get no circle here; every other item gets
                            ' a filled circle.
                            If MultiImage IsNot Nothing And inDT.Items(BMRot).MultiImageIndex IsNot Nothing Or inDT.TypeTag = TagTypeList.Sigmets Then
                            Else
                                g.SmoothingMode = SmoothingMode.AntiAlias
                                Dim tbr As Brush = Nothing
                                If inDT.Items(BMRot).PointBrush IsNot Nothing Then
                                    tbr = inDT.Items(BMRot).PointBrush
                                Else
                                    tbr = inDT.PointBrush
                                End If
                                Dim tps As Integer = 0
                                ' An item's PointSize overrides the list; 0 or less falls back to
                                ' 10 pixels.
                                If inDT.Items(BMRot).PointSize > 0 Then
                                    tps = inDT.Items(BMRot).PointSize
                                Else
                                    tps = 10
                                End If
                                g.FillEllipse(tbr, New RectangleF(ipx - (tps / 2), ipy - (tps / 2), tps, tps))
                            End If
                        End If

                        Dim rPX As Integer = 0
                        Dim rPY As Integer = 0

                        ' Overlap nudge for station and airport labels: each earlier point within
                        ' 30 pixels across and 8 pixels down shifts this one 8 pixels away from
                        ' it. With an earlier point at (100, 50) and this one at (110, 54), the
                        ' row becomes 62. The nudged row is what lastpoints stores and the label
                        ' uses.
                        If lastpoints IsNot Nothing And inDT.TypeTag <> TagTypeList.Route And ((Toggle_Stations = True And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports = True And inDT.TypeTag = TagTypeList.Airport)) Then
                            For i = 0 To UBound(lastpoints)
                                rPX = lastpoints(i).X
                                rPY = lastpoints(i).Y
                                If Math.Abs(rPX - ipx) < 30 Then
                                    If Math.Abs(rPY - ipy) < 8 Then
                                        If rPY < ipy Then
                                            ipy = ipy + 8
                                        Else
                                            ipy = ipy - 8
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        ' Route items join the previous point with a 3-pixel line: black shifted
                        ' one pixel right and down as a shadow, then yellow on the true line.
                        If lastpoints IsNot Nothing And inDT.TypeTag = TagTypeList.Route Then
                            Dim starter As New PointF(CSng(lastpoints(UBound(lastpoints)).X), CSng(lastpoints(UBound(lastpoints)).Y))
                            Dim newpoint As New PointF(CSng(ipx), CSng(ipy))
                            Dim lineDrawer As New Pen(Color.Black)
                            starter.X = starter.X + 1
                            starter.Y = starter.Y + 1
                            newpoint.X = newpoint.X + 1
                            newpoint.Y = newpoint.Y + 1
                            lineDrawer.Width = 3
                            g.DrawLine(lineDrawer, starter, newpoint)
                            lineDrawer.Dispose()
                            lineDrawer = New Pen(Color.Yellow)
                            lineDrawer.Width = 3
                            starter.X = starter.X - 1
                            starter.Y = starter.Y - 1
                            newpoint.X = newpoint.X - 1
                            newpoint.Y = newpoint.Y - 1
                            g.DrawLine(lineDrawer, starter, newpoint)
                            lineDrawer.Dispose()
                        End If
                        ' SIGMET vertices are gathered into plist for one polygon after the loop,
                        ' and their RenderedPosition becomes the shifted point.
                        If inDT.TypeTag = TagTypeList.Sigmets Then
                            Dim SigmetPoint As New PointF(CSng(ipx), CSng(ipy))
                            SigmetPoint.X = SigmetPoint.X + 1
                            SigmetPoint.Y = SigmetPoint.Y + 1
                            If plist Is Nothing Then
                                ReDim Preserve plist(0)
                            Else
                                ReDim Preserve plist(UBound(plist) + 1)
                            End If
                            Dim spp As PointF
                            spp = SigmetPoint
                            plist(UBound(plist)) = spp

                            inDT.Items(BMRot).RenderedPosition.X = SigmetPoint.X
                            inDT.Items(BMRot).RenderedPosition.Y = SigmetPoint.Y


                        End If

                        ' Appends every item that reached this branch. When Range is below
                        ' SmallRange, no item took the dot branch, so lastpoints(n) belongs to
                        ' item n, which both label blocks rely on; SIGMET items always come here.
                        If lastpoints Is Nothing Then
                            ReDim Preserve lastpoints(0)
                        Else
                            ReDim Preserve lastpoints(UBound(lastpoints) + 1)
                        End If
                        lastpoints(UBound(lastpoints)).X = ipx
                        lastpoints(UBound(lastpoints)).Y = ipy
                    End If
                    ' Selection ring around the stored, un-nudged position: 5 pixels across when
                    ' zoomed out and 17 pixels when icons show.
                    If inDT.Items(BMRot).StationDataIndex = SelectedItemIndex And ((Toggle_Stations = True And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports = True And inDT.TypeTag = TagTypeList.Airport)) Then
                        Dim cbSX As Integer = inDT.Items(BMRot).RenderedPosition.X
                        Dim cbSY As Integer = inDT.Items(BMRot).RenderedPosition.Y
                        g.SmoothingMode = SmoothingMode.AntiAlias
                        Dim selPen As Pen = New Pen(Color.Yellow, 2)
                        If Range >= inDT.SmallRange Then
                            g.DrawEllipse(selPen, New RectangleF(cbSX - 3, cbSY - 3, 5, 5))
                        Else
                            g.DrawEllipse(selPen, New RectangleF(cbSX - 9, cbSY - 9, 17, 17))
                        End If
                    End If

                Next

                ' The polygon fill sits in its own Try with an empty Catch, so a failing fill
                ' still lets the labels and the Dispose below run.
                Try
                    If inDT.TypeTag = TagTypeList.Sigmets Then
                        If plist IsNot Nothing Then

                            SBBrush = Brushes.Aqua
                            ' Colour by the first item's label: AIRMET TANGO is yellow-green,
                            ' SIERRA red and ZULU blue, all at alpha 75 of 255; convective SIGMETs
                            ' are red and any other label aqua, both at alpha 150.
                            Select Case inDT.Items(0).Label
                                Case "AIRMET TANGO"
                                    SBBrush = New SolidBrush(Color.FromArgb(75, Color.YellowGreen.R, Color.YellowGreen.G, Color.YellowGreen.B))
                                Case "AIRMET SIERRA"
                                    SBBrush = New SolidBrush(Color.FromArgb(75, Color.Red.R, Color.Red.G, Color.Red.B))
                                Case "AIRMET ZULU"
                                    SBBrush = New SolidBrush(Color.FromArgb(75, Color.Blue.R, Color.Blue.G, Color.Blue.B))
                                Case Else
                                    If inDT.Items(0).Label.StartsWith("CONVECTIVE SIGMET") Then
                                        SBBrush = New SolidBrush(Color.FromArgb(150, Color.Red.R, Color.Red.G, Color.Red.B))
                                    Else
                                        SBBrush = New SolidBrush(Color.FromArgb(150, Color.Aqua.R, Color.Aqua.G, Color.Aqua.B))
                                    End If
                            End Select
                            g.FillPolygon(SBBrush, plist)
                        End If
                    End If
                Catch ex As Exception

                End Try

                ' Labels are drawn only when zoomed in, with Range below SmallRange, and only for
                ' a non-zero LabelSize. VOR, NDB and PIREP layers are labelled without checking
                ' their toggles, since Render_Map leaves those lists empty when they are toggled
                ' off.
                If lastpoints IsNot Nothing And Range < inDT.SmallRange Then
                    If inDT.LabelSize <> 0 Then
                        If (Toggle_Stations = True And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports = True And inDT.TypeTag = TagTypeList.Airport) Or (Toggle_Route = True And inDT.TypeTag = TagTypeList.Route) Or inDT.TypeTag = TagTypeList.VOR Or inDT.TypeTag = TagTypeList.NDB Or inDT.TypeTag = TagTypeList.Pireps Then

                            For BMRot = 0 To UBound(inDT.Items)

                                Dim inLabelSize As Integer = 0
                                If inDT.Items(BMRot).LabelSize > 0 Then
                                    inLabelSize = inDT.Items(BMRot).LabelSize
                                Else
                                    inLabelSize = inDT.LabelSize
                                End If
                                Dim LFSTYLE As FontStyle = FontStyle.Regular
                                If inDT.Items(BMRot).Bold = True Then
                                    LFSTYLE = FontStyle.Bold
                                Else
                                    LFSTYLE = FontStyle.Regular
                                End If
                                Dim FontC As Font
                                ' The font size is in pixels, so LabelSize 11 gives an 11-pixel
                                ' font whatever the screen's DPI.
                                FontC = New Font(System.Drawing.FontFamily.GenericSansSerif, inLabelSize, LFSTYLE, GraphicsUnit.Pixel)

                                Dim lbb As Brush = Nothing
                                If inDT.Items(BMRot).LabelBrush IsNot Nothing Then
                                    lbb = inDT.Items(BMRot).LabelBrush
                                Else
                                    lbb = inDT.LabelBrush
                                End If

                                ' A shadow copy in the highlight brush sits one pixel right and
                                ' down; the label brush then draws on top, 8 pixels right of the
                                ' point and centred on it vertically.
                                g.DrawString(inDT.Items(BMRot).Label, FontC, inDT.LabelHighLightBrush, lastpoints(BMRot).X + 9, lastpoints(BMRot).Y - (FontC.Size / 2) + 1)

                                g.DrawString(inDT.Items(BMRot).Label, FontC, lbb, lastpoints(BMRot).X + 8, lastpoints(BMRot).Y - (FontC.Size / 2))
                                FontC.Dispose()
                            Next
                        End If
                    End If

                End If


                ' One label per SIGMET outline, drawn only when the map in ASA_Data.ASAMapImage is
                ' below Range 1000.
                If inDT.TypeTag = TagTypeList.Sigmets And ASA_Data.ASAMapImage.Range < 1000 Then
                    Dim inLabelSize As Integer = 0
                    Dim ran As New Random
                    ' Random vertex for the label: Next excludes its upper bound, so it picks from
                    ' 0 to UBound minus one, and a one-vertex outline gives 0.
                    Dim rnr As Integer = ran.Next(0, UBound(inDT.Items))


                    If inDT.Items(rnr).LabelSize > 0 Then
                        inLabelSize = inDT.Items(rnr).LabelSize
                    Else
                        inLabelSize = inDT.LabelSize
                    End If
                    Dim LFSTYLE As FontStyle = FontStyle.Regular
                    If inDT.Items(rnr).Bold = True Then
                        LFSTYLE = FontStyle.Bold
                    Else
                        LFSTYLE = FontStyle.Regular
                    End If
                    Dim FontC As Font
                    FontC = New Font(System.Drawing.FontFamily.GenericSansSerif, inLabelSize, FontStyle.Regular, GraphicsUnit.Pixel)

                    Dim lbb As Brush = Nothing
                    If inDT.Items(rnr).LabelBrush IsNot Nothing Then
                        lbb = inDT.Items(rnr).LabelBrush
                    Else
                        lbb = inDT.LabelBrush
                    End If

                    ' Text colours depend on the label as the fill does, but the AIRMETs use light
                    ' green, white and yellow text.
                    Select Case inDT.Items(0).Label
                        Case "AIRMET TANGO"
                            lbb = New SolidBrush(Color.FromArgb(150, Color.LightGreen.R, Color.LightGreen.G, Color.LightGreen.B))
                        Case "AIRMET SIERRA"
                            lbb = New SolidBrush(Color.FromArgb(150, Color.White.R, Color.White.G, Color.White.B))
                        Case "AIRMET ZULU"
                            lbb = New SolidBrush(Color.FromArgb(150, Color.Yellow.R, Color.Yellow.G, Color.Yellow.B))
                        Case Else

                            If inDT.Items(0).Label.StartsWith("CONVECTIVE SIGMET") Then
                                lbb = New SolidBrush(Color.FromArgb(150, Color.Red.R, Color.Red.G, Color.Red.B))
                            Else
                                lbb = New SolidBrush(Color.FromArgb(150, Color.Aqua.R, Color.Aqua.G, Color.Aqua.B))
                            End If
                    End Select

                    g.DrawString(inDT.Items(rnr).Label, FontC, inDT.LabelHighLightBrush, lastpoints(rnr).X + 9, lastpoints(rnr).Y - (FontC.Size / 2) + 1)
                    g.DrawString(inDT.Items(rnr).Label, FontC, lbb, lastpoints(rnr).X + 8, lastpoints(rnr).Y - (FontC.Size / 2))
                End If

                g.Dispose()
                Dim myEnd As Date = Now
                Dim myDiff As TimeSpan = myEnd.Subtract(myStart)
                Return inDT
            End If
        Catch ex As Exception
            ' Any drawing failure is logged to ASE_Log.txt with the exception message, and the
            ' function then returns a default structure.
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Draw Data Tag List Error: " & ex.Message, "ASE_Log.txt", False, True)
        End Try

    End Function

    ''' <summary>
    ''' Turns a station list into a CloudTarget list of weather symbols. For each station it fetches
    ''' weather and keeps the station when a toggled-on kind of weather is present. It then appends
    ''' one symbol slot per kind, in the order clouds, visibility, precipitation, choosing the
    ''' MultiImage slot from coverage, visibility or rate. A final pass gives each slot a size
    ''' factor derived from the station ID. The input's Items array is shared with the caller, so
    ''' the Filter flags written to inDTL reach the caller's list.
    ''' </summary>
    Public Function CreateWxDataTagList(ByVal inDTL As DataTagStruct, ByVal xsize As Integer, ByVal interpflag As Boolean, Optional ByVal slowflag As Boolean = False) As DataTagStruct
        Dim thisWaitCountMax As Integer
        thisWaitCountMax = 20
        Dim thisWaitCount As Integer
        ' An empty station list, or a Range above 3000, returns a default structure whose Items is
        ' Nothing, which Draw_DataTagList draws as nothing.
        If inDTL.Items Is Nothing Then
            Return Nothing
        Else
            If Range > 3000 Then
                Return Nothing
            End If
        End If
        Dim outDT As New ASA_Imagery.DataTagStruct
        outDT.TypeTag = TagTypeList.CloudTarget
        ' SmallRange 10000 keeps these symbols out of the dot branch at every Range this method
        ' accepts.
        outDT.SmallRange = 10000
        Dim myCheck As Date
        Dim myCheck2 As New Date

        Dim tmptotal As Single = 0
        For i = 0 To UBound(inDTL.Items)
            If thisWaitCount >= thisWaitCountMax Then
                thisWaitCount = 0
                If DoItSlow Then
                    System.Threading.Thread.Sleep(1)
                End If
            Else
                thisWaitCount = thisWaitCount + 1
            End If
            Dim tlat As Single
            Dim tlon As Single
            Dim StationName As String
            Dim StationDataIndex As Integer
            StationDataIndex = inDTL.Items(i).StationDataIndex
            tlat = inDTL.Items(i).Lat
            tlon = inDTL.Items(i).Lon
            StationName = Station.IndexedStationData(inDTL.Items(i).StationLIndex).StationData(inDTL.Items(i).StationDataIndex).ICAOID
            Dim PlanetOverride As Boolean = False
            Dim IsPseudoStation As Boolean = False
            ' Four-character IDs starting with "5" are pseudo-stations: they always get an item
            ' with a single hurricane symbol and skip the cloud, visibility and precipitation
            ' symbols.
            If StationName.StartsWith("5") And StationName.Length = 4 Then
                IsPseudoStation = True
                outDT.HasClouds = True
            End If
            myCheck = Now
            Dim thisWX As WorldData.Weather.WeatherType = Nothing
            ' From Range 500 up, the station's own report is used; below 500 the weather is
            ' interpolated at the station's position.
            If Range >= 500 Then
                thisWX = WorldData.Weather.GetPointData(Station.IndexedStationData(inDTL.Items(i).StationLIndex).StationData(inDTL.Items(i).StationDataIndex).ICAOID)
                Dim hit As Boolean = False
                ' Cloud layers are dropped unless at least one layer's TypeCloud exceeds 1.
                If thisWX.Clouds IsNot Nothing Then
                    Dim zz As Integer
                    For zz = 0 To UBound(thisWX.Clouds)
                        If thisWX.Clouds(zz).TypeCloud > 1 Then
                            hit = True
                            Exit For
                        End If
                    Next
                    If hit = False Then
                        thisWX.Clouds = Nothing
                    End If
                End If
                ' A visibility of 0 is treated as 10.1 statute miles, above the threshold of 10,
                ' so it gives no visibility symbol.
                If thisWX.VisibilitySM = 0 Then
                    thisWX.VisibilitySM = 10.1!
                End If
            Else


                thisWX = ASA_Interpolation.GetInterpolatedWx(tlat, tlon, 0, slowflag, WorldData.Station.IndexedStationData(inDTL.Items(i).StationLIndex).StationData(inDTL.Items(i).StationDataIndex).ICAOID, False, True, False)
            End If
            myCheck2 = Now
            Dim mst1 As TimeSpan = myCheck2.Subtract(myCheck)
            tmptotal = tmptotal + mst1.Milliseconds

            ' And binds tighter than Or, so this reads: clouds with the cloud toggle, or
            ' precipitation with its toggle, or a pseudo-station, or visibility below 10 with its
            ' toggle. Each later block writes to the last item and runs only under one of these
            ' same conditions, so it always writes to the item appended for this station.
            If PlanetOverride = False And thisWX.Clouds Is Nothing = False And Toggle_Clouds = True Or thisWX.PrecipType > 0 And Toggle_Precip = True Or IsPseudoStation = True Or thisWX.VisibilitySM < 10! And Toggle_Vis = True Then

                If outDT.Items Is Nothing Then
                    ReDim Preserve outDT.Items(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items) + 1)
                End If
                outDT.Items(UBound(outDT.Items)).Lat = inDTL.Items(i).Lat
                outDT.Items(UBound(outDT.Items)).Lon = inDTL.Items(i).Lon
                outDT.Items(UBound(outDT.Items)).StationDataIndex = inDTL.Items(i).StationDataIndex
                outDT.Items(UBound(outDT.Items)).StationLIndex = inDTL.Items(i).StationLIndex
                ' Filter marks a station that has cloud data even when clouds are toggled off, as
                ' long as the item was added for another reason.
                If thisWX.Clouds Is Nothing = False Then
                    outDT.Items(UBound(outDT.Items)).Filter = True
                    inDTL.Items(i).Filter = True
                End If
            End If
            If IsPseudoStation Then
                ReDim Preserve outDT.Items(UBound(outDT.Items)).MultiImageIndex(0)
                ' A positive latitude takes slot 10; zero or a negative latitude takes slot 11.
                If outDT.Items(UBound(outDT.Items)).Lat > 0 Then
                    outDT.Items(UBound(outDT.Items)).MultiImageIndex(0) = 10
                Else
                    outDT.Items(UBound(outDT.Items)).MultiImageIndex(0) = 11
                End If
                If outDT.Items(UBound(outDT.Items)).Stretch Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(UBound(outDT.Items(UBound(outDT.Items)).Stretch) + 1)
                End If
                If outDT.Items(UBound(outDT.Items)).StretchDist Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(UBound(outDT.Items(UBound(outDT.Items)).StretchDist) + 1)
                End If

            End If
            If PlanetOverride = False And IsPseudoStation = False Then

                If thisWX.Clouds Is Nothing = False And Toggle_Clouds = True Then
                    outDT.HasClouds = True
                    Dim hcdir As Byte = 0
                    Dim lcbase As Long = 0
                    For zcc = 0 To UBound(thisWX.Clouds)
                        ' Picks the highest coverage value and the base of the first layer that
                        ' reaches it. With layers of coverage 3 at 2,000 ft and 6 at 8,000 ft,
                        ' hcdir is 6 and lcbase is 8,000, giving slot 2.
                        If thisWX.Clouds(zcc).Coverage > hcdir Then
                            hcdir = thisWX.Clouds(zcc).Coverage
                            lcbase = thisWX.Clouds(zcc).BaseAltitudeFT
                        End If
                    Next
                    If outDT.Items(UBound(outDT.Items)).MultiImageIndex Is Nothing Then
                        ReDim Preserve outDT.Items(UBound(outDT.Items)).MultiImageIndex(0)
                    Else
                        ReDim Preserve outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex) + 1)
                    End If
                    If outDT.Items(UBound(outDT.Items)).Stretch Is Nothing Then
                        ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(0)
                    Else
                        ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(UBound(outDT.Items(UBound(outDT.Items)).Stretch) + 1)
                    End If
                    If outDT.Items(UBound(outDT.Items)).StretchDist Is Nothing Then
                        ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(0)
                    Else
                        ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(UBound(outDT.Items(UBound(outDT.Items)).StretchDist) + 1)
                    End If
                    ' cplace records which slot index holds the cloud symbol.
                    outDT.Items(UBound(outDT.Items)).cplace = UBound(outDT.Items(UBound(outDT.Items)).Stretch)


                    ' Thunderstorms override coverage with slot 4, and a base at or above 20,000
                    ' ft takes slot 0; a coverage outside 1 to 8 leaves the new slot at its
                    ' default 0.
                    If thisWX.ThunderStorms = True Then
                        outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 4
                    Else

                        If lcbase >= 20000 Then
                            outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 0
                        Else
                            Select Case hcdir
                                Case 1, 2
                                    outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 0
                                Case 3, 4
                                    outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 1
                                Case 5, 6, 7
                                    outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 2
                                Case 8
                                    outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 3
                            End Select
                        End If
                    End If
                End If
            End If
            If thisWX.VisibilitySM < 10! And IsPseudoStation = False And Toggle_Vis = True Then
                outDT.HasVis = True
                outDT.Items(UBound(outDT.Items)).VFilter = True
                inDTL.Items(i).VFilter = True
                If outDT.Items(UBound(outDT.Items)).MultiImageIndex Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).MultiImageIndex(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex) + 1)
                End If
                If outDT.Items(UBound(outDT.Items)).Stretch Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(UBound(outDT.Items(UBound(outDT.Items)).Stretch) + 1)
                End If
                If outDT.Items(UBound(outDT.Items)).StretchDist Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(UBound(outDT.Items(UBound(outDT.Items)).StretchDist) + 1)
                End If
                outDT.Items(UBound(outDT.Items)).vplace = UBound(outDT.Items(UBound(outDT.Items)).Stretch)

                ' Select Case ranges are tested in order, so exactly 3 miles matches the first
                ' case. Up to 3 gives slot 12, above 3 up to 6 gives slot 13, and above 6 but
                ' below 10 gives slot 14; for example, 4.5 miles gives 13.
                Select Case thisWX.VisibilitySM
                    Case 0 To 3
                        outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 12
                    Case 3 To 6
                        outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 13
                    Case Else
                        outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 14
                End Select


            End If

            If thisWX.PrecipType > 0 And IsPseudoStation = False And Toggle_Precip = True Then
                outDT.HasPrecip = True
                outDT.Items(UBound(outDT.Items)).PFilter = True
                inDTL.Items(i).PFilter = True
                If outDT.Items(UBound(outDT.Items)).MultiImageIndex Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).MultiImageIndex(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex) + 1)
                End If
                If outDT.Items(UBound(outDT.Items)).Stretch Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).Stretch(UBound(outDT.Items(UBound(outDT.Items)).Stretch) + 1)
                End If
                If outDT.Items(UBound(outDT.Items)).StretchDist Is Nothing Then
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(0)
                Else
                    ReDim Preserve outDT.Items(UBound(outDT.Items)).StretchDist(UBound(outDT.Items(UBound(outDT.Items)).StretchDist) + 1)
                End If
                outDT.Items(UBound(outDT.Items)).pplace = UBound(outDT.Items(UBound(outDT.Items)).Stretch)

                If thisWX.ThunderStorms = True Then
                    outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = 9
                Else

                    ' Thunderstorms take slot 9; rates 1 to 5 map to slots 5 to 9, and any other
                    ' rate leaves the default 0.
                    Select Case thisWX.PrecipRate
                        Case 1
                            Dim outi As Integer = 5
                            outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = outi
                        Case 2
                            Dim outi As Integer = 6
                            outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = outi
                        Case 3
                            Dim outi As Integer = 7
                            outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = outi
                        Case 4
                            Dim outi As Integer = 8
                            outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = outi
                        Case 5
                            Dim outi As Integer = 9
                            outDT.Items(UBound(outDT.Items)).MultiImageIndex(UBound(outDT.Items(UBound(outDT.Items)).MultiImageIndex)) = outi
                    End Select
                End If
            End If
        Next
        Dim ctr As Integer
        ' Size pass, run when any weather toggle is on: every slot is marked Stretch, so
        ' Draw_DataTagList sizes each symbol by StretchDist/40.
        If outDT.Items Is Nothing = False And (Toggle_Clouds = True Or Toggle_Vis = True Or Toggle_Precip = True) Then


            Dim DTS As Integer = 0
            Dim DTSMAX As Integer = 20
            'MAX DISTANCE TABLE
            For DT As Integer = 0 To UBound(outDT.Items)
                If DTS >= DTSMAX Then
                    DTS = 0
                    If DoItSlow Then
                        System.Threading.Thread.Sleep(1)
                    End If
                Else
                    DTS = DTS + 1
                End If
                For ctr = 0 To UBound(outDT.Items(DT).Stretch)
                    outDT.Items(DT).Stretch(ctr) = True
                    ' The size comes from the character codes of the ID's last two characters, so
                    ' it stays the same for a given station; an ID shorter than two characters
                    ' makes Substring throw.
                    Dim totaldist As Integer = Asc(Station.IndexedStationData(outDT.Items(DT).StationLIndex).StationData(outDT.Items(DT).StationDataIndex).ICAOID.Substring(Station.IndexedStationData(outDT.Items(DT).StationLIndex).StationData(outDT.Items(DT).StationDataIndex).ICAOID.Length - 1))
                    Dim totaldist2 As Integer = Asc(Station.IndexedStationData(outDT.Items(DT).StationLIndex).StationData(outDT.Items(DT).StationDataIndex).ICAOID.Substring(Station.IndexedStationData(outDT.Items(DT).StationLIndex).StationData(outDT.Items(DT).StationDataIndex).ICAOID.Length - 2, 1))
                    ' For an ID ending in "EA", (69 + 65)/4 = 33.5, which rounds to 34; that falls
                    ' in 0 to 35 and doubles to 68. Sums of 36 to 40 add 20, 41 to 50 add 40, and
                    ' larger sums stay as they are.
                    totaldist = (CInt((totaldist + totaldist2) / 4))
                    Select Case totaldist
                        Case 0 To 35
                            totaldist = totaldist * 2
                        Case 36 To 40
                            totaldist = totaldist + 20
                        Case 41 To 50
                            totaldist = totaldist + 40
                    End Select
                    ' Above Range 1000 the value grows with Range, so 68 becomes 91 at Range 2000.
                    If Range > 1000 Then
                        totaldist = CInt(totaldist * (Range / 1500))
                    End If
                    outDT.Items(DT).StretchDist(ctr) = totaldist
                Next

            Next
        End If
        ' Items is Nothing here when no station qualified.
        Return outDT


    End Function

    ''' <summary>
    ''' Builds a WindTarget list by sampling interpolated wind on a regular latitude and longitude
    ''' grid across the view, adding an arrow wherever the chosen layer blows faster than 2 knots.
    ''' When WorldData.Weather.IndexedPointData(104) has no point data, or winds are toggled off,
    ''' the function ends without a Return and the caller gets a default structure with no items.
    ''' </summary>
    Public Function CreateWindsDataTagList() As DataTagStruct
        If WorldData.Weather.IndexedPointData(104).PointData IsNot Nothing And Toggle_Winds = True Then
            Dim outDT As New ASA_Imagery.DataTagStruct
            outDT.TypeTag = TagTypeList.WindTarget
            outDT.SmallRange = 10000

            ' The bounds are the view square: at Range 500, the centre plus and minus 4.17
            ' degrees.
            Dim latmin As Single = CSng((RefLat - Range / 60 / 2))
            Dim lonmin As Single = CSng((RefLon - Range / 60 / 2))
            Dim latmax As Single = CSng((RefLat + Range / 60 / 2))
            Dim lonmax As Single = CSng((RefLon + Range / 60 / 2))
            Dim LLSteps As Single = 1.0!
            ' Grid spacing in degrees for each listed Range; any other value keeps 1 degree. At
            ' Range 500 the step of 2 gives 5 latitudes by 5 longitudes, 25 samples.
            Select Case Range
                Case 5
                    LLSteps = 0.1!
                Case 10
                    LLSteps = 0.14!
                Case 20
                    LLSteps = 0.2!
                Case 30
                    LLSteps = 0.3!
                Case 50
                    LLSteps = 0.4!
                Case 75
                    LLSteps = 0.5!
                Case 100
                    LLSteps = 0.6!
                Case 150
                    LLSteps = 0.8!
                Case 200
                    LLSteps = 1.0!

                Case 300
                    LLSteps = 1.4!
                Case 500
                    LLSteps = 2.0!

                Case 1000
                    LLSteps = 3.6!
                Case 2000
                    LLSteps = 8.0!
                Case 3000
                    LLSteps = 12.0!
                Case 5000
                    LLSteps = 19.0!
            End Select

            For i As Single = latmin To latmax Step LLSteps
                For j As Single = lonmin To lonmax Step LLSteps
                    Dim thisWX As WorldData.Weather.WeatherType = Nothing
                    thisWX = ASA_Interpolation.GetInterpolatedWx(i, j, 0, False, Nothing, False, False, False)
                    ' AndAlso guards each step: no layers, too few layers for WindsLevel, or a
                    ' speed of 2 knots or less all give no arrow.
                    If thisWX.Layers IsNot Nothing AndAlso thisWX.Layers.Length > WindsLevel AndAlso thisWX.Layers(WindsLevel).SpeedKT > 2 Then


                        If outDT.Items Is Nothing Then
                            ReDim Preserve outDT.Items(0)
                        Else
                            ReDim Preserve outDT.Items(UBound(outDT.Items) + 1)
                        End If
                        outDT.Items(UBound(outDT.Items)).Lat = i
                        outDT.Items(UBound(outDT.Items)).Lon = j

                        ' Image is set only once an arrow is added, so a list with no arrows also
                        ' has no image.
                        outDT.Image = WindArrowImage
                        ' Rotation is 180 minus the true direction: a direction of 270 gives -90,
                        ' which Free_Rotate turns a quarter turn clockwise.
                        outDT.Items(UBound(outDT.Items)).ForceRotate = 0 - (thisWX.Layers(WindsLevel).DirectionT - 180)
                    End If

                Next
            Next
            Return outDT
        End If
    End Function

    ''' <summary>
    ''' Resets the canvas by repainting the background tiles over it, not by filling it with
    ''' BGFillBrush.
    ''' </summary>
    Public Sub Clear()
        If ThisImage IsNot Nothing Then
            Render_BlueMarble_BG()
        End If
    End Sub

    ''' <summary>
    ''' Moves the view centre in the given compass direction by Range/60 degrees times
    ''' MovementFactor; any string other than N, S, E or W leaves the centre unchanged.
    ''' </summary>
    Public Sub PanReferencePosition(ByVal Direction As String, Optional ByVal MovementFactor As Single = 1!)
        Dim moveamount As Single = CSng(Range / 60 * MovementFactor)

        Select Case Direction
            Case "N"
                ' Passing a pole wraps by 180 degrees: RefLat 88 moved north by 4.17 becomes
                ' -87.83.
                If (RefLat + moveamount) < 90.0! Then
                    RefLat = RefLat + moveamount
                Else
                    RefLat = (RefLat + moveamount) - 180.0!
                End If
            Case "S"
                If (RefLat - moveamount) > -90.0! Then
                    RefLat = RefLat - moveamount
                Else
                    RefLat = (RefLat - moveamount) + 180.0!
                End If

            Case "E"
                ' Longitude wraps by 360 degrees: 178 moved east by 4.17 becomes -177.83.
                If (RefLon + moveamount) < 180.0! Then
                    RefLon = RefLon + moveamount
                Else
                    RefLon = (RefLon + moveamount) - 360.0!
                End If

            Case "W"
                If (RefLon - moveamount) > -180.0! Then
                    RefLon = RefLon - moveamount
                Else
                    RefLon = (RefLon - moveamount) + 360.0!
                End If
        End Select
    End Sub

    Public Sub Render_BlueMarble_BG()
        New_BG_Render()
    End Sub
    ''' <summary>
    ''' Builds a tile's file name from its north-west corner: "maptile", then the latitude and
    ''' longitude each formatted to at least three digits with "_" between, then ".jpg". Latitude 36
    ''' and longitude -90 give maptile036_-090.jpg.
    ''' </summary>
    Public Function Get_Tile_File(ByVal lat As Int32, ByVal lon As Int32) As String
        Dim myStr As String = Nothing
        ' Brings an out-of-range corner back by one wrap, so a latitude of 108 becomes -72.
        If lat > 90 Then lat = lat - 180
        If lat <= -90 Then lat = lat + 180
        If lon >= 180 Then lon = lon - 360
        If lon < -180 Then lon = lon + 360

        myStr = "maptile" & lat.ToString("000") & "_" & lon.ToString("000") & ".jpg"
        Return myStr
    End Function
    ''' <summary>
    ''' Returns the northern edge of the tile band containing pos, as a multiple of mapdeg; Fix
    ''' truncates toward zero. With 18-degree tiles, 40 gives 54 and -40 gives -36.
    ''' </summary>
    Public Function Get_Tile_Lat(ByVal pos As Single, ByVal mapdeg As Single) As Single
        Dim myFix As Single = Fix(pos / mapdeg)
        If pos > 0 Then
            Return (myFix + 1) * mapdeg
        Else
            Return (myFix) * mapdeg
        End If
    End Function
    ''' <summary>
    ''' Returns the western edge: Fix truncates toward zero, so negative positions step one more
    ''' tile west. With 45-degree tiles, 40 gives 0 and -40 gives -45.
    ''' </summary>
    Public Function Get_Tile_Lon(ByVal pos As Single, ByVal mapdeg As Single) As Single
        Dim myFix As Single = Fix(pos / mapdeg)
        If pos < 0 Then
            Return (myFix - 1) * mapdeg
        Else
            Return (myFix) * mapdeg
        End If
    End Function

    Public Structure LLPosStruct
        Public Lat As Double
        Public Lon As Double
    End Structure

    ''' <summary>
    ''' Paints up to four background tiles to cover the view. On each axis the view is smaller than
    ''' one tile at the listed spans (8.33 of 18 degrees at Range 500, 33.3 of 45 at 2000, 83.3 of
    ''' 90 at 5000), so at most the four tiles holding the view's corners are needed. Each corner's
    ''' tile is cropped to its part inside the view and drawn against the matching canvas corner,
    ''' and a tile whose file name equals the last one drawn is skipped.
    ''' </summary>
    Public Sub New_BG_Render()
        If ThisImage Is Nothing Then
            Exit Sub
        End If

        Dim vertscale As Single = ThisImage.Height / (Range / 60)
        Dim horizscale As Single = ThisImage.Width / (Range / 60)

        Dim BLPos, BRPos As LLPosStruct
        BLPos = Nothing
        ' By value, BLPos is the north-west corner, BRPos the north-east, TLPos the south-west and
        ' TRPos the south-east, whatever the names say.
        BLPos.Lat = RefLat + ((Range / 60) / 2)
        BLPos.Lon = RefLon + ((-Range / 60) / 2)

        BRPos = Nothing
        BRPos.Lat = RefLat + ((Range / 60) / 2)
        BRPos.Lon = RefLon + ((Range / 60) / 2)

        Dim TLPos, TRPos As LLPosStruct
        TLPos = Nothing
        TLPos.Lat = RefLat + ((-Range / 60) / 2)
        TLPos.Lon = RefLon + ((-Range / 60) / 2)

        TRPos = Nothing
        TRPos.Lat = RefLat + ((-Range / 60) / 2)
        TRPos.Lon = RefLon + ((Range / 60) / 2)

        'TOP LEFT BASED

        Dim MapTileDeg As Double
        Dim MapTileTotalPixels As Int32
        Dim rootfolder As String = Nothing
        Dim BGShiftA As Single

        ' Tile sets by Range: 18-degree tiles at 120 pixels per degree up to 500, 45-degree tiles
        ' at 30 pixels per degree up to 2000, and 90-degree tiles at 7.5 pixels per degree above
        ' that.
        If Range >= 1 And Range <= 500 Then
            MapTileDeg = 18.0!
            MapTileTotalPixels = 2160
            rootfolder = ASA_Data.ASAAppPath & "\Images\MapBackGround\HighRes\"
            BGShiftA = 0

        ElseIf Range >= 501 And Range <= 2000 Then
            MapTileDeg = 45.0!
            MapTileTotalPixels = 1350
            rootfolder = ASA_Data.ASAAppPath & "\Images\MapBackGround\MediumRes\"
            BGShiftA = 0

        ElseIf Range > 2000 Then
            MapTileDeg = 90.0!
            MapTileTotalPixels = 675
            rootfolder = ASA_Data.ASAAppPath & "\Images\MapBackGround\LowRes\"
            BGShiftA = 0

        End If

        Dim MapTileDegs As Double = MapTileDeg / MapTileTotalPixels
        Dim ULTileLat As Double = 0.0
        Dim ULTileLon As Double = 0.0
        Dim LRTileLat As Double = 0.0
        Dim LRTileLon As Double = 0.0
        Dim TileFile As String = Nothing
        Dim TileBMP As Bitmap = Nothing
        Dim SourceRect As Rectangle = Nothing
        Dim destRect As Rectangle = Nothing
        Dim PixelsPerDegree As Double = MapTileTotalPixels / MapTileDeg
        Dim LastFile As String = Nothing
        Dim g As Graphics = Nothing
        Dim AAOF As Single = 0.1
        Dim BGScale As Single = 1.0! + AAOF

        ' Brightens the tiles: each colour channel is scaled by 1.1 and raised by 0.1 of full
        ' scale, so a channel at 0.5 becomes 0.65; alpha is unchanged.
        Dim myColorMatrixElements As Single()() = {New Single() {BGScale, 0, 0, 0, 0}, New Single() {0, BGScale, 0, 0, 0}, New Single() {0, 0, BGScale, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {AAOF, AAOF, AAOF, 0, 1}}
        Dim newMatrix As New ColorMatrix(myColorMatrixElements)
        Dim imageAttributes1 As ImageAttributes = New ImageAttributes

        If DoItSlow Then
            System.Threading.Thread.Sleep(200)
        End If
        imageAttributes1.SetColorMatrix(newMatrix)
        If DoItSlow Then
            System.Threading.Thread.Sleep(200)
        End If
        ' North-west tile, drawn from the canvas's top-left. Take a 612 by 495 canvas at Range 500
        ' centred on 40, -100: the corner 44.17, -104.17 lies in the tile whose corner is 54,
        ' -108. That tile's south-east corner, 36, -90, is clipped to the view's east edge at
        ' -95.83, so the source rectangle starts at (460, 1180), measures 1000 by 980 pixels and
        ' fills 612 by 485 canvas pixels.
        ULTileLat = Get_Tile_Lat(BLPos.Lat, MapTileDeg)
        ULTileLon = Get_Tile_Lon(BLPos.Lon, MapTileDeg)
        LRTileLat = ULTileLat - MapTileDeg
        LRTileLon = ULTileLon + MapTileDeg
        ' Clipping to the south-east corner keeps the crop inside the view when the view ends
        ' inside this tile.
        If LRTileLat < TRPos.Lat Then
            LRTileLat = TRPos.Lat
        End If
        If LRTileLon > TRPos.Lon Then
            LRTileLon = TRPos.Lon
        End If
        TileFile = Get_Tile_File(ULTileLat, ULTileLon)

        SourceRect.Height = CInt((BLPos.Lat - LRTileLat) * PixelsPerDegree)
        SourceRect.Width = CInt((LRTileLon - BLPos.Lon) * PixelsPerDegree)

        SourceRect.Y = CInt((ULTileLat - BLPos.Lat) * PixelsPerDegree)
        SourceRect.X = CInt((BLPos.Lon - ULTileLon) * PixelsPerDegree)


        destRect.Y = 0
        destRect.X = 0


        destRect.Height = CInt((BLPos.Lat - LRTileLat) * (vertscale))
        destRect.Width = CInt((LRTileLon - BLPos.Lon) * (horizscale))
        ' Caps the destination rectangle at the canvas size.
        If destRect.Height > ThisImage.Height Then
            destRect.Height = ThisImage.Height
        End If
        If destRect.Width > ThisImage.Width Then
            destRect.Width = ThisImage.Width
        End If

        ' This first tile is always loaded, so its file must exist or the render throws.
        TileBMP = Image.FromStream(IO.File.OpenRead(rootfolder & TileFile))
        g = Graphics.FromImage(ThisImage)
        If DoItSlow Then
            System.Threading.Thread.Sleep(300)
        End If
        g.InterpolationMode = InterpolationMode.HighQualityBilinear
        g.DrawImage(TileBMP, destRect, SourceRect.X, SourceRect.Y, SourceRect.Width, SourceRect.Height, GraphicsUnit.Pixel, imageAttributes1)
        LastFile = TileFile

        ' North-east tile, aligned to the canvas's top-right; it is skipped when its name matches
        ' the north-west tile, as happens when the view crosses no tile edge from west to east.
        ULTileLat = Get_Tile_Lat(BRPos.Lat, MapTileDeg)
        ULTileLon = Get_Tile_Lon(BRPos.Lon, MapTileDeg)
        LRTileLat = ULTileLat - MapTileDeg
        LRTileLon = ULTileLon + MapTileDeg

        TileFile = Get_Tile_File(ULTileLat, ULTileLon)
        SourceRect.Height = CInt((BRPos.Lat - LRTileLat) * PixelsPerDegree)
        SourceRect.Width = CInt((BRPos.Lon - ULTileLon) * PixelsPerDegree)
        SourceRect.Y = CInt((ULTileLat - BRPos.Lat) * PixelsPerDegree)
        SourceRect.X = 0

        destRect.Y = 0
        destRect.X = CInt(ThisImage.Width - BGShiftA - (((BRPos.Lon - ULTileLon) * horizscale)) - 1)
        destRect.Height = CInt((BRPos.Lat - LRTileLat) * (vertscale))
        destRect.Width = CInt((BRPos.Lon - ULTileLon) * (horizscale))

        ' Each newly loaded tile gets a fresh Graphics, so the previous Graphics and bitmap are
        ' disposed first.
        If TileFile <> LastFile Then
            TileBMP.Dispose()
            g.Dispose()
            TileBMP = Image.FromStream(IO.File.OpenRead(rootfolder & TileFile))
            If DoItSlow Then
                System.Threading.Thread.Sleep(300)
            End If
            g = Graphics.FromImage(ThisImage)
            g.InterpolationMode = InterpolationMode.HighQualityBilinear
            g.DrawImage(TileBMP, destRect, SourceRect.X, SourceRect.Y, SourceRect.Width, SourceRect.Height, GraphicsUnit.Pixel, imageAttributes1)
            LastFile = TileFile
        End If


        ' South-east tile, anchored at the canvas's bottom-right; its crop starts at the tile's
        ' top-left corner.
        ULTileLat = Get_Tile_Lat(TRPos.Lat, MapTileDeg)
        ULTileLon = Get_Tile_Lon(TRPos.Lon, MapTileDeg)
        LRTileLat = ULTileLat - MapTileDeg
        LRTileLon = ULTileLon + MapTileDeg

        TileFile = Get_Tile_File(ULTileLat, ULTileLon)

        SourceRect.Height = CInt((ULTileLat - TRPos.Lat) * PixelsPerDegree)
        SourceRect.Width = CInt((TRPos.Lon - ULTileLon) * PixelsPerDegree)
        SourceRect.Y = 0
        SourceRect.X = 0

        ' The top of the drawn area sits the tile's overlap with the view above the bottom edge,
        ' less one pixel.
        destRect.Y = CInt(ThisImage.Height - BGShiftA - (ULTileLat - TRPos.Lat) * (vertscale) - 1)
        destRect.X = CInt(ThisImage.Width - BGShiftA - (TRPos.Lon - ULTileLon) * (horizscale) - 1)
        destRect.Height = CInt(((ULTileLat - TRPos.Lat) * (vertscale)))
        destRect.Width = CInt(((TRPos.Lon - ULTileLon) * (horizscale)))

        If TileFile <> LastFile Then
            TileBMP.Dispose()
            g.Dispose()
            TileBMP = Image.FromStream(IO.File.OpenRead(rootfolder & TileFile))
            If DoItSlow Then
                System.Threading.Thread.Sleep(300)
            End If
            g = Graphics.FromImage(ThisImage)
            g.InterpolationMode = InterpolationMode.HighQualityBilinear
            g.DrawImage(TileBMP, destRect, SourceRect.X, SourceRect.Y, SourceRect.Width, SourceRect.Height, GraphicsUnit.Pixel, imageAttributes1)
            LastFile = TileFile
        End If

        ' South-west tile, anchored at the canvas's bottom-left. Each tile is compared only with
        ' the last one drawn, so when the view crosses only a longitude edge, this draws the
        ' north-west tile's file again.
        ULTileLat = Get_Tile_Lat(TLPos.Lat, MapTileDeg)
        ULTileLon = Get_Tile_Lon(TLPos.Lon, MapTileDeg)
        LRTileLat = ULTileLat - MapTileDeg
        LRTileLon = ULTileLon + MapTileDeg

        TileFile = Get_Tile_File(ULTileLat, ULTileLon)

        SourceRect.Height = CInt((ULTileLat - TLPos.Lat) * PixelsPerDegree)
        SourceRect.Width = CInt((LRTileLon - TLPos.Lon) * PixelsPerDegree)
        SourceRect.Y = 0
        SourceRect.X = CInt((TLPos.Lon - ULTileLon) * PixelsPerDegree)

        destRect.Y = CInt(ThisImage.Height - BGShiftA - (ULTileLat - TLPos.Lat) * (vertscale) - 1)
        destRect.X = 0
        destRect.Height = CInt(((ULTileLat - TLPos.Lat) * (vertscale)))
        destRect.Width = CInt(((LRTileLon - TLPos.Lon) * (horizscale)))

        If TileFile <> LastFile Then
            TileBMP.Dispose()
            g.Dispose()
            TileBMP = Image.FromStream(IO.File.OpenRead(rootfolder & TileFile))
            If DoItSlow Then
                System.Threading.Thread.Sleep(300)
            End If
            g = Graphics.FromImage(ThisImage)
            g.InterpolationMode = InterpolationMode.HighQualityBilinear
            g.DrawImage(TileBMP, destRect, SourceRect.X, SourceRect.Y, SourceRect.Width, SourceRect.Height, GraphicsUnit.Pixel, imageAttributes1)
            LastFile = TileFile
        End If

        ' The last tile bitmap and its Graphics are released here.
        TileBMP.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Converts a click to coordinates using the size the click was measured in, which the caller
    ''' passes and need not be ThisImage's size. At 612 by 495 and Range 500 that is 8.33/495 =
    ''' 0.0168 degrees per pixel vertically and 0.0136 horizontally, so a click at (306, 0) gives a
    ''' latitude offset of 247.5 × 0.0168 = 4.17.
    ''' </summary>
    Public Function Get_Coords_From_Clickspot(ByVal x As Integer, ByVal y As Integer, ByVal imagewidth As Integer, ByVal imageheight As Integer) As LLFuncs.LLCoords
        ' Degrees per pixel come from the size the caller passes.
        Dim latperpixel As Single = (Range / 60) / imageheight
        Dim lonperpixel As Single = (Range / 60) / imagewidth
        Dim LatDiff, LonDiff As Single
        ' Screen rows grow downward, so a click above the middle gives a positive latitude offset.
        LatDiff = ((imageheight / 2 - y) * latperpixel)
        LonDiff = ((x - imagewidth / 2) * lonperpixel)
        Dim cent As LLFuncs.LLCoords = Nothing
        cent.latitude = RefLat
        cent.longitude = RefLon
        Dim modif As LLFuncs.LLCoords = Nothing
        modif.latitude = LatDiff
        modif.longitude = LonDiff
        Dim output As LLFuncs.LLCoords = LLFuncs.LatLonAdd(cent, modif)
        Return output
    End Function

    ''' <summary>
    ''' Renders the map around RefLat/RefLon into ThisImage: background tiles, the weather symbols
    ''' of the stations in view, winds, SIGMETs, airports, VORs and NDBs, stations, PIREPs, the
    ''' route and the airplane, each as its toggle says. ActiveDTL keeps the stations in view with
    ''' their rendered positions, which a click on the map is matched against.
    ''' </summary>
    Public Sub Render_Map()
        Clear()
        ' SmallRange per layer: stations turn into dots from Range 1000, airports, VORs and NDBs
        ' from 300, and PIREPs from 2000; met areas and the route stay full at any Range below
        ' 10000.
        ActiveDTL = New_DataTagList(TagTypeList.WxStation, 1000, Brushes.Cyan)
        AirportDTL = New_DataTagList(TagTypeList.Airport, 300, Brushes.LightGray)
        VORDTL = New_DataTagList(TagTypeList.VOR, 300, Brushes.LimeGreen)
        NDBDTL = New_DataTagList(TagTypeList.NDB, 300, Brushes.Orange)
        PIREPDTL = New_DataTagList(TagTypeList.Pireps, 2000, Brushes.Yellow)
        Dim routeDTL As DataTagStruct = New_DataTagList(TagTypeList.Route, 10000, Brushes.Yellow)
        ' Walks the 147 buckets, 0 to 146, of the indexed station and airport tables; an empty
        ' bucket gives an upper bound of -1, so its inner loop runs zero times.
        For L As Integer = 0 To 146
            For i As Integer = 0 To If(Station.IndexedStationData(L).StationData Is Nothing, -1, UBound(Station.IndexedStationData(L).StationData))
                With Station.IndexedStationData(L).StationData(i)
                    If .ICAOID IsNot Nothing AndAlso Add_DataTagItem(ActiveDTL, .ICAOID, .Latitude, .Longitude) Then
                        ActiveDTL.Items(UBound(ActiveDTL.Items)).StationLIndex = L
                        ActiveDTL.Items(UBound(ActiveDTL.Items)).StationDataIndex = i
                        ' Records whether the weather lookup found a report for this station ID.
                        ActiveDTL.Items(UBound(ActiveDTL.Items)).NoDataStation = Weather.GetPointData(.ICAOID).ICAOID Is Nothing
                    End If
                End With
            Next
            If Toggle_Airports Then
                For i As Integer = 0 To If(Station.IndexedAirportData(L).StationData Is Nothing, -1, UBound(Station.IndexedAirportData(L).StationData))
                    With Station.IndexedAirportData(L).StationData(i)
                        If .ICAOID IsNot Nothing AndAlso Add_DataTagItem(AirportDTL, .ICAOID, .Latitude, .Longitude) Then AirportDTL.Items(UBound(AirportDTL.Items)).StationDataIndex = i
                    End With
                Next
            End If
        Next
        If Toggle_VORNDBs And Station.VORData IsNot Nothing Then
            For Each v As Station.VORNDBStruct In Station.VORData
                Add_DataTagItem(VORDTL, v.Ident, v.Lat, v.Lon)
            Next
        End If
        If Toggle_VORNDBs And Station.NDBData IsNot Nothing Then
            For Each v As Station.VORNDBStruct In Station.NDBData
                Add_DataTagItem(NDBDTL, v.Ident, v.Lat, v.Lon)
            Next
        End If
        ' Cleared first, so outlines disappear once their toggle is off.
        MetDTLs = Nothing
        If Toggle_METREPs And ASA_Air_and_Sigmets.MetsList IsNot Nothing Then
            For Each met As ASA_Air_and_Sigmets.MetsStruct In ASA_Air_and_Sigmets.MetsList
                If met.Boundaries IsNot Nothing Then
                    Dim metDTL As DataTagStruct = New_DataTagList(TagTypeList.Sigmets, 10000, Brushes.Aqua)
                    For Each b As ASA_Air_and_Sigmets.BoundariesStruct In met.Boundaries
                        ' anywhere is True, so every vertex is kept and outlines that cross the
                        ' view's edge stay whole.
                        Add_DataTagItem(metDTL, met.MetName, b.Latitude, b.Longitude, True)
                    Next
                    ReDim Preserve MetDTLs(If(MetDTLs Is Nothing, 0, UBound(MetDTLs) + 1))
                    MetDTLs(UBound(MetDTLs)) = metDTL
                End If
            Next
        End If
        If Toggle_METREPs And ASA_Air_and_Sigmets.PirepsList IsNot Nothing Then
            For Each pr As ASA_Air_and_Sigmets.PirepStruct In ASA_Air_and_Sigmets.PirepsList
                ' PIREP items are labelled with the aircraft type field.
                Add_DataTagItem(PIREPDTL, pr.AicraftType, pr.Latitude, pr.Longitude)
            Next
        End If
        If Toggle_Route Then
            With User_FlightPlan.FlightPlan.FlightPlanData
                ' Route items are added as departure, then waypoints, then destination, which is
                ' the order Draw_DataTagList joins them with lines.
                If .Departure.AirportICAO IsNot Nothing Then Add_DataTagItem(routeDTL, .Departure.AirportICAO, .Departure.AirportDecimalLat, .Departure.AirportDecimalLon, True)
                If .Waypoints IsNot Nothing Then
                    For Each wp As User_FlightPlan.FlightPlan.Waypoint In .Waypoints
                        If wp.ICAO IsNot Nothing Then Add_DataTagItem(routeDTL, wp.ICAO, wp.DecLat, wp.DecLon, True)
                    Next
                End If
                If .Destination.AirportICAO IsNot Nothing Then Add_DataTagItem(routeDTL, .Destination.AirportICAO, .Destination.AirportDecimalLat, .Destination.AirportDecimalLon, True)
            End With
        End If

        ' Draw_DataTagList fills RenderedPosition in the lists' own item arrays.
        If Toggle_Clouds Or Toggle_Precip Or Toggle_Vis Then Draw_DataTagList(CreateWxDataTagList(ActiveDTL, ThisImage.Width, True, DoItSlow))
        ' The draw order sets the stacking: weather symbols lowest, then wind arrows, met areas,
        ' airports, navaids, stations, PIREPs and the route, with the airplane on top.
        Draw_DataTagList(CreateWindsDataTagList())
        If MetDTLs IsNot Nothing Then
            For Each metDTL As DataTagStruct In MetDTLs
                Draw_DataTagList(metDTL)
            Next
        End If
        Draw_DataTagList(AirportDTL)
        Draw_DataTagList(VORDTL)
        Draw_DataTagList(NDBDTL)
        If Toggle_Stations Then Draw_DataTagList(ActiveDTL)
        Draw_DataTagList(PIREPDTL)
        Draw_DataTagList(routeDTL)
        If DrawAirplane And AirplaneIcon IsNot Nothing Then Draw_Airplane()
        LastMapProc = Now
    End Sub

    Private Function New_DataTagList(ByVal tag As TagTypeList, ByVal smallrange As Integer, ByVal pointbrush As Brush) As DataTagStruct
        ' Defaults every list shares: white labels over a black one-pixel shadow, an 11-pixel font
        ' and a 12 by 12 click size.
        Dim outDT As New DataTagStruct
        outDT.TypeTag = tag
        outDT.SmallRange = smallrange
        outDT.PointBrush = pointbrush
        outDT.LabelBrush = Brushes.White
        outDT.LabelHighLightBrush = Brushes.Black
        outDT.LabelSize = 11
        outDT.ClickSize = New Size(12, 12)
        Return outDT
    End Function

    ''' <summary>
    ''' Adds an item when it lies in the view, or anywhere for SIGMET outlines and the route, whose
    ''' lines cross the view's edge. Returns whether it was added.
    ''' </summary>
    Private Function Add_DataTagItem(ByRef inDT As DataTagStruct, ByVal label As String, ByVal lat As Single, ByVal lon As Single, Optional ByVal anywhere As Boolean = False) As Boolean
        Dim half As Double = Range / 60 / 2
        ' Skips points outside the view square: at Range 300, half is 2.5 degrees, so a point 3
        ' degrees east of centre is not added.
        If Not anywhere And (Math.Abs(AvMath.LLFuncs.LatDif(lat, RefLat)) > half Or Math.Abs(AvMath.LLFuncs.LonDif(lon, RefLon)) > half) Then Return False
        ' Grows the array by one so the new item is always the last, which callers rely on when
        ' they set StationLIndex and StationDataIndex through UBound.
        ReDim Preserve inDT.Items(If(inDT.Items Is Nothing, 0, UBound(inDT.Items) + 1))
        inDT.Items(UBound(inDT.Items)).Label = label
        inDT.Items(UBound(inDT.Items)).Lat = lat
        inDT.Items(UBound(inDT.Items)).Lon = lon
        Return True
    End Function
End Class
