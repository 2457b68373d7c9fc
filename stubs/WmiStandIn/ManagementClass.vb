' A stand-in for WMI: reads the instances of a class from the text file that the environment
' variable WMI_STANDIN_DATA names, instead of asking the WMI service.
Namespace Global.System.Management

    Public Class ManagementClass
        Implements IDisposable

        Private ReadOnly sClassName As String

        Public Sub New(path As String)
            sClassName = path
        End Sub

        ' The file is read afresh on every call. "[ClassName]" starts an instance and
        ' "Property=Value" sets one of its properties.
        Public Function GetInstances() As ManagementObjectCollection
            Dim moc As New ManagementObjectCollection()
            Dim mo As ManagementObject = Nothing
            For Each sLine As String In IO.File.ReadAllLines(Environment.GetEnvironmentVariable("WMI_STANDIN_DATA"))
                sLine = sLine.Trim()
                If sLine.StartsWith("[") AndAlso sLine.EndsWith("]") Then
                    mo = Nothing
                    If sLine.Substring(1, sLine.Length - 2) = sClassName Then
                        mo = New ManagementObject()
                        moc.Add(mo)
                    End If
                ElseIf mo IsNot Nothing AndAlso sLine.Contains("=") Then
                    Dim iPos As Integer = sLine.IndexOf("=")
                    mo.SetValue(sLine.Substring(0, iPos), ParseValue(sLine.Substring(iPos + 1)))
                End If
            Next
            Return moc
        End Function

        ' True and False give a Boolean, {a,b} gives a String(), anything else a String.
        Private Shared Function ParseValue(sValue As String) As Object
            If sValue = "True" OrElse sValue = "False" Then Return Boolean.Parse(sValue)
            If sValue.StartsWith("{") AndAlso sValue.EndsWith("}") Then
                Return sValue.Substring(1, sValue.Length - 2).Split(","c)
            End If
            Return sValue
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
