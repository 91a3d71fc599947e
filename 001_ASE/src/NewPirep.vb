' Takes a pilot report typed into the form, with the simulator's current latitude and longitude,
' and sends it as a query string to the service named by the PirepURL option. The OK handler
' builds the report record and hands it to PostPirep. PostPirep trims and encodes the fields,
' retries the request behind a progress window and shows an outcome dialog. On success the report
' is also appended to the shared PirepsList and sigmetLastupdatetime is reset. Both buttons close
' the form, Cancel without sending anything.
Imports AvMath
Imports System.Windows.Forms

Public Class NewPirep

    ''' <summary>The pilot-report service: the option PirepURL.</summary>
    Private ReadOnly Property postPirepURL As String
        Get
            Return CStr(ASA_Data.ASAOptions("PirepURL"))
        End Get
    End Property

    ''' <summary>
    ''' Builds the request from the license key, machine code and report fields, then makes up to
    ''' five attempts and tells the user the outcome through dialogs.
    ''' </summary>
    Private Function PostPirep(ByVal pirep As ASA_Air_and_Sigmets.PirepStruct) As Boolean

        Dim postString As String

        'Create the POST
        postString = postPirepURL & "?licensekey=" & _
                NorroVia.DraroFen_License.Licensekey

        'Truncate the pirep strings as necessary to prevent the post from being too long.
        If pirep.LocationText.Length > 45 Then
            ' These limits apply before apostrophes are stripped and before escaping, so the text
            ' actually sent can be longer than 45 characters, since escaping turns each space into
            ' %20.
            pirep.LocationText = pirep.LocationText.Substring(0, 45)
        End If
        If pirep.AicraftType.Length > 10 Then
            pirep.AicraftType = pirep.AicraftType.Substring(0, 10)
        End If
        If pirep.PirepString.Length > 512 Then
            pirep.PirepString = pirep.PirepString.Substring(0, 512)
        End If


        'Remove any apostrophe characters in the strings since this will cause SQL problems
        '(String.Replace keeps an empty text empty, where Replace would give Nothing)
        pirep.LocationText = pirep.LocationText.Replace("'", "")
        pirep.AicraftType = pirep.AicraftType.Replace("'", "")
        pirep.PirepString = pirep.PirepString.Replace("'", "")


        postString &= "&machinecode=" & NorroVia.DraroFen_License.LC.Generate_MachineCode( _
                            ASA_Data.ASAAppData)

        'Add the string, floating point values in the pirep.  They can come across in 
        'signed format, e.g. W123.456.  Therefore we want to re-format them as plain numbers.
        postString &= "&latitude=" & pirep.Latitude.ToString("000.000", _
                System.Globalization.CultureInfo.InvariantCulture)
        ' The fixed pattern pads to three integer digits and three decimals, and the invariant
        ' culture gives a period as the separator, so 47.5 becomes 047.500 and -122.25 becomes
        ' -122.250.
        postString &= "&longitude=" & pirep.Longitude.ToString("000.000", _
                System.Globalization.CultureInfo.InvariantCulture)

        ' Escaping stops characters such as & and = in user text from splitting the query into
        ' extra parameters.
        postString &= "&locationtext=" & Uri.EscapeDataString(pirep.LocationText)
        postString &= "&aircrafttype=" & Uri.EscapeDataString(pirep.AicraftType)
        postString &= "&pirepstring=" & Uri.EscapeDataString(pirep.PirepString)

        Dim RetString As String = Nothing

        Dim valid As Boolean = False
        Dim tryCount As Integer = 0
        Dim msg As PeldaTo.HiFi_Util_Msg

        msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
        msg.StartPosition = FormStartPosition.CenterScreen
        msg.Message = "Uploading Pirep to ASE DataNetX Network..."
        msg.Title = "Please Wait"
        msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.None
        msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgProgress
        msg.Show()
        ' Update and Refresh paint the window now, because the loop below runs on this same thread
        ' and sleeps, leaving it no chance to repaint.
        msg.Update()
        msg.Refresh()

        ' A reply counts as accepted only when it is non-empty and begins with 0. Each failure
        ' waits three seconds, so five failures spend about fifteen seconds here.
        Do While (valid = False) And (tryCount < 5)

            RetString = ASA_WxDownload.DLFileText(postString)
            If RetString IsNot Nothing AndAlso RetString.Length > 0 AndAlso _
                        RetString.StartsWith("0") Then
                valid = True
            End If

            If Not valid Then
                System.Threading.Thread.Sleep(3000)
                tryCount += 1
            End If
        Loop

        msg.Close()
        msg.Dispose()

        If valid Then
            'Success message
            pirep.UpdateDate = Now.ToUniversalTime

            If ASA_Air_and_Sigmets.PirepsList Is Nothing Then
                ' An empty list gets one slot; otherwise it grows by one, and the next statement
                ' fills the last index, so a list of three reports grows to four with the new one
                ' at index 3.
                ReDim ASA_Air_and_Sigmets.PirepsList(0)
            Else
                ReDim Preserve ASA_Air_and_Sigmets.PirepsList(UBound( _
                                        ASA_Air_and_Sigmets.PirepsList) + 1)
            End If

            ASA_Air_and_Sigmets.PirepsList(UBound( _
                                        ASA_Air_and_Sigmets.PirepsList)) = pirep

            'Force the sigmet list to download new info next time, thereby 
            'forcing a pull of the pirep list with our new pirep.
            ASA_Air_and_Sigmets.sigmetLastupdatetime = Now

            Dim gmsg As PeldaTo.HiFi_Util_Msg
            gmsg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            gmsg.StartPosition = FormStartPosition.CenterScreen
            gmsg.Message = "Your Pirep has been accepted and is now online!  Thanks for your report!"
            gmsg.Title = "Pirep Accepted"
            gmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly
            gmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgInformation
            gmsg.ShowDialog()
            gmsg.Close()
            gmsg.Dispose()
        Else
            'Failure message
            Dim bmsg As PeldaTo.HiFi_Util_Msg
            bmsg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            bmsg.StartPosition = FormStartPosition.CenterScreen
            bmsg.Message = "Your Pirep was not submitted due to network problems.  Please try again later."
            bmsg.Title = "Pirep Submit Error"
            bmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly
            bmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgError
            bmsg.ShowDialog()
            bmsg.Close()
            bmsg.Dispose()

        End If

    End Function

    Private Sub btn_Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ok.Click

        'Create a new pirep
        Dim pirep As New ASA_Air_and_Sigmets.PirepStruct
        pirep.AicraftType = txt_AircraftType.Text
        pirep.LocationText = txt_Location.Text
        pirep.PirepString = txt_PirepString.Text
        ' The position comes from the simulator data, not from the typed location text.
        pirep.Latitude = ASA_Data.FS_Latitude
        pirep.Longitude = ASA_Data.FS_Longitude

        PostPirep(pirep)

        ' The form closes after PostPirep returns, whether the upload succeeded or failed.
        Me.Close()

    End Sub


    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.Close()

    End Sub

End Class
