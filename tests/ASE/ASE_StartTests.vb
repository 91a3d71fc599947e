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
    <Fact>
    Public Sub ASE_Start_BehindLicence_BuildsMainScreenAndLoadsStations()
        Dim appData As String = ASEStart.BehindLicence()
        Assert.True(File.Exists(ASEStart.SimFolder & "Weather/wxmapping.bin"))
        ASA_Data.mMainUI = New Main_UI
        ASA_Data.mMainUI.InitComplete = True
        GetType(ASA_Data).GetField("mSplash", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, New ASASplash)
        ' A program folder with the map images but without the start-up sound: the start asks
        ' ASA_Audio for the sound, which logs it missing.
        Dim appPath As FieldInfo = GetType(ASA_Data).GetField("ASAAppPath", BindingFlags.Static Or BindingFlags.NonPublic)
        FileIO.FileSystem.CopyDirectory(ProgramFolder.Prepare() & "/Images", ASEStart.SimFolder & "Images")
        Try
            appPath.SetValue(Nothing, ASEStart.SimFolder)
            ASA_Engine.New_Part_2()
            appPath.SetValue(Nothing, ProgramFolder.Prepare())
            Assert.Contains("Voice\startup.wav could not be found", File.ReadAllText(appData & "/ASE_Log.txt"))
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
