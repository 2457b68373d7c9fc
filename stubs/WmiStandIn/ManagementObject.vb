' A stand-in for WMI: one instance, with the properties that the data file lists for it.
Namespace Global.System.Management

    Public Class ManagementObject
        Implements IDisposable

        Private ReadOnly dicProperty As New Dictionary(Of String, Object)

        Friend Sub SetValue(propertyName As String, value As Object)
            dicProperty(propertyName) = value
        End Sub

        ' A property that the instance does not list reads as Nothing.
        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                Dim value As Object = Nothing
                dicProperty.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
