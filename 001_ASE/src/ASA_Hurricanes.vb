''' <summary>
''' Storm stations 5S00 to 5S15 built from the hurricane reports.
''' </summary>
Public Class ASA_Hurricanes
    Public Enum HurricaneType
        Hurricane
    End Enum

    Public Shared Sub Generate_Hurricane(ByVal Latitude As Single, ByVal Longitude As Single, ByVal Name As String, ByVal HType As HurricaneType, ByVal MaxSpeed As Integer, ByVal RadiusNM As Integer, ByVal Index As Integer)
    End Sub

    ''' <summary>
    ''' The storm index 0 to 15 within RangeNM of the position; above 15 when there is none.
    ''' </summary>
    Public Shared Function IndexToHurricaneWithinRange(ByVal Latitude As Single, ByVal Longitude As Single, ByVal RangeNM As Single) As Integer
        Return 99
    End Function

    Public Shared Function isclosetoeye(ByVal ICAOID As String) As Boolean
        Return False
    End Function
End Class
