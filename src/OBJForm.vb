''' <summary>
''' The form object of this plug-in: its name on the page, its kernel object and its action.
''' </summary>
Public Class OBJForm
    Public Enum EActionType
        RT_PHP
    End Enum

    Public ObjectName As String
    ''' <summary>The kernel's object of this form.</summary>
    Public m_objectwrp As LMHypKernelWrp10.CLMObject
    Public m_Action As String
    Public m_actionType As EActionType
End Class
