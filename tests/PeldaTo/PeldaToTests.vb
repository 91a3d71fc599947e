Imports System.IO
Imports Microsoft.Win32
Imports Xunit
Imports PeldaTo

''' <summary>
''' Tests for the shared helpers: INI files, logging, simulator paths, the message and version
''' dialogs, and the string and number helpers. Each file-touching test works in a folder of its own
''' from NewDir.
''' </summary>
Public Class PeldaToTests
    Private Shared Function NewDir() As String
        ' The GUID in "N" format is 32 hex digits with no dashes, so each call gets a folder no
        ' other test uses; the folders are left behind afterwards.
        Dim d As String = Path.Combine(Path.GetTempPath(), "peldato_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Clicks a dialog's button by name once the dialog is shown, so ShowDialog returns.</summary>
    Friend Shared Sub AnswerWhenShown(ByVal f As Form, ByVal buttonName As String, Optional ByVal text As String = Nothing)
        ' ShowDialog blocks the calling thread in the dialog's own message loop, so the answer is
        ' given from the dialog's Shown event and a timer whose ticks run inside that loop. The
        ' click then makes ShowDialog return.
        AddHandler f.Shown, Sub()
                                ' A fresh 50 ms timer each showing lets other Shown handlers, such
                                ' as ones that set a combo selection, run before the button is
                                ' pressed.
                                Dim t As New Timer With {.Interval = 50}
                                AddHandler t.Tick, Sub()
                                                       ' Stopped first so the tick acts only once and never
                                                       ' clicks a dialog that has already closed.
                                                       t.Stop()
                                                       ' Find searches child controls recursively and (0)
                                                       ' takes the first match. It throws if the dialog has
                                                       ' no control by that name.
                                                       If text IsNot Nothing Then f.Controls.Find("txt_NewName", True)(0).Text = text
                                                       CType(f.Controls.Find(buttonName, True)(0), Button).PerformClick()
                                                   End Sub
                                t.Start()
                            End Sub
    End Sub

    <Fact>
    Public Sub PeldaTo_IniFile_WritesAppendsAndReadsKeysBySection()
        Dim f As String = Path.Combine(NewDir(), "a.cfg")
        DraroFen_INIFile.WriteIni(f, {"[General]", "Name=One", "; note", "[Other]", "Name=Two"})
        DraroFen_INIFile.AppendIni(f, {"[Third]", "Key = Three "})
        ' Section "general" and key "NAME" still match what was written as "General" and "Name",
        ' so ReadIni compares these names regardless of case.
        Assert.Equal("One", DraroFen_INIFile.ReadIni(f, "general", "NAME"))
        Assert.Equal("Two", DraroFen_INIFile.ReadIni(f, "Other", "Name"))
        ' The Trim lets ReadIni return the value either with or without the trailing space written
        ' in "Key = Three ".
        Assert.Equal("Three", DraroFen_INIFile.ReadIni(f, "Third", "Key").Trim())
        Assert.Null(DraroFen_INIFile.ReadIni(f, "Third", "Missing"))
        ' "Key" exists only in [Third], so the lookup is confined to the named section. A missing
        ' file on the next line also yields Nothing rather than an exception.
        Assert.Null(DraroFen_INIFile.ReadIni(f, "General", "Key"))
        Assert.Null(DraroFen_INIFile.ReadIni(f & ".none", "General", "Name"))
        Assert.Equal("Other", DraroFen_INIFile.SearchIniForSectionName(f, "Other"))
        ' Unlike ReadIni, the section search is case-sensitive: "other" does not find [Other].
        Assert.Null(DraroFen_INIFile.SearchIniForSectionName(f, "other"))
    End Sub

    <Fact>
    Public Sub PeldaTo_Logging_WritesTimestampedLinesAndQueuesDisplayedOnes()
        Dim d As String = NewDir()
        ' The queue is shared state, so it is emptied before and after the test to keep other
        ' tests' messages out of the count.
        DraroFen_Logging.ClearMessageQueue()
        DraroFen_Logging.LogMessage(d, "to file only", "test_log.txt")
        DraroFen_Logging.LogMessage(d, "shown too", "test_log.txt", True)
        ' The assertions below show what the flags do. True puts a message on the display queue
        ' and a final False keeps it out of the file. So the file gets two lines and the queue
        ' gets two entries.
        DraroFen_Logging.LogMessage(d, "shown only", "test_log.txt", True, False)
        ' LogError writes to error_log.txt in the same folder, which is why test_log.txt still
        ' holds only two lines.
        DraroFen_Error_Logging.LogError(d, "went wrong", "Title")
        Dim lines() As String = File.ReadAllLines(Path.Combine(d, "test_log.txt"))
        Assert.Equal(2, lines.Length)
        ' Each logged line must have a colon and four digits just before " - " and the message.
        Assert.Matches(":\d{4} - to file only$", lines(0))
        Assert.EndsWith(" - shown too", lines(1))
        Assert.Equal(2, DraroFen_Logging.MsgQueue.Length)
        Assert.EndsWith(" - shown only", DraroFen_Logging.MsgQueue(1))
        Assert.EndsWith(" - went wrong", File.ReadAllText(Path.Combine(d, "error_log.txt")).Trim())
        DraroFen_Logging.ClearMessageQueue()
    End Sub

    <Fact>
    Public Sub PeldaTo_FSPaths_FindsSimulatorFoldersAndFormatsPaths()
        Dim d As String = NewDir()
        ' This writes the ASE key in the current user's registry hive and leaves it there.
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE")
            k.SetValue("FSXPath", d)
        End Using
        Assert.Equal(d & "\", DraroFen_FSPaths.GetFSXPathFromRegistry(d, "log.txt"))
        Dim cfg As String = Path.Combine(d, "ASE.cfg")
        DraroFen_INIFile.WriteIni(cfg, {"[Config]", "FSVersion=FS9", "ChooseFS=true"})
        Assert.Equal("FS9", DraroFen_FSPaths.getFSVersion(cfg, "Config", "FSVersion", 1))
        Assert.True(DraroFen_FSPaths.getChooseFSVersionOption(cfg, "Config", "ChooseFS"))
        Assert.False(DraroFen_FSPaths.getChooseFSVersionOption(cfg, "Config", "Missing"))
        ' The doubled backslash collapses to one and a trailing backslash is added. A one-letter
        ' input returns Nothing.
        Assert.Equal("C:\FS\", DraroFen_FSPaths.FormatPath("C:\\FS"))
        Assert.Null(DraroFen_FSPaths.FormatPath("C"))
    End Sub

    <Fact>
    Public Sub PeldaTo_MessageDialog_ReturnsTextInputAndSelection()
        ' This runs before any dialog is built, so the data files the dialog reads from
        ' Application.StartupPath are in place.
        ProgramFolder.Prepare()
        Dim dlg As New HiFi_Util_Msg(1) With {.Title = "Name", .Message = "Enter a name", .ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkCancel, .TextboxRequired = True}
        ' The text is typed with spaces around it; NewName comes back trimmed to "Alpha".
        AnswerWhenShown(dlg, "btn_OK", "  Alpha ")
        dlg.ShowDialog()
        Assert.Equal(HiFi_Util_Msg.eResult.OK, dlg.ButtonDialogResult)
        Assert.Equal("Alpha", dlg.NewName)

        Dim sel As New HiFi_Util_Msg(1) With {.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkCancel, .ComboRequired = True, .MessageIcon = HiFi_Util_Msg.eMessageIcon.msgQuestion}
        sel.PopulateCombo({"FSX", "FS9"})
        ' The selection is set in Shown and the click follows 50 ms later, so the chosen index is
        ' in place before Cancel is pressed.
        AddHandler sel.Shown, Sub() CType(sel.Controls.Find("cbo_selection", True)(0), ComboBox).SelectedIndex = 1
        AnswerWhenShown(sel, "btn_Cancel")
        sel.ShowDialog()
        Assert.Equal(HiFi_Util_Msg.eResult.Cancel, sel.ButtonDialogResult)
        Assert.True(sel.Canceled)
        ' Even after Cancel, SelectedItem still reports index 1 of {"FSX", "FS9"}.
        Assert.Equal("FS9", sel.SelectedItem)
    End Sub

    <Fact>
    Public Sub PeldaTo_VersionChooser_ReturnsTheChosenSimulator()
        Dim dlg As New DraroFen_Util_FSVersion(1)
        ' Filling the combo with Nothing must still give "FS9" at index 1.
        dlg.PopFSVersionCombo(Nothing)
        AddHandler dlg.Shown, Sub() CType(dlg.Controls.Find("cboFSVersion", True)(0), ComboBox).SelectedIndex = 1
        AnswerWhenShown(dlg, "btn_OK")
        dlg.ShowDialog()
        Assert.Equal("FS9", dlg.FsVersion)
    End Sub

    <Fact>
    Public Sub PeldaTo_StringHelpersAndDec2Bin()
        Assert.True(DraroFen_String_Methods.IsAlphaNumeric("KSEA12"))
        Assert.False(DraroFen_String_Methods.IsAlphaNumeric("K-SEA"))
        Assert.Equal("abc", DraroFen_String_Methods.removeBackslashes(DraroFen_String_Methods.removeForwardslashes("a/b\c")))
        Assert.Equal("key=value", DraroFen_String_Methods.RemoveKeyValueQuotes("key=""value"""))
        ' As asserted, removeQuotes turns the run of two spaces into a single tab.
        Assert.Equal("a" & ControlChars.Tab & "b", DraroFen_String_Methods.removeQuotes("a  b"))
        Assert.Equal("101", DraroFen_Math.Dec2Bin(5, False))
        ' With the flag set, the result shows both bases: 10 is 8+2, giving "1010".
        Assert.Equal("10(10) = 1010(2)", DraroFen_Math.Dec2Bin(10, True))
        Assert.Equal("1111111111", DraroFen_Math.Dec2Bin(1023, False))
    End Sub
End Class
