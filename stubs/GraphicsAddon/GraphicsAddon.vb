' Stands in for the maker's graphics add-on programs, which are not to be had: the FSX one (installed as
' XGraphicsEngine.exe, file version with "301") and the FS9 one (installed as ASG.exe). Run as the
' program's extended integration runs them, it reads the weather file the program wrote and draws the
' simulator's weather textures (Texture\cloud1.bmp, cloud2.bmp, sky.bmp) for that weather, different on
' each run, then exits.
'   XGraphicsEngine.exe /asaautoinstall      weather from <FSX_AppData_Path>\asx-wx-info.dat ([WxConditions]),
'                                           simulator folder Sim_Path; both under HKCU\Software\HiFi\XGraphics
'   ASG.exe -AUTO "Wx-Influenced"           weather from <HKLM\Software\HiFi\ASv6 Install_Path>\igs_wx.dat
'                                           ([CurrentWx]), simulator folder Sim_Path under HKLM\Software\HiFi\ASGraphics
' The registry entries are made by the setup (README) or the test, as the add-ons' installers would.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

<Assembly: AssemblyFileVersion("3.0.301.0")>
<Assembly: AssemblyVersion("3.0.301.0")>

Module Program
    Function Main(ByVal args() As String) As Integer
        Dim fsx As Boolean = args.Length > 0 AndAlso args(0).ToLower() = "/asaautoinstall"
        Dim fs9 As Boolean = args.Length > 0 AndAlso args(0).ToUpper() = "-AUTO"
        If Not fsx And Not fs9 Then
            Console.Error.WriteLine("usage: /asaautoinstall (FSX) or -AUTO ""Wx-Influenced"" (FS9)")
            Return 1
        End If
        Dim key As RegistryKey = IIf(fsx, Registry.CurrentUser.OpenSubKey("Software\HiFi\XGraphics"), Registry.LocalMachine.OpenSubKey("Software\HiFi\ASGraphics"))
        Dim wxFile As String
        If fsx Then
            wxFile = Path.Combine(CStr(key.GetValue("FSX_AppData_Path")), "asx-wx-info.dat")
        Else
            wxFile = Path.Combine(CStr(Registry.LocalMachine.OpenSubKey("Software\HiFi\ASv6").GetValue("Install_Path")), "igs_wx.dat")
        End If
        Dim wx As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In File.ReadAllLines(wxFile)
            If line.Contains("=") Then wx(line.Split("="c)(0).Trim()) = line.Substring(line.IndexOf("="c) + 1).Trim()
        Next

        ' Cloud density and sky clarity, 0 to 1, from the weather asked for.
        Dim density, clarity As Double
        If fsx Then
            density = Val(wx("AvgCloudCover")) / 10
            clarity = Val(wx("AvgSurfaceVis")) / 10
        Else
            clarity = Math.Min(Val(wx("Visibility")) / 15, 1)
            density = 1 - clarity
        End If

        Dim textures As String = Path.Combine(CStr(key.GetValue("Sim_Path")), "Texture")
        Directory.CreateDirectory(textures)
        Dim rnd As New Random()
        For Each name As String In {"cloud1.bmp", "cloud2.bmp", "sky.bmp"}
            Using b As New Bitmap(64, 64)
                For y As Integer = 0 To 63
                    For x As Integer = 0 To 63
                        If name = "sky.bmp" Then
                            b.SetPixel(x, y, Color.FromArgb(80 + CInt(100 * clarity), 100 + CInt(120 * clarity), 200 + rnd.Next(40)))
                        Else
                            Dim grey As Integer = 255 - CInt(120 * density) - rnd.Next(30)
                            b.SetPixel(x, y, Color.FromArgb(IIf(rnd.NextDouble() < density, 255, 0), grey, grey, grey))
                        End If
                    Next
                Next
                Using fs As New FileStream(Path.Combine(textures, name), FileMode.Create)
                    b.Save(fs, Imaging.ImageFormat.Bmp)
                End Using
            End Using
        Next
        Console.WriteLine("Textures written to " & textures)
        Return 0
    End Function
End Module
