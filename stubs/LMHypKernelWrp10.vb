' Stand-in for the host editor's kernel (LMHypKernelWrp10), which is not rebuilt here. It keeps the
' site's Web folder, the page being edited, that page's objects and the undo list in memory.
Namespace LMHypKernelWrp10

    ''' <summary>An object on the page, owned by the plug-in DLL dllname.</summary>
    Public Class CLMObject
        Public Name As String
        Public dllname As String
        ''' <summary>The plug-in's .NET object behind this kernel object.</summary>
        Public ManagedObject As Object
    End Class

    Public Class CLMKernel
        Public WebPath As String
        Public UndoList As New List(Of CLMObject)
        Private m_page As String
        Private m_objects As New List(Of CLMObject)

        Public Sub New(ByVal webPath As String, ByVal currentPage As String)
            Me.WebPath = webPath
            m_page = currentPage
        End Sub

        ''' <summary>Puts an object on the current page.</summary>
        Public Function AddObject(ByVal name As String, ByVal dllname As String, _
                                  ByVal managedObject As Object) As CLMObject
            Dim o As New CLMObject()
            o.Name = name
            o.dllname = dllname
            o.ManagedObject = managedObject
            m_objects.Add(o)
            Return o
        End Function

        Public Function GetCurrentPageFilename() As String
            Return m_page
        End Function

        Public Sub GetListObjectName(ByRef names() As String)
            names = m_objects.Select(Function(o) o.Name).ToArray()
        End Sub

        Public Sub GetObjectFromName(ByVal name As String, ByRef obj As CLMObject)
            obj = m_objects.Find(Function(o) o.Name = name)
        End Sub

        ''' <summary>A page is exported to its name with ".html" in the Web folder; a URL stays as it is.</summary>
        Public Sub GetExportName(ByVal page As String, ByRef exportName As String)
            If page.Contains("://") Then
                exportName = page
            Else
                exportName = Path.Combine(WebPath, Path.GetFileNameWithoutExtension(page) & ".html")
            End If
        End Sub

        ''' <summary>The file's path relative to the Web folder, or the file as it is when it lies outside.</summary>
        Public Function FileToRelatifPathWeb(ByVal file As String) As String
            Dim web As String = WebPath.TrimEnd("/"c, "\"c) & Path.DirectorySeparatorChar
            If Not file.StartsWith(web) Then
                Return file
            End If
            Return file.Substring(web.Length).Replace("\", "/")
        End Function

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal flag As Boolean)
            UndoList.Add(obj)
        End Sub
    End Class

End Namespace
