Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>Walks the wizard's own Next/Back steps over a simulator folder found through Mono's registry.</summary>
Public Class XGaugeWizardTests
    Private Const Panel As String = "[Window Titles]|Window00=Main Panel|Window01=Radio Stack|Window02=GPS||[Window00]|file=main.bmp|size_mm=1024|visible=1|ident=MAIN_PANEL||[Window01]|size_mm=200|ident=RADIO_STACK_PANEL||[Window02]|size_mm=300|ident=GPS_PANEL||[Vcockpit01]|file=vc.bmp||[Default View]|X=0"

    ''' <summary>An FSX folder (fsx.exe, weather marker, aircraft panels) and its data folder, named in HKCU.</summary>
    Private Shared Function MakeSim(ByVal aircraft() As String) As String
        ' Each call gets a GUID-named root under the temp folder, so sim, weather, Gauges and app
        ' folders from different tests never overlap.
        Dim root As String = Path.Combine(Path.GetTempPath(), "xgauge_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "sim", "weather"))
        Directory.CreateDirectory(Path.Combine(root, "sim", "Gauges"))
        Directory.CreateDirectory(Path.Combine(root, "app"))
        ' The executable and both weather files are written empty; only the folder layout is set
        ' up, not real simulator content.
        File.WriteAllText(Path.Combine(root, "sim", "fsx.exe"), "")
        File.WriteAllText(Path.Combine(root, "sim", "weather", "wxmapping.BIN"), "")
        File.WriteAllText(Path.Combine(root, "app", "wxstationlist.BIN"), "")
        ' Each aircraft name gets SimObjects\Airplanes\<name>\panel\panel.cfg, holding the same
        ' Panel text with every "|" turned into CRLF and a final CRLF added.
        For Each a As String In aircraft
            Dim p As String = Path.Combine(root, "sim", "SimObjects", "Airplanes", a, "panel")
            Directory.CreateDirectory(p)
            File.WriteAllText(Path.Combine(p, "panel.cfg"), Panel.Replace("|", vbCrLf) & vbCrLf)
        Next
        ' The wizard reads its paths from this HKCU key; each MakeSim call overwrites FSXPath and
        ' FSXAppDataPath. The False argument lets DeleteValue pass when FS9Path is absent.
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASA")
            k.SetValue("FSXPath", Path.Combine(root, "sim"))
            k.SetValue("FSXAppDataPath", Path.Combine(root, "app"))
            k.DeleteValue("FS9Path", False)
        End Using
        Dim prog As String = ProgramFolder.Prepare()
        Directory.CreateDirectory(Path.Combine(prog, "XGauge-FSX"))
        ' The xgauge.DLL beside the test assembly is copied into the folder that Prepare returns.
        ' True overwrites a copy left by an earlier test.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XGauge-FSX", "xgauge.DLL"), Path.Combine(prog, "XGauge-FSX", "xgauge.DLL"), True)
        ' Only the sim folder is returned; the app folder is its sibling, which the tests reach
        ' through "..".
        Return Path.Combine(root, "sim")
    End Function

    ''' <summary>Presses Next up to the mode page, picks the mode (and window list entry), presses Next again.
    ''' Any other window that opens (MsgBox, message dialog) is closed and reported.</summary>
    Private Shared Function Walk(ByVal radio As String, Optional ByVal windowIndex As Integer = 3, Optional ByVal steps As Integer = 5) As Form
        Dim others As New List(Of String)
        Dim f As Form = Nothing
        ' A modal dialog runs its own message loop, so this timer still ticks while PerformClick
        ' is blocked inside a dialog. That lets the handler close the dialog and the walk goes on.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' OpenForms is copied with ToArray first, since closing a form
                               ' while iterating the live collection would change it. f is
                               ' captured by reference, so the wizard is skipped once it is
                               ' assigned.
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   If d IsNot f Then others.Add(d.Text) : d.Close()
                               Next
                           End Sub
        t.Start()
        f = New XGaugeWizard.Form1()
        f.Show()
        Dim nxt As Button = f.Controls("Button1")
        ' By default five Next presses reach the mode page. Any other steps value skips the mode
        ' choice entirely; the access-check test uses 2 and passes Nothing for radio.
        For i As Integer = 1 To steps
            nxt.PerformClick()
        Next
        If steps = 5 Then
            CType(f.Controls(radio), RadioButton).Checked = True
            CType(f.Controls("ComboBox1"), ComboBox).SelectedIndex = windowIndex
            nxt.PerformClick()
        End If
        ' Any window caught while walking fails the test here, after the timer is stopped.
        t.Dispose()
        Assert.Empty(others)
        Return f
    End Function

    Private Shared Function PanelOf(ByVal sim As String, ByVal a As String) As String()
        Return File.ReadAllLines(Path.Combine(sim, "SimObjects", "Airplanes", a, "panel", "panel.cfg"))
    End Function

    <Fact>
    Public Sub XGaugeWizard_Append_AddsGaugeWindowToEachPanelAndCopiesFiles()
        Dim sim As String = MakeSim({"C172", "B737"})
        Dim f As Form = Walk("RadioButton1")
        Assert.Equal("Finish", f.Controls("Button1").Text)
        Assert.Contains("installed into 2 aicraft panels", f.Controls("txt_detail").Text)
        f.Close()
        Dim p() As String = PanelOf(sim, "B737")
        ' The new title line must come directly after the last existing title, Window02=GPS.
        Assert.Equal("Window03=XGauge", p(Array.IndexOf(p, "Window02=GPS") + 1))
        Dim w As Integer = Array.IndexOf(p, "[Window03]")
        ' The new section must sit after [Window02] and before [Vcockpit01], not at the end of the
        ' file.
        Assert.True(w > Array.IndexOf(p, "[Window02]") And w < Array.IndexOf(p, "[Vcockpit01]"))
        Assert.Equal("gauge00=XGauge!WeatherMap,0,0,240,193", p(w + 6))
        ' Both panels started identical, so after install they must still match line for line.
        Assert.Equal(PanelOf(sim, "C172"), p)
        Assert.True(File.Exists(Path.Combine(sim, "SimObjects", "Airplanes", "C172", "panel", "panel.BackupXGaugeWizard.cfg")))
        Assert.True(File.Exists(Path.Combine(sim, "Gauges", "xgauge.DLL")))
        Assert.True(File.Exists(Path.Combine(sim, "..", "app", "ASAMapBlank.jpg")))
        Assert.True(File.Exists(Path.Combine(sim, "..", "app", "ASAMapReqInProg.jpg")))
    End Sub

    <Fact>
    Public Sub XGaugeWizard_Insert_PutsGaugeIntoChosenWindowNumber()
        Dim sim As String = MakeSim({"C172"})
        ' List entry "2" gives window number 1.
        Dim f As Form = Walk("RadioButton2", 0)
        Assert.Equal("Finish", f.Controls("Button1").Text)
        f.Close()
        Dim p() As String = PanelOf(sim, "C172")
        ' Skip(1) passes over "[Window Titles]". Inserting at window 1 shifts the old Window01 and
        ' Window02 up to 02 and 03.
        Assert.Equal({"Window00=Main Panel", "Window01=XGauge", "Window02=Radio Stack", "Window03=GPS"}, p.Skip(1).Take(4).ToArray)
        Dim w As Integer = Array.IndexOf(p, "[Window01]")
        Assert.Equal("gauge00=XGauge!WeatherMap,0,0,240,193", p(w + 6))
        ' The section bodies must move with their titles. +2 works because ident is the second
        ' line after the header in these sections, following size_mm.
        Assert.Equal("ident=RADIO_STACK_PANEL", p(Array.IndexOf(p, "[Window02]") + 2))
        Assert.Equal("ident=GPS_PANEL", p(Array.IndexOf(p, "[Window03]") + 2))
    End Sub

    <Fact>
    Public Sub XGaugeWizard_Uninstall_RestoresEachPanelFromBackup()
        Dim sim As String = MakeSim({"C172", "B737"})
        Dim before() As String = PanelOf(sim, "C172")
        Walk("RadioButton1").Close()
        ' This check shows that the install really changed the file, so the equality checks after
        ' uninstall prove a restore.
        Assert.NotEqual(before, PanelOf(sim, "C172"))
        Dim f As Form = Walk("RadioButton3")
        Assert.Contains("uninstalled from all aircraft", f.Controls("txt_detail").Text)
        f.Close()
        Assert.Equal(before, PanelOf(sim, "C172"))
        Assert.Equal(before, PanelOf(sim, "B737"))
    End Sub

    <Fact>
    Public Sub XGaugeWizard_AccessCheck_ReportsMissingDefaultAircraftPanel()
        ' Only B737 is created, so the default aircraft panel that the access check needs is
        ' missing.
        Dim sim As String = MakeSim({"B737"})
        Dim f As Form = Walk(Nothing, steps:=2)
        Assert.Equal("Error", f.Controls("txt_Title").Text)
        Assert.StartsWith("Problem checking for access rights to FSX aircraft folders.", f.Controls("txt_detail").Text)
        Assert.Equal("Finish", f.Controls("Button1").Text)
        f.Close()
        ' After the error, nothing is copied into Gauges.
        Assert.False(File.Exists(Path.Combine(sim, "Gauges", "xgauge.DLL")))
    End Sub
End Class
