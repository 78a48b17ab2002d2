''' <summary>
''' Drives FormGenerator on the example's site. The dialogs that it opens are answered from a timer:
''' each answer types its text (if any) into the dialog's TextBox or editable ComboBox (a file
''' dialog's file name), then clicks its button.
''' </summary>
Public Class FormGeneratorTests
    Implements IDisposable
    ''' <summary>
    ''' MakeSite fills m_form and m_tab through its ByRef parameters, and the generator gets these
    ''' same instances, so the assertions see what the dialog wrote into them.
    ''' </summary>
    Private m_form As OBJForm
    Private m_tab As TabForm
    Private m_kernel As LMHypKernelWrp10.CLMKernel
    Private m_gen As FormGenerator

    ''' <summary>
    ''' Each test gets a new temporary site and a generator shown with Show, not ShowDialog, so
    ''' control returns here and the tests can set its controls and click its buttons.
    ''' </summary>
    Public Sub New()
        m_kernel = Example.Program.MakeSite(m_form, m_tab)
        m_gen = New FormGenerator(m_kernel, m_form, m_tab)
        m_gen.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_gen.Close()
    End Sub

    ''' <summary>
    ''' WebPath is the site's Web subfolder, so its parent is the folder that holds contact.page and
    ''' thanks.page.
    ''' </summary>
    Private ReadOnly Property Site As String
        Get
            Return Path.GetDirectoryName(m_kernel.WebPath)
        End Get
    End Property

    ''' <summary>
    ''' Searches only the generator's direct children by name; an absent name gives Nothing, and the
    ''' casts in the tests then fail.
    ''' </summary>
    Private Function Ctl(ByVal name As String) As Control
        Return m_gen.Controls(name)
    End Function

    ''' <summary>
    ''' Depth-first search of the whole control tree: a parent is tested before its children, and
    ''' the first match in Controls order wins.
    ''' </summary>
    Private Shared Function Find(ByVal parent As Control, ByVal match As Func(Of Control, Boolean)) As Control
        For Each c As Control In parent.Controls
            If match(c) Then Return c
            Dim inner As Control = Find(c, match)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the named control, answering each dialog that opens with (text, button).</summary>
    Private Sub ClickAnswering(ByVal name As String, ByVal ParamArray answers()() As String)
        ' Answers are used in order, one for each dialog as it opens.
        Dim pending As New Queue(Of String())(answers)
        ' Remembers the dialog already answered, so a form still open on a later tick is not
        ' answered twice.
        Dim last As Form = Nothing
        Dim fault As String = Nothing
        Dim ticks As Integer = 0
        Dim timer As New Timer()
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
            ' The ticks run on the UI thread inside the modal loop of PerformClick below; the
            ' newest open form is taken as the dialog awaiting an answer.
            Dim top As Form = Application.OpenForms(Application.OpenForms.Count - 1)
            ticks += 1
            ' After 100 ticks of 100 ms, about 10 s, the dialog on top is closed so PerformClick
            ' returns and the test fails instead of hanging.
            If ticks > 100 AndAlso top IsNot m_gen Then
                fault = "no answer after 10 s to " & top.GetType().Name
                top.Close()
                Return
            End If
            ' Waits while no dialog is up, while the answered one is still open, while a new one
            ' is not yet visible, or once all answers are used.
            If top Is m_gen OrElse top Is last OrElse Not top.Visible OrElse pending.Count = 0 Then Return
            last = top
            Dim answer() As String = pending.Dequeue()
            Dim button As Control = Find(top, Function(c) TypeOf c Is Button AndAlso c.Text = answer(1))
            If button Is Nothing Then
                fault = "no button " & answer(1) & " in " & top.GetType().Name
                top.Close()
                Return
            End If
            ' A Nothing text means the dialog is only clicked, as for a message box.
            If answer(0) IsNot Nothing Then
                Find(top, Function(c) TypeOf c Is TextBox OrElse _
                     TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = answer(0)
            End If
            CType(button, Button).PerformClick()
        End Sub
        timer.Start()
        ' Returns only after the click handler and every dialog it opened have closed.
        CType(Ctl(name), Button).PerformClick()
        timer.Stop()
        ' A recorded fault or a leftover answer both fail the test, so each expected dialog must
        ' have opened and been answered.
        Assert.Null(fault)
        Assert.Empty(pending)
    End Sub

    <Fact>
    Public Sub OpensWithCurrentPageAndResources()
        Assert.Equal(Path.Combine(Site, "contact.page"), Ctl("txtConfirmation").Text)
        Assert.Contains("PHP page", Ctl("Label6").Text)
        Assert.Equal(2, CType(Ctl("butUrlConfirmation"), Button).ImageList.Images.Count)
    End Sub

    <Fact>
    Public Sub PageButtonPicksFileFromPageFolderAndCancelKeepsIt()
        ClickAnswering("butConfirmPage", {"thanks.page", "Open"})
        Assert.Equal(Path.Combine(Site, "thanks.page"), Ctl("txtConfirmation").Text)
        ClickAnswering("butConfirmPage", {"contact.page", "Cancel"})
        Assert.Equal(Path.Combine(Site, "thanks.page"), Ctl("txtConfirmation").Text)
    End Sub

    <Fact>
    Public Sub UrlButtonTakesAnswerAndCancelKeepsIt()
        ClickAnswering("butUrlConfirmation", {"http://site.example/thanks.html", "OK"})
        Assert.Equal("http://site.example/thanks.html", Ctl("txtConfirmation").Text)
        ClickAnswering("butUrlConfirmation", {"http://other.example/", "Cancel"})
        Assert.Equal("http://site.example/thanks.html", Ctl("txtConfirmation").Text)
    End Sub

    <Fact>
    Public Sub GenerateWritesReceptionPageAndPointsFormAtIt()
        Ctl("txtConfirmation").Text = Path.Combine(Site, "thanks.page")
        Ctl("txtSubject").Text = "Question ""urgente"" d'un client"
        Ctl("txtErrorMsg").Text = "The ""words"" weren't right."
        ' A page object with no managed object behind it; generation must still finish with it
        ' present.
        m_kernel.AddObject("unresolved", "LMFFIELD.DLL", Nothing)
        Dim page As String = Path.Combine(m_kernel.WebPath, "forms", "contact.php")
        Directory.CreateDirectory(Path.GetDirectoryName(page))
        ClickAnswering("ButGenerate", {page, "Save"})

        Dim text As String = File.ReadAllText(page)
        Assert.StartsWith("<?php", text)
        Assert.Contains("recaptcha_check_answer (""6LcExamplePrivateKey"",", text)
        ' Traced from txtErrorMsg: each double quote becomes \" and the apostrophe \', so the
        ' message fits in the JavaScript string.
        Assert.Contains("alert('The \""words\"" weren\'t right.')", text)
        Assert.Contains("$strHeader  = ""From: contact@site.example\n"";", text)
        Assert.Contains("Content-Type: multipart/mixed; boundary=", text)
        ' The lines holding htmlspecialchars name the posted variables: only Form1's text fields,
        ' name and message, are expected, not the file, captcha, submit or Form2 fields.
        Dim posted = text.Split({vbCrLf}, StringSplitOptions.None).Where(Function(l) l.Contains("htmlspecialchars"))
        Assert.Equal({"name", "message"}, posted.Select(Function(l) l.Split(""""c)(1)))
        Assert.Contains("if($_FILES[""attachment""][""name""] != """")", text)
        Assert.Contains("mail(""contact@site.example"", ""Question \""urgente\"" d'un client"", null, $strHeader);", text)
        ' thanks.page is exported as Web/thanks.html, and the reception page lies in Web/forms, so
        ' the link climbs one folder.
        Assert.Contains("header(""Location: ../thanks.html"");", text)

        ' Web/forms/contact.php made relative to Web gives forms/contact.php, stored with a "./"
        ' prefix.
        Assert.Equal("./forms/contact.php", m_form.m_Action)
        Assert.Equal(OBJForm.EActionType.RT_PHP, m_form.m_actionType)
        Assert.Equal("./forms/contact.php", m_tab.TextAction.Text)
        Assert.True(m_tab.RadioURL.Checked)
        Assert.Equal({m_form.m_objectwrp}, m_kernel.UndoList)
    End Sub

    <Fact>
    Public Sub GenerateLeavesOutCaptchaOfAnotherForm()
        Dim captcha As LMHypKernelWrp10.CLMObject = Nothing
        m_kernel.GetObjectFromName("captcha", captcha)
        ' With the captcha owned by Form2, Form1 has no captcha field, so no reCAPTCHA check is
        ' written.
        CType(captcha.ManagedObject, LMFField.OBJFField).m_OwnerForm = "Form2"
        Dim page As String = Path.Combine(m_kernel.WebPath, "reception.php")
        ClickAnswering("ButGenerate", {page, "Save"})

        Dim text As String = File.ReadAllText(page)
        Assert.DoesNotContain("recaptcha", text)
        Assert.Contains("mail(""contact@site.example""", text)
    End Sub

    <Fact>
    Public Sub GenerateOutsideWebFolderWarnsAndCancelWritesNothing()
        Dim outside As String = Path.Combine(Site, "reception.php")
        ' Three dialogs are expected in order: the save dialog, a warning answered OK, then a
        ' prompt answered Cancel.
        ClickAnswering("ButGenerate", {outside, "Save"}, {Nothing, "OK"}, {Nothing, "Cancel"})

        Assert.False(File.Exists(outside))
        ' Cancelling leaves everything as it was: no file in Web, no action on the form or tab,
        ' nothing pushed for undo.
        Assert.Empty(Directory.GetFiles(m_kernel.WebPath))
        Assert.Null(m_form.m_Action)
        Assert.False(m_tab.RadioURL.Checked)
        Assert.Empty(m_kernel.UndoList)
    End Sub

End Class
