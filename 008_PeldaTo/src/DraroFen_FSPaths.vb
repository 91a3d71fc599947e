Imports Microsoft.Win32
Imports System.IO
Imports DraroFenSimControls
Imports System.Reflection
''' <summary>
''' Classes for locating and gathering path info
''' </summary>
Public Class DraroFen_FSPaths

    ''' <summary>
    ''' Reads the config file to see whether the user wants to choose the FS version
    ''' </summary>
    ''' <returns>True if the option is set to TRUE</returns>
    ''' <remarks></remarks>
    Public Shared Function getChooseFSVersionOption(ByVal configpath As String, ByVal section As String, ByVal key As String) As Boolean
        ' A missing file, section or key gives Nothing and so False; UCase makes the check
        ' case-insensitive, so "true" also counts.
        Dim chooseOption As String = DraroFen_INIFile.ReadIni(configpath, section, key)

        If chooseOption IsNot Nothing Then
            If UCase(chooseOption) = "TRUE" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads windows registry for existing setup path settings for FS9 & FSX
    ''' </summary>
    ''' <param name="autoScaleSize">Current ratio to scale font size to(changes with display resolutions) - See autoscale font on DrarofenSimControl</param>
    ''' <returns>Selected FS version</returns>
    ''' <remarks></remarks>
    Public Shared Function getFSVersion(ByVal configPath As String, ByVal section As String, ByVal key As String, ByVal autoScaleSize As Single, Optional ByVal ManualSelect As Boolean = False) As String
        Dim ListBoxData() As String = Nothing
        Dim arrCount As Integer

        Dim FSVersion As String = Nothing

        ' With ManualSelect the saved choice is skipped, so detection and the dialog below always
        ' run.
        If Not ManualSelect Then
            FSVersion = DraroFen_INIFile.ReadIni(configPath, section, key) 'check file to see if an FS choice is defined
        End If

        'need to validate whether these version are installed in case user had previously run our XML file for ASE
        'check for prodcts that can report their current details from the registry
        Dim fsx As Boolean
        Dim fs9 As Boolean

        ' A saved version is returned as it is, without checking that it is installed.
        If (FSVersion Is Nothing Or FSVersion = "") Then
            ' Tries the direct key first, then the Wow6432Node copy that 32-bit setups write on
            ' 64-bit Windows.
            Dim FSXPath As String = GetRegSetting(configPath, "SetupPath", "Software\\Microsoft\\Microsoft Games\\Flight Simulator\\10.0\\", Registry.LocalMachine)

            If FSXPath Is Nothing Then
                FSXPath = GetRegSetting(configPath, "SetupPath", "Software\\Wow6432Node\\Microsoft\\Microsoft Games\\Flight Simulator\\10.0\\", Registry.LocalMachine) 'Str2 From Registry Setting Value
            End If

            If FSXPath IsNot Nothing Then
                If Not FSXPath.EndsWith("\") Then
                    FSXPath = FSXPath & "\"
                End If

                ' A registry entry alone does not count; fsx.exe must exist in that folder.
                If File.Exists(FSXPath + "fsx.exe") Then
                    fsx = True
                End If
            End If

            ' FS9 keeps its folder in the "EXE Path" value, not "SetupPath".
            Dim FS9Path As String = GetRegSetting(configPath, "EXE Path", "Software\\Microsoft\\Microsoft Games\\Flight Simulator\\9.0\\", Registry.LocalMachine)
            If FS9Path Is Nothing Then
                FS9Path = GetRegSetting(configPath, "EXE Path", "Software\\Wow6432Node\\Microsoft\\Microsoft Games\\Flight Simulator\\9.0\\", Registry.LocalMachine)
            End If

            If FS9Path IsNot Nothing Then
                If Not FS9Path.EndsWith("\") Then
                    FS9Path = FS9Path & "\"
                End If

                If File.Exists(FS9Path + "fs9.exe") Then
                    fs9 = True
                End If
            End If

            ' Manual selection lists both versions whether or not they are installed.
            If (ManualSelect) Then 'For manual selection always let the user choose
                fsx = True
                fs9 = True
            End If

            ' FSX is always listed before FS9; arrCount ends as the number of entries.
            If fsx Then
                ReDim Preserve ListBoxData(arrCount)
                ListBoxData(arrCount) = "FSX"

                arrCount += 1
            End If

            If fs9 Then
                ReDim Preserve ListBoxData(arrCount)
                ListBoxData(arrCount) = "FS9"

                arrCount += 1
            End If

            ' The dialog opens when both or neither are found. With neither, ListBoxData is still
            ' Nothing when passed to the combo, and the result is whatever the dialog's FsVersion
            ' holds.
            If arrCount > 1 Or arrCount = 0 Then 'more than 1 or not defined - go with what the user choose
                Dim frmVersion As New DraroFen_Util_FSVersion(autoScaleSize)
                frmVersion.PopFSVersionCombo(ListBoxData)
                frmVersion.ShowDialog()

                FSVersion = frmVersion.FsVersion

                If frmVersion IsNot Nothing Then
                    frmVersion = Nothing
                End If

            Else
                ' Exactly one version was found, so it is chosen without asking.
                If fsx Then
                    FSVersion = "FSX"
                ElseIf fs9 Then
                    FSVersion = "FS9"
                End If
            End If 
        End If

        Return FSVersion
    End Function

    ''' <summary>
    ''' Reads windows registry for existing setup path setting for FSX
    ''' </summary>
    ''' <returns>Full FS Setup Path</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFSXPathFromRegistry(ByVal configPath As String, ByVal logFileName As String) As String
        ' Reads the FSXPath value under HKEY_CURRENT_USER rather than the simulator's own key;
        ' Nothing when it is absent.
        Dim FSXPath As String = GetRegSetting(configPath, "FSXPath", "Software\\DraroFen\\ASE\\", Registry.CurrentUser)
        If FSXPath Is Nothing Then
            FSXPath = GetRegSetting(configPath, "FSXPath", "Software\\DraroFen\\ASE\\", Registry.CurrentUser)
        End If

        ' Any non-Nothing result ends in a backslash, so callers can append file names directly.
        If FSXPath IsNot Nothing Then
            If Not FSXPath.EndsWith("\") Then
                FSXPath = FSXPath & "\"
            End If
        End If

        Return FSXPath
    End Function

    ''' <summary>
    ''' Read FSX Setting Path from the registry
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function LoadFSXPathInfo(ByVal configPath As String, ByVal logFileName As String) As String
        Dim FSXPath As String = GetRegSetting(configPath, "SetupPath", "Software\\Microsoft\\Microsoft Games\\Flight Simulator\\10.0\\", Registry.LocalMachine)

        If FSXPath Is Nothing Then
            FSXPath = GetRegSetting(configPath, "SetupPath", "Software\\Wow6432Node\\Microsoft\\Microsoft Games\\Flight Simulator\\10.0\\", Registry.LocalMachine)
        End If

        If FSXPath IsNot Nothing Then
            If Not FSXPath.EndsWith("\") Then
                FSXPath = FSXPath & "\"
            End If
        End If

        ' This check only decides which message is logged; the path is returned either way, so
        ' callers must check it themselves.
        If File.Exists(FSXPath + "fsx.exe") Then
            DraroFen_Logging.LogMessage(configPath, "FSX Regsitry Setting Valid - FSX Installation Found", logFileName)
        Else
            DraroFen_Logging.LogMessage(configPath, "FSX Registry Setting Path Is Invalid - User Navigate to Installation", logFileName)
        End If

        Return FSXPath
    End Function

    ''' <summary>
    ''' Reads windows registry for existing setup path setting for FS9
    ''' </summary>
    ''' <returns>Full FS Setup Path</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFS9PathFromRegistry(ByVal configPath As String, ByVal logFileName As String) As String
        Dim FS9Path As String = GetRegSetting(configPath, "FS9Path", "Software\\DraroFen\\ASE\\", Registry.CurrentUser)
        If FS9Path Is Nothing Then
            FS9Path = GetRegSetting(configPath, "FS9Path", "Software\\DraroFen\\ASE\\", Registry.CurrentUser)
        End If

        If FS9Path IsNot Nothing Then
            If Not FS9Path.EndsWith("\") Then
                FS9Path = FS9Path & "\"
            End If
        End If

        Return FS9Path
    End Function

    ''' <summary>
    ''' Read FS9 Setting Path from the registry
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function LoadFS9PathInfo(ByVal configPath As String, ByVal logFileName As String) As String
        Dim FS9Path As String = GetRegSetting(configPath, "EXE Path", "Software\\Microsoft\\Microsoft Games\\Flight Simulator\\9.0\\", Registry.LocalMachine)
        If FS9Path Is Nothing Then
            FS9Path = GetRegSetting(configPath, "EXE Path", "Software\\Wow6432Node\\Microsoft\\Microsoft Games\\Flight Simulator\\9.0\\", Registry.LocalMachine)
        End If

        If FS9Path IsNot Nothing Then
            If Not FS9Path.EndsWith("\") Then
                FS9Path = FS9Path & "\"
            End If
        End If

        If File.Exists(FS9Path + "fs9.exe") Then
            DraroFen_Logging.LogMessage(configPath, "FS9 Regsitry Setting Valid - FS9 Installation Found", logFileName)
        Else
            DraroFen_Logging.LogMessage(configPath, "FS9 Registry Setting Path Is Invalid - User Navigate to Installation", logFileName)
        End If

        Return FS9Path

    End Function

    Private Shared Function GetRegSetting(ByVal logPath As String, ByVal stringVal As String, ByVal keyVal As String, ByVal keyType As RegistryKey) As String
        Try
            ' Opened read-only; a missing key gives Nothing rather than an exception.
            Using key As RegistryKey = keyType.OpenSubKey(keyVal, False)
                If key IsNot Nothing Then
                    ' key is null if the path didn't exist
                    Dim regVal As String = key.GetValue(stringVal)
                    Return regVal
                Else
                    Return Nothing
                End If
            End Using
        Catch ex As Exception
            DraroFen_Logging.LogMessage(logPath, ex.Message, "error_log.txt")
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Formats a path by adding a trailing "\" if it is not present and trims duplications
    ''' </summary>
    Public Shared Function FormatPath(ByVal inpath As String) As String
        ' Nothing or a one-character input gives Nothing, e.g. "C" returns Nothing.
        If (inpath IsNot Nothing) AndAlso inpath.Length() > 1 Then
            If Not inpath.EndsWith("\") Then
                inpath = inpath + "\"
            End If

            ' Every double backslash collapses, e.g. "C:\\FS\\" becomes "C:\FS\", and a UNC path
            ' "\\server\share" becomes "\server\share\".
            If InStr(inpath, "\\") > 0 Then
                inpath = Replace(inpath, "\\", "\")
            End If
            Return inpath
        Else
            Return Nothing
        End If
    End Function
    Public Shared Function Verify_Assembly_Exists(ByVal assemblyname As String, ByVal assemblyversion As String, ByVal logPath As String, ByVal logname As String) As Boolean
        Try
            Dim gacpath As String = Get_GAC32_Path(logPath, logname)
            gacpath = gacpath + assemblyname


            ' Dir returns "" when nothing matches, so the assembly folder must exist before the
            ' version is looked for.
            If Dir(gacpath, FileAttribute.Directory) <> "" Then

                gacpath = gacpath + "\" + assemblyversion + "*"

                If Dir(gacpath, FileAttribute.Directory) <> "" Then
                    Return True
                End If
            End If

        Catch ex As Exception
            DraroFen_Logging.LogMessage(logPath, "Error during assembly verification (" + assemblyname + "): " + ex.Message, logname)
        End Try

        Return False
    End Function

    Public Shared Function Get_GAC32_Path(ByVal logPath As String, ByVal logname As String) As String
        Try
            'Get the Assembly (GAC32) path
            Dim str2 As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
            Dim gac32Path As String = Nothing
            ' Example: for "C:\Windows\system32" InStr gives 3, so the drive part is "C:\".
            gac32Path = str2.Substring(0, InStr(str2, "\"))

            str2 = str2.Substring(InStr(str2, "\"))

            ' The rest, "Windows\system32", yields "Windows\", giving
            ' "C:\Windows\assembly\GAC_32\"; only the first two path parts are kept.
            gac32Path = gac32Path + str2.Substring(0, InStr(str2, "\"))
            gac32Path = gac32Path + "assembly\GAC_32\"

            Return gac32Path
        Catch ex As Exception
            DraroFen_Logging.LogMessage(logPath, "Error during locating Global Assembly folder: " + ex.Message, logname)
        End Try

        ' Reached only after an exception.
        Return Nothing
    End Function

End Class
