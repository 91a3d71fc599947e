Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports ASE

''' <summary>
''' The start steps that ASA_Engine's constructor takes once the licence has passed, for tests that
''' begin behind the licence check (no key is made): a simulator folder of the test's own, the
''' program's paths, a fresh ASE.cfg and default options, the weather mapping file and the station
''' data. Once a test host.
''' </summary>
Public Module ASEStart
    Public Const Flags As BindingFlags = BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Public SimFolder As String
    Private mAppData As String

    Public Function BehindLicence() As String
        If mAppData IsNot Nothing Then Return mAppData
        ProgramFolder.Prepare()
        SimFolder = Path.Combine(Path.GetTempPath(), "ase_sim_" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(SimFolder & "Weather")
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE")
            For Each v As String In {"FSXPath", "FSXAppDataPath", "FSXMyDocsPath"}
                k.SetValue(v, SimFolder)
            Next
        End Using
        ASA_Data.currDPIValue = 96
        ASA_Data.autoScaleSize = 1
        ASA_Paths.LoadASAPathInfo()
        Dim appData As String = CStr(GetType(ASA_Data).GetField("ASAAppData", Flags).GetValue(Nothing))
        For Each d As String In {"StationsBackup", "StationsEdits"}
            If Directory.Exists(appData & "/" & d) Then Directory.Delete(appData & "/" & d, True)
        Next
        File.WriteAllLines(appData & "/ASE.cfg", {"[ASE Settings]", "fsVersion=FSX", "ChooseFSVersionatStartup=False", "CurrOptionsFile=FSXOptions"})
        If File.Exists(appData & "/Options/FSXOptions.cfg") Then File.Delete(appData & "/Options/FSXOptions.cfg")
        For Each m As String In {"PopFSVersion", "PopCurrOptionsFileName", "PopFSPaths"}
            GetType(ASA_Paths).GetMethod(m, Flags).Invoke(Nothing, Nothing)
        Next
        ASA_Data.ASAOptions = New ASA_Options(appData & "\Options\", appData & "\ASE.cfg")
        GetType(ASA_Paths).GetMethod("RestoreWxMappingFile", Flags).Invoke(Nothing, Nothing)
        ' Init_Thread's loads.
        ASA_Paths.CheckDatFiles()
        ASA_FilesClass.GetFSStationMappingFile(appData, "")
        CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(ASA_Engine)), ASA_Engine).Load_Internal_Stations()
        mAppData = appData
        Return appData
    End Function
End Module
