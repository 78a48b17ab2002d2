' Stand-in for the form-field plug-in (LMFField), which is not here: the members of its field object
' that LMForm reads.
Namespace LMFField

    Public Class OBJFField
        Public Enum EFormType
            FM_TEXT
            FM_FILE
            FM_CAPTCHA
            FM_SUBMIT
        End Enum

        Public m_type As EFormType
        ''' <summary>ObjectName of the form that holds this field.</summary>
        Public m_OwnerForm As String
        ''' <summary>The field's POST variable.</summary>
        Public m_Variable As String
        ''' <summary>The reCAPTCHA private key of a captcha field.</summary>
        Public m_privatekey As String
    End Class

End Namespace
