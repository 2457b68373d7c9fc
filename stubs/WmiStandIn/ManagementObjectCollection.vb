' A stand-in for WMI: the instances that ManagementClass.GetInstances read from the data file.
Namespace Global.System.Management

    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable

        Private ReadOnly lstObject As New List(Of ManagementObject)

        Friend Sub Add(mo As ManagementObject)
            lstObject.Add(mo)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lstObject.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
