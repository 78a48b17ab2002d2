' Stand-in for the host's KernManage assembly: hands out the .NET object behind a kernel object.
Namespace KernManage

    Public Class CKernelManage
        Public Function GetManageObjectFromName(ByVal kernel As LMHypKernelWrp10.CLMKernel, _
                                                ByVal name As String) As Object
            Dim o As LMHypKernelWrp10.CLMObject = Nothing
            kernel.GetObjectFromName(name, o)
            If o Is Nothing Then
                Return Nothing
            End If
            Return o.ManagedObject
        End Function
    End Class

End Namespace
