''' <summary>
''' Drives a form with two actions: collecting machine details into an encrypted data file, and
''' turning such a file back into readable text. The collect button writes a network section and
''' then four WMI class sections to one timestamped file, with each line encrypted separately
''' through mdPCInfo and InfoOut. The decrypt button reads a chosen .dat file line by line, decrypts
''' each line with the same fixed key and writes the plain lines to a file beside it. The load
''' handler makes that button visible when the program is started with the /dec argument.
''' </summary>
Public Class frmMain

    Private Sub btnGetEnv_Click(sender As Object, e As EventArgs) Handles btnGetEnv.Click
        Dim sMsg As String
        sMsg = "処理を開始します。よろしいですか？"
        If MessageBox.Show(sMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim sFileName As String
        ' The name has no folder, so the file is created in the process's current directory. The
        ' timestamp has one-second resolution and every write appends, so two runs within the same
        ' second add to the same file.
        sFileName = "PCInfo_" & Format(Now, "yyyyMMddHHmmss") & ".dat"

        Dim lst As List(Of String)
        ' Only IOException is caught here, which InfoOut raises when a line can't be written.
        ' Other exceptions from the WMI queries are not caught by this handler. Sections written
        ' before a failure stay in the file.
        Try
            mdPCInfo.GetInfoNetwork("Win32_NetworkAdapterConfiguration", sFileName)
            ' One list is cleared and refilled for each class, and GetInfo reads it only during
            ' its own call.
            lst = New List(Of String)

            'Win32_Processor Class
            lst.Clear()
            lst.Add("Name")
            lst.Add("Description")
            lst.Add("ProcessorId")
            mdPCInfo.GetInfo("Win32_Processor", lst, sFileName)

            'Win32_OperatingSystem Class 
            lst.Clear()
            lst.Add("Caption")
            lst.Add("OSArchitecture")
            lst.Add("Version")
            lst.Add("BuildNumber")
            lst.Add("OSLanguage")
            lst.Add("CountryCode")
            lst.Add("Locale")
            lst.Add("CSName")
            lst.Add("SerialNumber")
            lst.Add("TotalVisibleMemorySize")
            mdPCInfo.GetInfo("Win32_OperatingSystem", lst, sFileName)

            'Win32_BaseBoard Class
            lst.Clear()
            lst.Add("Manufacturer")
            lst.Add("Product")
            lst.Add("Version")
            mdPCInfo.GetInfo("Win32_BaseBoard", lst, sFileName)

            'Win32_ComputerSystemProduct Class
            lst.Clear()
            lst.Add("Vendor")
            lst.Add("Name")
            lst.Add("UUID")
            mdPCInfo.GetInfo("Win32_ComputerSystemProduct", lst, sFileName)
        Catch ex As System.IO.IOException
            sMsg = "ファイルを作成できませんでした。" & vbCrLf & "[" & sFileName & "]"
            MessageBox.Show(sMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        sMsg = "処理を終了しました。"
        sMsg = sMsg & vbCrLf & "作成された以下のファイルを弊社サポートまでお送りください。" & vbCrLf & "[" & sFileName & "]"
        MessageBox.Show(sMsg, "処理終了", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub btnDecrypt_Click(sender As Object, e As EventArgs) Handles btnDecrypt.Click
        Dim lstEnc As List(Of String) = New List(Of String)
        Dim lstDec As List(Of String) = New List(Of String)

        Dim openFileDialog1 As New OpenFileDialog()
        Dim sFileName As String = ""
        openFileDialog1.Filter = "Data File|*.dat"
        openFileDialog1.Title = "ファイル選択"
        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sFileName = openFileDialog1.FileName
        End If
        ' A cancelled dialog leaves the name empty, so the handler ends here.
        If sFileName = "" Then Exit Sub
        ' The catch below is empty, so any other exception ends the job without a message.
        Try
            ' A file that can't be read ends the job silently. A line that fails to decrypt
            ' becomes an empty line in the output, because DecryptString returns an empty string
            ' on failure.
            If Not gf_TextFile_Open(sFileName, lstEnc) Then Exit Sub
            For i As Integer = 0 To lstEnc.Count - 1
                lstDec.Add(clsChiper.DecryptString(lstEnc(i), clsChiper.C_CIPHER_KEY))
            Next
            Dim sNewFile As String
            ' The output sits beside the input, e.g. a.dat becomes a_dec.dat. The first line replaces
            ' an earlier output, and a line that can't be written ends the job without a message.
            sNewFile = System.IO.Path.GetDirectoryName(sFileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(sFileName) & "_dec.dat"
            For i As Integer = 0 To lstDec.Count - 1
                If Not mdCommon.gf_TextFile_Save(sNewFile, lstDec(i), i > 0) Then Exit Sub
            Next

            Dim sMsg As String = "処理を終了しました。：" & sNewFile
            MessageBox.Show(sMsg, "処理終了", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        CommandLineProc()
    End Sub

    Private Sub CommandLineProc()
        Dim args() As String = Environment.GetCommandLineArgs()
        ' The first element is the program's own path, so a count of one means no arguments were
        ' given.
        If args.Count = 1 Then
            'パラメータがない場合はダミー実行ファイル名となる
        Else
            For i As Integer = 1 To args.Count - 1
                Dim sLine As String
                sLine = args(i)
                ' Matching is exact and case-sensitive, and any other argument is ignored.
                Select Case sLine
                    Case "/dec"
                        '復号化ボタンを該当し有効とする
                        btnDecrypt.Visible = True
                End Select


            Next

        End If
    End Sub
End Class
