Module mdCommon

    ' 情報を暗号化してファイルに追記する
    Public Sub InfoOut(sInfo As String, sFileName As String)
        ' Each item is encrypted separately, so the file holds one Base64 line per item and can be
        ' decrypted line by line. A line that can't be written raises an IOException.
        Dim sEnc As String = clsChiper.EncryptString(sInfo, clsChiper.C_CIPHER_KEY)
        If Not gf_TextFile_Save(sFileName, sEnc, True) Then
            Throw New System.IO.IOException(sFileName)
        End If
    End Sub

    ' テキストファイルに1行書き込む
    Public Function gf_TextFile_Save(sFileName As String, sWrite As String, bAppend As Boolean) As Boolean
        Dim enc As System.Text.Encoding
        Dim bRet As Boolean = False
        enc = System.Text.Encoding.UTF8
        Try
            ' The file is opened and closed for every line. With bAppend False the file would be
            ' overwritten instead.
            Dim sw As New System.IO.StreamWriter(sFileName, bAppend, enc)
            sw.WriteLine(sWrite)
            sw.Close()
        Catch ex As Exception
            Return bRet
        End Try
        bRet = True
        Return bRet
    End Function

    ' テキストファイルを行単位で読み込む
    Public Function gf_TextFile_Open(sFileName As String, ByRef lstRead As List(Of String)) As Boolean
        Dim bRet As Boolean = False
        Try
            ' A new list replaces the caller's, so earlier contents are never kept.
            lstRead = New List(Of String)
            lstRead.Clear()
            Dim sLine As String
            Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
            Dim sr As New System.IO.StreamReader(sFileName, enc)
            While sr.Peek() > 0
                sLine = sr.ReadLine()
                lstRead.Add(sLine)
            End While
            sr.Close()
        Catch ex As Exception
            Return bRet
        End Try
        bRet = True
        Return bRet
    End Function

End Module
