' Finds the install folder, the per-user application data folder and the documents folder for two
' simulator versions. Each one comes back as a path ending in a backslash, or as Nothing. The
' install properties read the machine registry, trying the normal key first and then the
' Wow6432Node key, and accept the folder only if weather\wxmapping.BIN exists under it. The data
' properties build a path under the user's special folders and test it for a file. When any lookup
' fails, they fall back to BrowseForNewFolder, which checks a saved per-user registry value and,
' only when browse is True, asks the user to pick a folder and saves the choice.
Imports System.IO
Imports Microsoft.Win32

Public Class FilesClass

    ''' <summary>
    ''' Says which folder is wanted. BrowseForNewFolder uses it to choose the prompt text and the
    ''' per-user registry value name.
    ''' </summary>
    Public Enum foldertype
        FSXFolder = 0
        FSXAppDataFolder = 1
        FSXMyDocsFolder = 2
        FS9Folder = 3
        FS9AppDataFolder = 4
        FS9MyDocsFolder = 5
    End Enum
    ''' <summary>
    ''' Returns a saved or user-chosen folder path ending in a backslash, or Nothing. The saved
    ''' registry value is checked first. Without a saved value and with browse False, no UI is shown
    ''' and Nothing is returned.
    ''' </summary>
    Public Shared Function BrowseForNewFolder(ByVal ftype As foldertype, ByVal AutoScaleSize As Single, Optional ByVal browse As Boolean = False)
        Dim desc As String = Nothing
        ' Used only in the message text. Each of the six cases assigns it.
        Dim extdesc As String
        Dim subkey As String = Nothing
        Dim keyname As String = Nothing
        Dim valstring As String = Nothing

        'Select the correct folder...
        Select Case ftype
            Case foldertype.FSXAppDataFolder
                desc = "APPLICATION DATA for FSX Location"
                extdesc = "your 'fsx' share"
                subkey = "Software\DraroFen\ASA"
                keyname = "FSXAppDataPath"

            Case foldertype.FSXFolder
                desc = "Flight Simulator X INSTALL Location"
                extdesc = "your 'Microsoft Flight Simulator X' share"
                subkey = "Software\DraroFen\ASA"
                keyname = "FSXPath"

            Case foldertype.FSXMyDocsFolder
                desc = "Flight Simulator X My Documents Location"
                extdesc = "your 'Flight Simulator X Files' share"
                ' With no subkey, the saved-value lookup is skipped for this folder type. This
                ' folder can then only come from the dialog, and only when browse is True.
                subkey = Nothing
                keyname = "FSXMyDocsPath"

            Case foldertype.FS9AppDataFolder
                desc = "APPLICATION DATA for FS9 Location"
                extdesc = "your 'fs9' share"
                subkey = "Software\DraroFen\ASA"
                keyname = "FS9AppDataPath"

            Case foldertype.FS9Folder
                desc = "Flight Simulator 9 INSTALL Location"
                extdesc = "your 'Microsoft Flight Simulator 9' share"
                subkey = "Software\DraroFen\ASA"
                keyname = "FS9Path"

            Case foldertype.FS9MyDocsFolder
                desc = "Flight Simulator 9 My Documents Location"
                extdesc = "your 'Flight Simulator Files' share"
                subkey = Nothing
                keyname = "FS9MyDocsPath"
        End Select

        'Read my registry value, if it exists...
        If subkey IsNot Nothing Then
            Dim key_name_key As RegistryKey = Nothing
            valstring = Nothing
            Try
                ' If the key does not exist, OpenSubKey gives Nothing and the GetValue call
                ' throws. The empty Catch swallows that and leaves valstring as Nothing.
                key_name_key = Registry.CurrentUser.OpenSubKey(subkey)
                valstring = key_name_key.GetValue(keyname)
            Catch ex As Exception
            Finally
                ' The Finally block closes the key whether the read worked or not.
                If key_name_key IsNot Nothing Then key_name_key.Close()
            End Try

            ' An empty saved value is treated the same as a missing one.
            If valstring IsNot Nothing AndAlso valstring <> "" Then
                'Make sure it's found...
                If valstring.EndsWith("\") = False Then
                    ' Example: a saved value of D:\Games\Sim becomes D:\Games\Sim\. Callers add
                    ' file names straight onto it.
                    valstring += "\"
                End If
                ' The saved path is returned without checking that the folder still exists.
                ' Callers such as the data-path properties do their own file check.
                Return valstring
            End If
        End If


        'Don't bother us any further
        If browse = False Then
            ' Lookups that pass browse as False stop here and never show UI.
            Return Nothing
        End If

        'If we get to this point, we haven't found a value in the registry
        'Prompt the User

        Dim m As New HiFi_Util_Msg(AutoScaleSize)
        m.StartPosition = FormStartPosition.CenterScreen
        ' For FSXFolder the message reads "...browse to your Flight Simulator X INSTALL Location
        ' in the next screen. This is usually your 'Microsoft Flight Simulator X' share."
        m.Message = "We were unable to locate required folders/files.  Please browse to your " & desc & " in the next screen.  This is usually " & extdesc & "."
        m.Title = desc & " Not Found!"
        m.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
        m.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
        m.ShowDialog()
        ' ShowDialog blocks until the user dismisses the message. The form is then closed and
        ' disposed before the folder dialog opens.
        m.Close()
        m.Dispose()

        ' The Using block disposes the dialog on each of the Return paths inside it.
        Using sibFolderBrowse As New FolderBrowserDialog
            sibFolderBrowse.ShowNewFolderButton = False
            sibFolderBrowse.Description = "Browse for your " & desc & "."

            If sibFolderBrowse.ShowDialog() = DialogResult.OK Then
                'Update the registry if we can...
                If sibFolderBrowse.SelectedPath IsNot Nothing Then
                    'Make sure it's found...
                    valstring = sibFolderBrowse.SelectedPath
                    If valstring.EndsWith("\") = False Then
                        valstring += "\"
                    End If

                    ' The key is opened writable. If it does not exist, OpenSubKey gives Nothing,
                    ' so nothing is saved but the chosen path is still returned.
                    Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\DraroFen\ASA", True)
                    If RegKey IsNot Nothing Then
                        ' Saving under keyname lets the registry lookup above return this path on
                        ' later calls without prompting, for folder types that have a subkey.
                        RegKey.SetValue(keyname, valstring, RegistryValueKind.String)
                        RegKey.Close()
                    End If
                    Return valstring
                Else
                    'bad value in the dialog box
                    Return Nothing
                End If
            Else
                'Cancelled by the User
                'Just Return nothing
                Return Nothing
            End If
        End Using


    End Function
    ''' <summary>
    ''' Resolves the install root from the SetupPath value under the 10.0 key. It only accepts a
    ''' folder that holds weather\wxmapping.BIN. Otherwise it defers to BrowseForNewFolder.
    ''' </summary>
    Public Shared ReadOnly Property GetFSXPath(ByVal AutoscaleSize As Single, Optional ByVal browse As Boolean = False) As String
        Get
            Try
                Dim SimRoot As String = Nothing
                Dim reg As RegistryKey

                Try
                    'Opens up my software key as a RegistryKey type
                    reg = Registry.LocalMachine.OpenSubKey("Software\Microsoft\microsoft games\flight simulator\10.0", False)
                    ' "NONE" is the default when the value is absent. When the key is absent,
                    ' SimRoot stays Nothing, and both cases lead to the Wow6432Node attempt.
                    If reg IsNot Nothing Then SimRoot = reg.GetValue("SetupPath", "NONE")
                    If reg IsNot Nothing Then reg.Close()
                Catch ex As Exception
                    SimRoot = "NONE"
                End Try

                If SimRoot = "NONE" Or SimRoot Is Nothing Then
                    'Missing Key Problem
                    Try
                        'Opens up my software key as a RegistryKey type
                        reg = Registry.LocalMachine.OpenSubKey("Software\Wow6432Node\Microsoft\microsoft games\flight simulator\10.0", False)
                        ' If the Wow6432Node key is also missing, reg is Nothing and this call
                        ' throws. The Catch turns that into "NONE".
                        SimRoot = reg.GetValue("SetupPath", "NONE")
                        reg.Close()
                    Catch ex As Exception
                        SimRoot = "NONE"
                    End Try
                    ' When both registry locations fail, the saved-value-or-browse path decides
                    ' the result.
                    If SimRoot = "NONE" Or SimRoot Is Nothing Then Return BrowseForNewFolder(foldertype.FSXFolder, AutoscaleSize, browse)
                End If

                'Make sure it's REALLY root...
                If SimRoot.EndsWith("\") = False Then SimRoot += "\"

                ' Dir returns an empty string when the file is absent. So a registry path whose
                ' folder lacks the weather file falls back to browsing.
                If Dir(SimRoot & "weather\wxmapping.BIN") = "" Then Return BrowseForNewFolder(foldertype.FSXFolder, AutoscaleSize, browse)

                Return SimRoot
            Catch ex As Exception
                ' Any other failure, such as a non-string registry value, also falls back to
                ' BrowseForNewFolder.
                Return BrowseForNewFolder(foldertype.FSXFolder, AutoscaleSize, browse)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the documents subfolder for the 10.0 simulator, or Nothing. When networkPath is
    ''' True, the path has to come from BrowseForNewFolder.
    ''' </summary>
    Public Shared ReadOnly Property GetFSXMyDocumentsPath(ByVal networkPath As Boolean, ByVal AutoscaleSize As Single, Optional ByVal browse As Boolean = False) As String
        Get
            Dim path As String = Nothing
            'Now determine the place to store the file...

            Try
                ' Skipping the local lookup leaves path as Nothing, which sends the next step to
                ' BrowseForNewFolder.
                If networkPath = False Then
                    'Find as local first...
                    path = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                End If

                If path Is Nothing Then
                    path = BrowseForNewFolder(foldertype.FSXMyDocsFolder, AutoscaleSize, browse)
                End If
            Catch ex As Exception
                Return Nothing
            End Try

            If path Is Nothing Then
                Return Nothing
            End If
            If path.EndsWith("\") = False Then path += "\"
            ' The subfolder name is added only to the local documents path. A browsed path is used
            ' as chosen.
            If networkPath = False Then path += "Flight Simulator X Files\"

            'Verify that the weather files exist where we think they are.
            If Dir(path) = "" Then
                ' Dir on a path ending in a backslash returns the first file in that folder. A
                ' missing or empty folder gives an empty string and so Nothing.
                Return Nothing
            End If

            Return path

        End Get
    End Property
    ''' <summary>
    ''' Returns the per-user application data folder for the 10.0 simulator, but only if
    ''' wxstationlist.BIN is in it.
    ''' </summary>
    Public Shared ReadOnly Property GetFSXPrivateDataPath(ByVal AutoscaleSize As Single, Optional ByVal browse As Boolean = False) As String
        Get
            Dim path As String = Nothing
            Try
                'Get current user's application data folder name
                path = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Catch ex As Exception
                Return BrowseForNewFolder(foldertype.FSXAppDataFolder, AutoscaleSize, browse)
            End Try

            'Now determine the place to store the file...
            If path.EndsWith("\") = False Then path += "\"
            ' Example: ...\AppData\Roaming becomes ...\AppData\Roaming\Microsoft\FSX\.
            path += "Microsoft\FSX\"
            'Local files not found...  test for network
            If Dir(path & "wxstationlist.BIN") = "" Then
                ' A saved or browsed path replaces the built one. This may be Nothing when browse
                ' is False.
                path = BrowseForNewFolder(foldertype.FSXAppDataFolder, AutoscaleSize, browse)
            End If
            If path Is Nothing Then
                Return Nothing
            End If
            If path.EndsWith("\") = False Then path += "\"

            ' The check runs again so that a saved or browsed folder also has to contain the file.
            ' Otherwise Nothing is returned even though a browsed choice may already be saved in
            ' the registry.
            If Dir(path & "wxstationlist.BIN") = "" Then
                'Local files not found...  If got to this point
                'Weather calculations not active
                Return Nothing
            End If

            Return path

        End Get
    End Property
    ''' <summary>
    ''' Works the same way as GetFSXPath, but uses the 9.0 key and its "EXE Path" value.
    ''' </summary>
    Public Shared ReadOnly Property GetFS9Path(ByVal AutoscaleSize As Single, Optional ByVal browse As Boolean = False) As String
        Get
            Try
                Dim SimRoot As String = Nothing
                Dim reg As RegistryKey

                Try
                    'Opens up my software key as a RegistryKey type
                    reg = Registry.LocalMachine.OpenSubKey("Software\Microsoft\microsoft games\flight simulator\9.0", False)
                    ' A missing value defaults to "NONE". A missing key leaves SimRoot as Nothing,
                    ' and both lead to the Wow6432Node attempt.
                    If reg IsNot Nothing Then SimRoot = reg.GetValue("EXE Path", "NONE")
                    If reg IsNot Nothing Then reg.Close()
                Catch ex As Exception
                    SimRoot = "NONE"
                End Try

                If SimRoot = "NONE" Or SimRoot Is Nothing Then
                    'Missing Key Problem
                    Try
                        'Opens up my software key as a RegistryKey type
                        reg = Registry.LocalMachine.OpenSubKey("Software\Wow6432Node\Microsoft\microsoft games\flight simulator\9.0", False)
                        SimRoot = reg.GetValue("EXE Path", "NONE")
                        reg.Close()
                    Catch ex As Exception
                        SimRoot = "NONE"
                    End Try
                    If SimRoot = "NONE" Or SimRoot Is Nothing Then Return BrowseForNewFolder(foldertype.FS9Folder, AutoscaleSize, browse)
                End If

                'Make sure it's REALLY root...
                If SimRoot.EndsWith("\") = False Then SimRoot += "\"

                ' The same weather-file check as the 10.0 root decides whether the registry path
                ' is kept.
                If Dir(SimRoot & "weather\wxmapping.BIN") = "" Then Return BrowseForNewFolder(foldertype.FS9Folder, AutoscaleSize, browse)

                Return SimRoot
            Catch ex As Exception
                Return BrowseForNewFolder(foldertype.FS9Folder, AutoscaleSize, browse)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Works the same way as GetFSXMyDocumentsPath, with the subfolder name used by the 9.0
    ''' simulator.
    ''' </summary>
    Public Shared ReadOnly Property GetFS9MyDocumentsPath(ByVal networkPath As Boolean, ByVal AutoscaleSize As Single, Optional ByVal browse As Boolean = False) As String
        Get
            Dim path As String = Nothing
            'Now determine the place to store the file...

            Try

                If networkPath = False Then
                    'Try local
                    path = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                End If

                If path Is Nothing Then
                    path = BrowseForNewFolder(foldertype.FS9MyDocsFolder, AutoscaleSize, browse)
                End If
            Catch ex As Exception
                Return Nothing
            End Try

            If path Is Nothing Then
                Return Nothing
            End If
            If path.EndsWith("\") = False Then path += "\"
            ' The subfolder is added only for the local documents path.
            If networkPath = False Then path += "Flight Simulator Files\"

            'Verify that the weather files exist where we think they are.
            If Dir(path) = "" Then
                ' A missing or empty folder gives an empty Dir result and so Nothing.
                Return Nothing
            End If

            Return path

        End Get
    End Property
    ''' <summary>
    ''' Works the same way as GetFSXPrivateDataPath, but under Microsoft\FS9 and using the
    ''' FS9AppDataFolder registry value.
    ''' </summary>
    Public Shared ReadOnly Property GetFS9PrivateDataPath(ByVal AutoscaleSize As Single, Optional ByVal browse As Boolean = False) As String
        Get
            Dim path As String = Nothing
            Try
                'Get current user's application data folder name
                path = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Catch ex As Exception
                Return BrowseForNewFolder(foldertype.FS9AppDataFolder, AutoscaleSize, browse)
            End Try

            If path.EndsWith("\") = False Then path += "\"
            ' Example: ...\AppData\Roaming becomes ...\AppData\Roaming\Microsoft\FS9\.
            path += "Microsoft\FS9\"
            If Dir(path & "wxstationlist.BIN") = "" Then
                path = BrowseForNewFolder(foldertype.FS9AppDataFolder, AutoscaleSize, browse)
            End If
            If path Is Nothing Then
                Return Nothing
            End If
            If path.EndsWith("\") = False Then path += "\"

            ' A browsed or saved folder without wxstationlist.BIN is rejected here too.
            If Dir(path & "wxstationlist.BIN") = "" Then
                'Local files not found...  If got to here, then
                'we're considered not active
                Return Nothing
            End If

            Return path

        End Get
    End Property

End Class
