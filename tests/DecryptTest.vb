''' <summary>
''' Tests the decrypt job's round trip: InfoOut writes each line encrypted, gf_TextFile_Open reads
''' the lines back, and DecryptString with C_CIPHER_KEY restores the text. A second test checks that
''' failed decryption returns an empty string rather than throwing.
''' </summary>
Public Class DecryptTest

    ' The decrypt job: lines written with InfoOut are read back and decrypted line by line.
    <Fact>
    Public Sub InfoOutLinesDecryptToTheOriginalText()
        Dim sFileName As String = IO.Path.GetTempFileName()
        Dim lstPlain As New List(Of String) From {"----------Win32_Processor----------", "MAC アドレス = 00:1A:2B:3C:4D:5E"}
        For Each sPlain As String In lstPlain
            mdCommon.InfoOut(sPlain, sFileName)
        Next
        Dim lstEnc As New List(Of String)
        mdCommon.gf_TextFile_Open(sFileName, lstEnc)
        ' Equal counts show that each InfoOut call appended exactly one line for these inputs.
        Assert.Equal(lstPlain.Count, lstEnc.Count)
        For i As Integer = 0 To lstEnc.Count - 1
            Assert.NotEqual(lstPlain(i), lstEnc(i))
            Assert.Equal(lstPlain(i), clsChiper.DecryptString(lstEnc(i), clsChiper.C_CIPHER_KEY))
        Next
        IO.File.Delete(sFileName)
    End Sub

    <Fact>
    Public Sub BadBase64OrAnotherKeyDecryptsToEmpty()
        Assert.Equal("", clsChiper.DecryptString("not Base64!", clsChiper.C_CIPHER_KEY))
        ' Text encrypted under a different key fails to decrypt with C_CIPHER_KEY, just like
        ' malformed Base64.
        Dim sEnc As String = clsChiper.EncryptString("PC-SAMPLE01", "another key")
        Assert.Equal("", clsChiper.DecryptString(sEnc, clsChiper.C_CIPHER_KEY))
    End Sub

End Class
