Imports System.IO
Imports Xunit
Imports NorroVia

''' <summary>
''' The licence check refuses; no test holds or makes a key that passes it for any product.
''' The refusals are shaped by hand from the group rules of DraroFen_LicenseCheck.
''' </summary>
Public Class NorroViaTests
    Private Shared Function NewDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "norrovia_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Sub StoreKey(ByVal dir As String, ByVal key As String)
        File.WriteAllLines(Path.Combine(dir, "License.cfg"), {"[ASE License]", "Licensekey=" & key})
    End Sub

    <Fact>
    Public Sub NorroVia_Verify_RefusesEveryMalformedStoredKey()
        Dim dir As String = NewDir()
        ' No stored key at all.
        Assert.False(DraroFen_License.Verify(dir, "ASE", 1, False))
        Assert.Null(DraroFen_License.Licensekey)
        ' Empty, wrong length, no dashes, three groups, four groups of wrong sizes, and four
        ' groups each well-formed on its own (element 2, 1, 3, 4 rules) but in an order that is
        ' no product's.
        For Each bad As String In {"", "ABCFJK-1A3B57-24682Z-12000", "ABCFJK1A3B5724682Z120003XYZ",
                                   "ABCFJKABCFJKA-1A3B5724682Z1", "ABCFJKA-1A3B5-24682Z-120003",
                                   "ABCFJK-1A3B57-24682Z-120003"}
            StoreKey(dir, bad)
            Assert.False(DraroFen_License.Verify(dir, "ASE", 1, False), bad)
            Assert.Null(DraroFen_License.Licensekey)
        Next
    End Sub

    <Fact>
    Public Sub NorroVia_LicenseCheck_GroupRulesRefuseNearMisses()
        Dim lc As New DraroFen_LicenseCheck
        ' Each hand-made group meets its own rule only.
        Assert.True(lc.CheckElement1("1A3B57") And lc.CheckElement2("ABCFJK") And lc.CheckElement3("24682Z") And lc.CheckElement4("120003"))
        Assert.False(lc.CheckElement1("ABCFJK") Or lc.CheckElement1("120003") Or lc.CheckElement1("1A3B52"))  ' letters only, digits only, digit 2
        Assert.False(lc.CheckElement2("ABCDJK") Or lc.CheckElement2("ABCFJ"))                                 ' D not allowed, short
        Assert.False(lc.CheckElement3("246821") Or lc.CheckElement3("14682Z") Or lc.CheckElement3("24682X"))  ' ends in a digit, 1, X
        Assert.False(lc.CheckElement4("120004") Or lc.CheckElement4("550000") Or lc.CheckElement4("12000A"))  ' sum, sum over 9, letter
    End Sub

    <Fact>
    Public Sub NorroVia_Verify_DialogRefusalStoresNothing()
        ProgramFolder.Prepare()
        Dim dir As String = NewDir()
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If TypeOf f Is PeldaTo.HiFi_Util_Msg Then
                                       t.Stop()
                                       f.Controls.Find("txt_NewName", True)(0).Text = "ABCFJK-1A3B57-24682Z-120003"
                                       CType(f.Controls.Find("btn_OK", True)(0), Button).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Assert.False(DraroFen_License.Verify(dir, "ASE", 1, True))
        t.Dispose()
        Assert.Null(DraroFen_License.Licensekey)
        Assert.False(File.Exists(Path.Combine(dir, "License.cfg")))
    End Sub

    <Fact>
    Public Sub NorroVia_MachineCode_IsSixteenCharactersOrTheFallback()
        Dim dir As String = NewDir()
        Dim code As String = DraroFen_License.LC.Generate_MachineCode(dir)
        Assert.Equal(16, code.Length)
        Assert.Equal(16, DraroFen_License.LC.Generate_Machinecode_OLD().Length)
    End Sub
End Class
