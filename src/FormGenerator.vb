' Generates a PHP reception script for a form and then points the form's action at that script.
' The user picks a save location inside the Web folder, and the script is written there. The
' script optionally checks a captcha using the form's captcha field, builds a multipart MIME
' message in `$strHeader` with BuildBody, mails it, and redirects to the confirmation page. The
' confirmation page starts as the page being edited, and the two buttons wired in the constructor
' can replace it with a chosen file or a typed URL. Fields are found by walking the kernel's
' object list and keeping field objects whose owner is this form.
Imports LMFField
Public Class FormGenerator
    ''' <summary>
    ''' Supplies the Web folder, the object list, export names, relative paths and the undo stack.
    ''' </summary>
    Private m_kernel As LMHypKernelWrp10.CLMKernel
    ''' <summary>
    ''' Form whose action is rewritten once the script has been written.
    ''' </summary>
    Private m_form As OBJForm
    ''' <summary>
    ''' Tab whose action controls are updated to match the form's new action.
    ''' </summary>
    Private m_tabform As TabForm

    Public Sub New(ByVal kern As LMHypKernelWrp10.CLMKernel, _
                   ByVal form As OBJForm, ByVal tform As TabForm)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        m_kernel = kern
        m_form = form
        m_tabform = tform

        ' Defaults the confirmation page to the current page; this name is later passed to
        ' GetExportName.
        Me.txtConfirmation.Text = m_kernel.GetCurrentPageFilename()
        Me.txtErrorMsg.Text = "The CAPTCHA wasn't entered correctly. Try it again."
        ' These handlers are attached here rather than through Handles, so adding a Handles clause
        ' as well would make each click run twice.
        AddHandler butConfirmPage.Click, AddressOf butConfirmPage_Click
        AddHandler butUrlConfirmation.Click, AddressOf butUrlConfirmation_Click
    End Sub

    Private Sub ButGenerate_Click(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles ButGenerate.Click
        Dim dlg As New SaveFileDialog()
        dlg.Title = "Save the reception file as"
        dlg.InitialDirectory = m_kernel.WebPath
        dlg.RestoreDirectory = False
        dlg.CheckFileExists = False
        dlg.CheckPathExists = True
        dlg.ValidateNames = True
        dlg.FileName = "reception"
        dlg.DefaultExt = "php"
        dlg.Filter = "PHP file (*.php)|*.php"

        Dim res As DialogResult
        ' Shows the dialog again until the user picks a file under the Web folder or cancels,
        ' which writes nothing.
        While True
            res = dlg.ShowDialog(Me)
            If res = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' A case-insensitive substring test, so "C:\Site\Web\f\reception.php" passes for a
            ' WebPath of "c:\site\web".
            If dlg.FileName.ToUpper().Contains(m_kernel.WebPath.ToUpper()) Then
                Exit While
            Else
                MsgBox("The page must be under the Web folder if you want it to be accessible!")
            End If
        End While
        Dim receptionPath As String = m_kernel.FileToRelatifPathWeb(dlg.FileName)

        Dim fd As Integer
        fd = FreeFile()
        ' Output mode creates or truncates the file, and LockWrite keeps others from writing to it
        ' while it is open.
        FileOpen(fd, dlg.FileName, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
        Try
            Print(fd, "<?php" & vbCrLf)
            'Check if captcha use. If yes find the field captcha
            Dim ocaptcha As OBJFField = Nothing
            Dim LstObj() As String
            m_kernel.GetListObjectName(LstObj)
            Dim o As LMHypKernelWrp10.CLMObject
            For Each o_s As String In LstObj
                m_kernel.GetObjectFromName(o_s, o)
                ' Only objects from the field DLL are converted to OBJFField; all other objects
                ' are skipped.
                If o.dllname = "LMFFIELD.DLL" Then
                    Dim Manager As KernManage.CKernelManage = _
                            New KernManage.CKernelManage()
                    Dim f As OBJFField = CType( _
                                 Manager.GetManageObjectFromName(m_kernel, o_s), OBJFField)
                    If f IsNot Nothing Then
                        If f.m_type = OBJFField.EFormType.FM_CAPTCHA And _
                            f.m_OwnerForm = m_form.ObjectName Then
                            'ok == a captcha for form
                            ocaptcha = f
                            ' Only the first captcha field owned by this form is used.
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Without a captcha field, the script goes straight to building and sending the mail.
            If ocaptcha IsNot Nothing Then
                Print(fd, "    require_once('recaptchalib.php');" & vbCrLf)
                Print(fd, "    $resp = recaptcha_check_answer (""" & ocaptcha.m_privatekey & """," & vbCrLf)
                Print(fd, "                                    $_SERVER[""REMOTE_ADDR""]," & vbCrLf)
                Print(fd, "                                    $_POST[""recaptcha_challenge_field""]," & vbCrLf)
                Print(fd, "                                    $_POST[""recaptcha_response_field""]);" & vbCrLf)
                Print(fd, "    if (!$resp->is_valid) {" & vbCrLf)
                ' EscapeQuotes escapes single quotes for the JavaScript alert string inside the echoed
                ' markup, and double quotes for the PHP string.
                Print(fd, "        echo ""<script type='text/javascript'>alert('" + EscapeQuotes(Me.txtErrorMsg.Text) + "');window.history.back();</script>"";" & vbCrLf)
                Print(fd, "        exit;" & vbCrLf)
                Print(fd, "    }" & vbCrLf & vbCrLf)
            End If
            ' Each request gets its own boundary, which BuildBody's attachment parts reuse through
            ' `$strSid`.
            Print(fd, "    $strSid = md5(uniqid(time()));" & vbCrLf)
            Print(fd, "    $strHeader  = ""From: " & Me.txtEmail.Text & "\n"";" & vbCrLf)
            Print(fd, "    $strHeader .= ""MIME-Version: 1.0\n"";" & vbCrLf)
            Print(fd, "    $strHeader .= ""Content-Type: multipart/mixed; boundary=\"""" . $strSid . ""\""\n\n"";" & vbCrLf)
            Print(fd, "    $strHeader .= ""This is a multi-part message in MIME format.\n"";" & vbCrLf)
            Print(fd, "    $strHeader .= ""--"" . $strSid . ""\n"";" & vbCrLf)
            Print(fd, "    $strHeader .= ""Content-type: text/html; charset=utf-8\n"";" & vbCrLf)
            ' The blank line ends the part headers, so the field lines emitted by BuildBody become
            ' the HTML part's body.
            Print(fd, "    $strHeader .= ""Content-Transfer-Encoding: 7bit\n\n"";" & vbCrLf)

            Print(fd, BuildBody())

            ' The message argument is null, so the whole MIME message travels in $strHeader. Only the
            ' subject's double quotes are escaped, as it is a plain PHP string.
            Print(fd, "    mail(""" + Me.txtEmail.Text + """, """ + _
                  Me.txtSubject.Text.Replace("""", "\""") + """, null, $strHeader);" & vbCrLf)

            Dim coname As String
            ' The confirmation page name is mapped to its exported file name, then to a path relative
            ' to the Web folder for the Location header. Such a path (a URL stays as it is) goes up
            ' with "../" from each folder that holds the reception page under the Web folder.
            m_kernel.GetExportName(Me.txtConfirmation.Text, coname)
            Dim relpath As String = m_kernel.FileToRelatifPathWeb(coname)
            If relpath <> coname Then
                ' Example: for a receptionPath of "forms/reception.php", the split gives 2 pieces,
                ' so one "../" is prepended.
                relpath = String.Concat(Enumerable.Repeat("../", receptionPath.Split("/"c).Length - 1)) & relpath
            End If

            ' The redirect runs only after mail() has been called.
            Print(fd, "    header(""Location: " & relpath & """);" & vbCrLf)
            Print(fd, "    exit;" & vbCrLf)
            Print(fd, "?>" & vbCrLf)
        Finally
            ' Runs even if writing throws; the exception still propagates, so the editor launch
            ' and the form update below are skipped.
            FileClose(fd)
        End Try

        ' Opens the written script in the Windows text editor without waiting for it to close.
        System.Diagnostics.Process.Start("c:\windows\notepad.exe", dlg.FileName, _
                                         "", Nothing, "")

        ' Records an undo step before the action fields change, so undoing restores the previous
        ' action.
        m_kernel.PushUndoModifyObject(m_form.m_objectwrp, False)
        ' Example: "forms/reception.php" becomes "./forms/reception.php".
        m_form.m_Action = "./" & receptionPath
        m_form.m_actionType = OBJForm.EActionType.RT_PHP
        ' Keeps the tab's controls in step with the values just set on the form.
        m_tabform.RadioURL.Checked = True
        m_tabform.TextAction.Text = m_form.m_Action
    End Sub

    Private Sub butConfirmPage_Click(ByVal sender As Object, _
                                     ByVal e As System.EventArgs)
        Dim dlg As New OpenFileDialog()
        dlg.Title = "Choose the confirmation page"
        ' The dialog opens in the folder of the page currently being edited.
        dlg.InitialDirectory = System.IO.Path.GetDirectoryName(m_kernel.GetCurrentPageFilename())
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txtConfirmation.Text = dlg.FileName
        End If
    End Sub

    Private Sub butUrlConfirmation_Click(ByVal sender As Object, _
                                         ByVal e As System.EventArgs)
        ' InputBox answers "" on Cancel, which leaves the confirmation page as it was.
        Dim url As String = InputBox("URL of the confirmation page:", "Confirmation page", _
                                     Me.txtConfirmation.Text)
        If url <> "" Then
            Me.txtConfirmation.Text = url
        End If
    End Sub

    ''' <summary>
    ''' Emits PHP that appends one line per user field to the HTML part and one MIME part per
    ''' uploaded file.
    ''' </summary>
    Private Function BuildBody() As String
        Dim Manager As KernManage.CKernelManage = _
                        New KernManage.CKernelManage()

        Dim headerMsg As String = ""
        Dim attachmentMsg As String = ""
        Dim LstObj() As String
        m_kernel.GetListObjectName(LstObj)
        Dim o As LMHypKernelWrp10.CLMObject
        For Each s As String In LstObj
            m_kernel.GetObjectFromName(s, o)
            If o.dllname = "LMFFIELD.DLL" Then
                Dim f As OBJFField = CType( _
                         Manager.GetManageObjectFromName(m_kernel, s), OBJFField)
                If f IsNot Nothing AndAlso f.m_OwnerForm = m_form.ObjectName Then
                    ' Captcha and submit fields produce no line in the mail.
                    If f.m_type = OBJFField.EFormType.FM_CAPTCHA Or _
                       f.m_type = OBJFField.EFormType.FM_SUBMIT Then
                        Continue For
                    ElseIf f.m_type = OBJFField.EFormType.FM_FILE Then
                        ' A file field gets a placeholder line in the body, and its content is
                        ' added separately as an attachment part.
                        headerMsg += "    $strHeader .= """ + f.m_Variable + """ . "" =     (see attachment)<BR>"";" & vbCrLf
                        ' The attachment part is added only when the browser sent a file name,
                        ' meaning a file was uploaded.
                        attachmentMsg += "    if($_FILES[""" + f.m_Variable + """][""name""] != """")" & vbCrLf
                        attachmentMsg += "    {" & vbCrLf
                        ' Removes CR, LF and double quotes from the uploaded name, because it is
                        ' placed inside quoted header parameters.
                        attachmentMsg += "        $strFilesName = str_replace(array(""\r"", ""\n"", '""'), """", $_FILES[""" + f.m_Variable + """][""name""]);" & vbCrLf
                        ' chunk_split breaks the base64 text into short lines, as the base64
                        ' transfer encoding expects.
                        attachmentMsg += "        $strContent = chunk_split(base64_encode(file_get_contents($_FILES[""" + f.m_Variable + """][""tmp_name""])));" & vbCrLf
                        attachmentMsg += "        $strHeader .= ""--"".$strSid.""\n"";" & vbCrLf
                        attachmentMsg += "        $strHeader .= ""Content-Type: application/octet-stream; name=\"""".$strFilesName.""\""\n"";" & vbCrLf
                        attachmentMsg += "        $strHeader .= ""Content-Transfer-Encoding: base64\n"";" & vbCrLf
                        attachmentMsg += "        $strHeader .= ""Content-Disposition: attachment; filename=\"""".$strFilesName.""\""\n\n"";" & vbCrLf
                        attachmentMsg += "        $strHeader .= $strContent.""\n\n"";" & vbCrLf
                        attachmentMsg += "    }" & vbCrLf
                    Else
                        ' Every other field's posted value is HTML-escaped, quotes included,
                        ' before it goes into the HTML body.
                        headerMsg += "    $strHeader .= """ + f.m_Variable + """ . "" = "" . htmlspecialchars($_POST[""" + f.m_Variable + """], ENT_QUOTES, ""UTF-8"") . ""<BR>"";" & vbCrLf
                    End If
                End If
            End If
        Next
        ' The order matters: field lines first, then the blank line that closes the HTML part,
        ' then the attachment parts.
        Return headerMsg & "    $strHeader .= ""\n\n"";" & vbCrLf & attachmentMsg
    End Function

    ''' <summary>
    ''' Example: it's "ok" becomes it\'s \"ok\".
    ''' </summary>
    Private Function EscapeQuotes(ByVal src As String) As String
        ' The two replacements are independent, because neither one inserts the other's quote
        ' character.
        src = src.Replace("'", "\'")
        src = src.Replace("""", "\""")
        Return src
    End Function

End Class
