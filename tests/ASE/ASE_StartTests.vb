Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports ASE
Imports WorldData

''' <summary>
''' The start behind the licence check: the steps ASA_Engine's constructor takes once the licence
''' passes, then New_Part_2 as the splash calls it. No key is made; the check itself is not passed.
''' </summary>
Public Class ASEStartTests
    Private Shared Function Shared_(ByVal t As Type, ByVal name As String) As Object
        Dim f As FieldInfo = t.GetField(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return f.GetValue(Nothing)
    End Function

    Private Shared Sub Call_(ByVal t As Type, ByVal name As String)
        t.GetMethod(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
    End Sub

    <Fact>
    Public Sub ASE_Start_BehindLicence_BuildsMainScreenAndLoadsStations()
        ProgramFolder.Prepare()
        Dim sim As String = Path.Combine(Path.GetTempPath(), "ase_sim_" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(sim & "Weather")
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE")
            k.SetValue("FSXPath", sim)
            k.SetValue("FSXAppDataPath", sim)
            k.SetValue("FSXMyDocsPath", sim)
        End Using
        ASA_Data.currDPIValue = 96
        ASA_Data.autoScaleSize = 1
        ASA_Paths.LoadASAPathInfo()
        Dim appData As String = CStr(Shared_(GetType(ASA_Data), "ASAAppData"))
        For Each d As String In {"StationsBackup", "StationsEdits"}
            If Directory.Exists(appData & "/" & d) Then Directory.Delete(appData & "/" & d, True)
        Next
        File.WriteAllLines(appData & "/ASE.cfg", {"[ASE Settings]", "fsVersion=FSX", "ChooseFSVersionatStartup=False", "CurrOptionsFile=FSXOptions"})

        ' ASA_Engine.New after DraroFen_License.Verify has passed.
        Call_(GetType(ASA_Paths), "PopFSVersion")
        Call_(GetType(ASA_Paths), "PopCurrOptionsFileName")
        Call_(GetType(ASA_Paths), "PopFSPaths")
        ASA_Data.ASAOptions = New ASA_Options(appData & "\Options\", appData & "\ASE.cfg")
        Call_(GetType(ASA_Paths), "RestoreWxMappingFile")
        Assert.True(File.Exists(sim & "Weather/wxmapping.bin"))
        ASA_Data.mMainUI = New Main_UI
        ' Init_Thread's loads.
        ASA_Paths.CheckDatFiles()
        ASA_FilesClass.GetFSStationMappingFile(appData, "")
        CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(ASA_Engine)), ASA_Engine).Load_Internal_Stations()
        ASA_Data.mMainUI.InitComplete = True
        GetType(ASA_Data).GetField("mSplash", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, New ASASplash)
        Try
            ASA_Engine.New_Part_2()
            Assert.True(ASA_Data.mMainUI.Visible)
            Assert.True(ASA_Data.mMain IsNot Nothing AndAlso ASA_Data.mMainUI.Controls.Contains(ASA_Data.mMain))
            Assert.True(ASA_Data.mOptions IsNot Nothing)
            ' The mapping file's stations, the download stations, airports and navaids.
            Assert.Equal("KSEA", Station.StationLookup("KSEA", False).ICAOID)
            Assert.Equal("KOLM", Station.StationLookup("KOLM", False).ICAOID)
            Assert.Equal("EGLC", Station.AirportLookup("EGLC").ICAOID)
            Assert.Equal(116.8F, Station.VORLookup("SEA").Freq)
            Assert.True(File.Exists(appData & "/StationsBackup/FSX/wxmapping.bin"))
        Finally
            ASA_Data.ForceShutDown = True
            ASA_Data.mMainUI.Hide()
        End Try
    End Sub
End Class
