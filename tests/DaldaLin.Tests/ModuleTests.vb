Imports Microsoft.Win32
Imports Xunit

Public Class ModuleTests

    <Fact>
    Public Sub KeyValuesReadBackAsStored()
        ' A DWORD with zero bytes in it, under the machine root, which a 64-bit process redirects.
        Wizard.SetValue(Wizard.Registration, "Counter", 256)
        Assert.Equal("&h00000100", DaldaLin.GetKeyValue(DaldaLin.HKEY_LOCAL_MACHINE, "SOFTWARE\CylaTia\CylaTia\Registration", "Counter"))

        ' The current user's root, which UpdateKey does not redirect.
        Assert.True(DaldaLin.UpdateKey(DaldaLin.HKEY_CURRENT_USER, "SOFTWARE\CylaTia\CylaTia", "Name", "abc", DaldaLin.REG_SZ))
        Registry.CurrentUser.OpenSubKey("SOFTWARE\CylaTia\CylaTia").Flush()
        Assert.Equal("abc", DaldaLin.GetKeyValue(DaldaLin.HKEY_CURRENT_USER, "SOFTWARE\CylaTia\CylaTia", "Name"))
    End Sub

    <Fact>
    Public Sub NoLeadingZerosForAValueAlreadyWide()
        Assert.Equal("000", DaldaLin.LeadingZeros(5, 2))
        Assert.Equal("", DaldaLin.LeadingZeros(2, 5))
    End Sub

End Class
