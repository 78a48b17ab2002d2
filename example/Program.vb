''' <summary>
''' Does the host editor's part for LMForm: makes a site whose contact page holds a form and its
''' fields, then opens the reception page generator on that form.
''' </summary>
Public Module Program

    <STAThread()> _
    Sub Main()
        Dim form As LMForm.OBJForm = Nothing
        Dim tab As LMForm.TabForm = Nothing
        Dim kernel As LMHypKernelWrp10.CLMKernel = MakeSite(form, tab)
        Console.WriteLine("Web folder: " & kernel.WebPath)

        Dim dlg As New LMForm.FormGenerator(kernel, form, tab)
        dlg.ShowDialog()

        Console.WriteLine("Form action: " & form.m_Action & " (" & form.m_actionType.ToString() & ")")
        Console.WriteLine("Tab action: " & tab.TextAction.Text & ", URL checked: " & tab.RadioURL.Checked)
    End Sub

    ''' <summary>
    ''' Makes a site in a temporary folder: a Web folder and the pages contact and thanks. The contact
    ''' page, being edited, holds the form Form1 with its fields, and one field of another form.
    ''' </summary>
    Public Function MakeSite(ByRef form As LMForm.OBJForm, ByRef tab As LMForm.TabForm) _
            As LMHypKernelWrp10.CLMKernel
        Dim site As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(site, "Web"))
        File.WriteAllText(Path.Combine(site, "contact.page"), "Contact")
        File.WriteAllText(Path.Combine(site, "thanks.page"), "Thanks")
        Dim kernel As New LMHypKernelWrp10.CLMKernel(Path.Combine(site, "Web"), _
                                                     Path.Combine(site, "contact.page"))

        form = New LMForm.OBJForm()
        form.ObjectName = "Form1"
        form.m_objectwrp = kernel.AddObject("Form1", "LMFORM.DLL", form)
        AddField(kernel, "name", OBJFField.EFormType.FM_TEXT, "Form1")
        AddField(kernel, "message", OBJFField.EFormType.FM_TEXT, "Form1")
        AddField(kernel, "attachment", OBJFField.EFormType.FM_FILE, "Form1")
        AddField(kernel, "captcha", OBJFField.EFormType.FM_CAPTCHA, "Form1").m_privatekey = "6LcExamplePrivateKey"
        AddField(kernel, "send", OBJFField.EFormType.FM_SUBMIT, "Form1")
        AddField(kernel, "newsletter", OBJFField.EFormType.FM_TEXT, "Form2")
        tab = New LMForm.TabForm()
        Return kernel
    End Function

    Private Function AddField(ByVal kernel As LMHypKernelWrp10.CLMKernel, ByVal variable As String, _
                              ByVal type As OBJFField.EFormType, ByVal owner As String) As OBJFField
        Dim f As New OBJFField()
        f.m_Variable = variable
        f.m_type = type
        f.m_OwnerForm = owner
        kernel.AddObject(variable, "LMFFIELD.DLL", f)
        Return f
    End Function

End Module
