''' <summary>
''' Declares an empty class that adds no members or behaviour here.
''' </summary>
Public Class ReportMask

End Class
