Public Class CollectTest

    ' The collect job: WMI instances from the stand-in's data file become encrypted lines, read
    ' back here as the decrypt job would.
    <Fact>
    Public Sub GetInfoWritesEachClassAsEncryptedLines()
        Dim sDataFile As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(sDataFile, {
            "[Win32_NetworkAdapterConfiguration]", "Caption=Ethernet", "IPEnabled=True",
            "MacAddress=00:1A:2B:3C:4D:5E", "IPAddress={192.0.2.25,fe80::1}",
            "[Win32_NetworkAdapterConfiguration]", "Caption=WAN Miniport", "IPEnabled=False",
            "[Win32_BaseBoard]", "Product=0J37VM", "Manufacturer=Dell Inc."})
        Environment.SetEnvironmentVariable("WMI_STANDIN_DATA", sDataFile)
        Dim sFileName As String = IO.Path.GetTempFileName()

        mdPCInfo.GetInfoNetwork("Win32_NetworkAdapterConfiguration", sFileName)
        mdPCInfo.GetInfo("Win32_BaseBoard", New List(Of String) From {"Manufacturer", "Product", "Version"}, sFileName)
        ' An empty class name writes nothing, not even a header.
        mdPCInfo.GetInfo("", New List(Of String) From {"Name"}, sFileName)

        Dim lstEnc As New List(Of String)
        mdCommon.gf_TextFile_Open(sFileName, lstEnc)
        Dim lstDec As New List(Of String)
        For Each sEnc As String In lstEnc
            Dim sDec As String = clsChiper.DecryptString(sEnc, clsChiper.C_CIPHER_KEY)
            Assert.NotEqual(sEnc, sDec)
            lstDec.Add(sDec)
        Next
        Assert.Equal({
            "----------Win32_NetworkAdapterConfiguration----------",
            "Ethernet", "Enabled", "MAC アドレス = 00:1A:2B:3C:4D:5E",
            "IP アドレス = 192.0.2.25", "IP アドレス = fe80::1",
            "WAN Miniport", "Disabled",
            "----------Win32_BaseBoard----------",
            "Manufacturer" & vbTab & "Dell Inc.", "Product" & vbTab & "0J37VM", "Version" & vbTab}, lstDec)
        ' A file that can't be written, here in a folder that doesn't exist, is an error.
        Dim sUnwritable As String = IO.Path.Combine(sFileName & "_missing", "PCInfo.dat")
        Assert.Throws(Of IO.IOException)(Sub() mdPCInfo.GetInfo("Win32_BaseBoard", New List(Of String) From {"Product"}, sUnwritable))
        IO.File.Delete(sDataFile)
        IO.File.Delete(sFileName)
    End Sub

End Class
