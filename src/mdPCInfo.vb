' Queries WMI classes through System.Management and writes what it finds to the given file through
' InfoOut, one encrypted line per item. Each call first writes a header line with the class name
' between ten dashes. It then writes one block for each instance that GetInstances returns.
Imports System.Management

Module mdPCInfo

    ' 指定クラスの指定プロパティを出力する
    Public Sub GetInfo(sClassName As String, lstProperty As List(Of String), sFileName As String)
        If sClassName = "" Then Exit Sub
        InfoOut(New String("-"c, 10) & sClassName & New String("-"c, 10), sFileName)
        Dim mc As New ManagementClass(sClassName)
        Dim mo As ManagementObject
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        Dim oProp As Object
        For Each mo In moc
            For i As Integer = 0 To lstProperty.Count - 1
                oProp = lstProperty(i)
                ' Each line is the property name, a tab and the value, and a null value becomes an
                ' empty string through Convert.ToString.
                InfoOut(oProp & vbTab & Convert.ToString(mo(oProp)), sFileName)
            Next
            mo.Dispose()
        Next
        moc.Dispose()
        mc.Dispose()
    End Sub

    ' ネットワークアダプタ情報を出力する
    Public Sub GetInfoNetwork(sClassName As String, sFileName As String)
        If sClassName = "" Then Exit Sub
        InfoOut(New String("-"c, 10) & sClassName & New String("-"c, 10), sFileName)
        Dim mc As New ManagementClass(sClassName)
        Dim mo As ManagementObject
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        Dim sIP As String
        For Each mo In moc
            InfoOut(CStr(mo("Caption")), sFileName)
            ' Only adapters with IP enabled get MAC and address lines. An adapter can hold several
            ' addresses, and each one is written on its own line.
            If DirectCast(mo("IPEnabled"), Boolean) Then
                InfoOut("Enabled", sFileName)
                InfoOut("MAC アドレス = " + mo("MacAddress"), sFileName)
                For Each sIP In CType(mo("IPAddress"), String())
                    InfoOut("IP アドレス = " & sIP, sFileName)
                Next
            Else
                InfoOut("Disabled", sFileName)
            End If
            mo.Dispose()
        Next
        moc.Dispose()
        mc.Dispose()
    End Sub

End Module
