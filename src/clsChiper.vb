Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Encrypts and decrypts single lines with Rijndael, using a key and IV derived from a password.
''' </summary>
Public Class clsChiper
    ' 共通鍵暗号方式で使用する共有キー（鍵）
    Public Const C_CIPHER_KEY As String = "<CIPHER_KEY_PLACEHOLDER>"

    ' キーと初期化ベクトル
    ' These are shared, so a call made with an empty key reuses the values derived by an earlier
    ' call.
    Private Shared key As Byte()
    Private Shared iv As Byte()
    ' パスワードから共通鍵を生成する
    Private Shared Sub GenerateKeyFromPassword(ByVal password As String, ByVal keySize As Integer, ByRef key As Byte(), ByVal blockSize As Integer, ByRef iv As Byte())
        ' saltは必ず8バイト以上。実際のアプリケーションでは要注意
        Dim salt As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        ' パスワードからキーと初期化ベクタを作り出す
        ' 計算に時間のかかるように、ループ回数を指定できる
        Dim derive As New Rfc2898DeriveBytes(password, salt)
        ' The same password and iteration count always give the same key and IV, so changing
        ' either makes existing files unreadable.
        derive.IterationCount = 1000
        ' 256 \ 8 = 32 key bytes, then the next 128 \ 8 = 16 bytes become the IV, so these two
        ' calls must stay in this order.
        key = derive.GetBytes(keySize \ 8)
        iv = derive.GetBytes(blockSize \ 8)
        derive.Dispose()
    End Sub
    ''' <summary> パスワードより文字列を暗号化します。  </summary>
    ''' <param name="sourceString"> 対象文字列を指定します。 </param>
    ''' <param name="sKey"> 文字列暗号化に使用するキー文字列を指定します。 </param>
    ''' <returns> 暗号された文字列。 </returns>
    ''' <remarks> </remarks>
    Public Shared Function EncryptString(sourceString As String, sKey As String) As String
        Dim Rijn As New RijndaelManaged()
        ' An empty sKey keeps the key and IV derived last.
        If sKey <> "" Then
            ' パスワードから共通鍵を生成する
            GenerateKeyFromPassword(sKey, Rijn.KeySize, key, Rijn.BlockSize, iv)
        End If
        ' 取り出したキーと初期化ベクタを設定する
        Rijn.Key = key
        Rijn.IV = iv

        ' 文字列をバイト型配列に変換する
        Dim strBytes As Byte() = Encoding.UTF8.GetBytes(sourceString)

        ' 暗号化する
        Dim encBytes As Byte()
        Dim encryptor As ICryptoTransform = Rijn.CreateEncryptor()
        ' With the default PKCS7 padding, output rounds up to whole 16-byte blocks, e.g. 20 bytes
        ' become 32, which is 44 Base64 characters.
        encBytes = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)
        encryptor.Dispose()
        Rijn.Dispose()

        ' バイト型配列を文字列に変換して返す
        Return Convert.ToBase64String(encBytes)
    End Function
    ''' <summary> パスワードより文字列を復号化します。  </summary>
    ''' <param name="sourceString"> 対象文字列を指定します。 </param>
    ''' <param name="sKey"> 文字列暗号化に使用するキー文字列を指定します。 </param>
    ''' <returns> 復号された文字列。失敗した場合は、空文字('')が返ります。 </returns>
    ''' <remarks> </remarks>
    Public Shared Function DecryptString(sourceString As String, sKey As String) As String
        Dim Result As String = ""

        Dim Rijn As New RijndaelManaged()
        If sKey <> "" Then
            ' パスワードから共通鍵を生成する
            GenerateKeyFromPassword(sKey, Rijn.KeySize, key, Rijn.BlockSize, iv)
        End If
        ' 取り出したキーと初期化ベクタを設定する
        Rijn.Key = key
        Rijn.IV = iv

        ' オブジェクトを生成
        Dim decryptor As ICryptoTransform = Nothing
        Try
            decryptor = Rijn.CreateDecryptor()
            ' Base64で変換されていたものをバイト型配列に
            Dim encBytes As Byte() = Convert.FromBase64String(sourceString)
            ' 復号化する
            Dim strBytes As Byte() = decryptor.TransformFinalBlock(encBytes, 0, encBytes.Length)

            ' バイト型配列を文字列に変換して返す
            Result = Encoding.UTF8.GetString(strBytes)
        Catch ex As Exception
            ' Any failure, such as bad Base64, a wrong key or bad padding, leaves Result empty.
            Exit Try
        Finally
            decryptor.Dispose()
            Rijn.Dispose()
        End Try
        Return Result
    End Function

End Class
