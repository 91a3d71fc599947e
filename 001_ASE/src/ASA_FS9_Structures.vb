' Plain value structures that hold one station's weather as a set of layers, grouped inside a
' class that has no other members. New_Weather_Type combines a pressure record and a visibility
' band with open-ended arrays of temperature, wind and cloud layers, each array paired with its
' own Ctr field. Store_Type wraps that record with the station ID, report time, distance, flags
' and the saved report and wind strings. The arrays are declared without a size, so each must be
' ReDim'd before any element is written.
Option Strict Off
Option Explicit On
Imports WorldData
Imports Microsoft.Win32

Public Class ASA_FS9_Structures

    Public Structure New_Pressure
        Dim Pressure As Integer
        Dim Drift As Integer
    End Structure

    Public Structure New_Vis
        Dim UpperAlt As Integer
        Dim LowerAlt As Integer
        Dim Range As Integer
        Dim Spare As Integer
    End Structure

    Public Structure New_Temp
        Dim Alt As Integer
        Dim Day As Integer
        Dim DayNightVar As Integer
        Dim DewPoint As Integer
    End Structure

    Public Structure New_Wind
        Dim UpperAlt As Integer
        Dim Speed As Integer
        Dim Gust As Integer
        Dim Direction As Integer
        Dim Turbulence As Byte
        Dim Shear As Byte
        Dim Variance As Integer
        Dim SpeedFract As Integer
        Dim Spare As Integer
    End Structure

    Public Structure New_Cloud
        Dim UpperAlt As Integer
        Dim LowerAlt As Integer
        Dim Deviation As Integer
        Dim Coverage As Byte
        Dim Type As Byte
        Dim Turbulence As Byte
        Dim Icing As Byte
        Dim PrecipBase As Integer
        Dim PrecipType As Byte
        Dim PrecipRate As Byte
        Dim TopShape As Byte
        Dim Spare As Byte
    End Structure

    Public Structure New_Weather_Type
        Dim uCommand As Integer
        Dim uFlags As Integer
        ''' <summary>
        ''' Long is 64-bit in VB.NET, so ulSignature, nElevation, ulTimeStamp and the three Ctr
        ''' fields are wider than the Integer fields around them, and nothing here ties a Ctr value
        ''' to the length of its array.
        ''' </summary>
        Dim ulSignature As Long
        Dim chICAO() As Byte
        Dim uDynamics As Integer
        Dim uSpare As Integer
        Dim dLatitude As Double
        Dim dLongitude As Double
        Dim nElevation As Long
        Dim ulTimeStamp As Long
        Dim Press As New_Pressure
        Dim Vis As New_Vis
        Dim nTempCtr As Long
        Dim temp() As New_Temp
        Dim nWindsCtr As Long
        Dim Wind() As New_Wind
        Dim nCloudsCtr As Long
        Dim Cloud() As New_Cloud
    End Structure

    Public Structure Store_Type
        Dim Wx_Data As New_Weather_Type
        Dim ID As String
        Dim METARDateTime As String
        Dim SUPPRESSED As Boolean
        Dim Dist As Integer
        Dim QNH As Boolean
        Dim SaveMETARSTR As String
        Dim SaveWindSTR As String
    End Structure

End Class
