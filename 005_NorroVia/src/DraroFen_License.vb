''' <summary>
''' The licence check the program calls at start: reads the stored key for the product, checks it with
''' DraroFen_LicenseCheck and, when asked, prompts once for a key and keeps it only if it passes.
''' The key is kept in appDataPath\License.cfg, section [product License], key Licensekey.
''' </summary>
Public Class DraroFen_License
    Public Shared Licensekey As String
    Public Shared LC As New DraroFen_LicenseCheck

    Public Shared Function Verify(ByVal appDataPath As String, ByVal productName As String, ByVal autoScaleSize As Single, ByVal showDialog As Boolean) As Boolean
        Dim prod As DraroFen_LicenseCheck.Product_Name = [Enum].Parse(GetType(DraroFen_LicenseCheck.Product_Name), productName)
        Dim licFile As String = IO.Path.Combine(appDataPath, "License.cfg")
        Dim section As String = productName & " License"
        Dim key As String = PeldaTo.DraroFen_INIFile.ReadIni(licFile, section, "Licensekey")

        Licensekey = Nothing
        If Not LC.Verify_License(key, prod) Then
            If Not showDialog Then Return False
            Dim msg As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
            msg.StartPosition = FormStartPosition.CenterScreen
            msg.Title = productName & " License"
            msg.Message = "Please enter your " & productName & " license key (XXXXXX-XXXXXX-XXXXXX-XXXXXX)."
            msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkCancel
            msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgQuestion
            msg.TextboxRequired = True
            msg.ShowDialog()
            If msg.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.OK Then key = msg.NewName Else key = Nothing
            msg.Dispose()
            If Not LC.Verify_License(key, prod) Then Return False
            PeldaTo.DraroFen_INIFile.WriteIni(licFile, New String() {"[" & section & "]", "Licensekey=" & key})
        End If
        Licensekey = key
        Return True
    End Function
End Class
