Imports System.Text
Imports prjEDITEXT

''' <summary>
''' Writes files in the temporary folder, opens and saves them through the File menu, and checks the
''' text, the encoding label lblKOD, the file label, the window title and the change mark at the end
''' of lblKOOR. Each Click answers the modal forms in the order they appear. A leading "No" declines
''' the prompt to save a changed text. An answer of "=" and a path fills the file dialog, and "OK"
''' dismisses a message.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' Code page 1251, which the tests expect wherever the encoding label reads ANSI.
    ''' </summary>
    Private Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1251)

    Private Shared Function Written(ByVal bytes() As Byte, Optional ByVal extension As String = ".txt") As String
        Dim name = TempFile(extension)
        File.WriteAllBytes(name, bytes)
        Return name
    End Function

    <Fact>
    Sub OpenAsAnsiLoadsTheFile()
        Dim name = Written(Ansi.GetBytes("Привет, мир" & vbCrLf & "ёЁ"))
        Using f = NewForm()
            ' The "=" answer types the path into the open dialog and presses Open.
            Click(f, "mnuOPEN", "=" & name)
            Assert.Equal("Привет, мир" & vbCrLf & "ёЁ", f.txtRED.Text)
            Assert.Equal("ANSI", f.lblKOD.Text)
            Assert.Equal(name, f.lblFAIL.Text)
            Assert.Equal(" " & Path.GetFileName(name) & " - редактируемый файл", f.Text)
            ' Right after loading, lblKOOR ends in two spaces, where a changed text shows "|* ".
            Assert.EndsWith("|  ", f.lblKOOR.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("mnuOPEN", "utf-8", "UTF8")>
    <InlineData("mnuOPEN", "utf-16", "UNIC")>
    <InlineData("mnuOPENUTF", "utf-8", "UTF8")>
    <InlineData("mnuOPENUNIC", "utf-16", "UNIC")>
    Sub ByteOrderMarkChoosesTheEncoding(ByVal item As String, ByVal encoding As String, ByVal kod As String)
        Dim e = System.Text.Encoding.GetEncoding(encoding)
        ' The file starts with the encoding's preamble, so even the plain Open item has to pick
        ' UTF-8 or UTF-16 from those first bytes.
        Dim name = Written(e.GetPreamble().Concat(e.GetBytes("Текст")).ToArray())
        Using f = NewForm()
            Click(f, item, "=" & name)
            Assert.Equal("Текст", f.txtRED.Text)
            Assert.Equal(kod, f.lblKOD.Text)
        End Using
    End Sub

    <Fact>
    Sub FileWithNulIsRefused()
        ' The bytes 65, 0, 66 put a NUL between two letters. Said(2) is the third form, after the
        ' save prompt and the open dialog.
        Dim name = Written({65, 0, 66})
        Using f = NewForm()
            f.txtRED.Text = "старый"
            Click(f, "mnuOPEN", "No", "=" & name, "OK")
            Assert.StartsWith("editext: Файл содержит нечитаемые символы", Said(2))
            Assert.Equal("старый", f.txtRED.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("mnuOPENUNIC", ".txt", "OK")>
    <InlineData("mnuOPENKODI", ".edt", "=")>
    Sub RefusedOpenKeepsTheFileAndItsEncoding(ByVal item As String, ByVal extension As String, ByVal answer As String)
        Dim name = Written(Ansi.GetBytes("было"))
        ' New Byte(40) has 41 elements, so the file is "EDT5" plus 41 zero bytes, 45 bytes in all.
        Dim refused = Written(Ansi.GetBytes("EDT5").Concat(New Byte(40) {}).ToArray(), extension)
        Using f = NewForm()
            Click(f, "mnuOPEN", "=" & name)
            f.txtRED.Text = "стало"
            ' Whatever the refused open shows, the test requires that the changed text stays, that
            ' Save still writes the first file, and that the refused file keeps its 45 bytes.
            Click(f, item, "No", "=" & refused, answer)
            Assert.Equal("стало", f.txtRED.Text)
            ' No answer is given, so the first file is still the current one and Save writes it in
            ' ANSI without a dialog.
            Click(f, "mnuSAVE")
            Assert.Equal(Ansi.GetBytes("стало"), File.ReadAllBytes(name))
            Assert.Equal(45, File.ReadAllBytes(refused).Length)
        End Using
    End Sub

    <Theory>
    <InlineData("mnuSAVEAS", "windows-1251", "ANSI")>
    <InlineData("mnuSAVEUTF", "utf-8", "UTF8")>
    <InlineData("mnuSAVEUNIC", "utf-16", "UNIC")>
    Sub SaveAsWritesTheEncoding(ByVal item As String, ByVal encoding As String, ByVal kod As String)
        Dim e = System.Text.Encoding.GetEncoding(encoding)
        Dim name = TempFile(".txt")
        Using f = NewForm()
            f.txtRED.Text = "Привет" & vbCrLf & "мир"
            Click(f, item, "=" & name)
            ' The expected bytes are the preamble followed by the encoded text. Windows-1251 has
            ' an empty preamble, so the ANSI save writes no mark.
            Assert.Equal(e.GetPreamble().Concat(e.GetBytes(f.txtRED.Text)).ToArray(), File.ReadAllBytes(name))
            Assert.Equal(kod, f.lblKOD.Text)
        End Using
    End Sub

    <Fact>
    Sub SaveAsksForANameOnceAndClearsTheChange()
        Dim name = TempFile(".txt")
        Using f = NewForm()
            f.txtRED.Text = "один"
            ' The first Save of an unnamed text asks for a name; the later Save in this test needs
            ' no answer.
            Click(f, "mnuSAVE", "=" & name)
            f.txtRED.Text = "два"
            Assert.EndsWith("|* ", f.lblKOOR.Text)
            ' Cancelling the UTF-8 save dialog must leave both the name and the encoding as they
            ' were, so the next Save writes the same file in code page 1251.
            Click(f, "mnuSAVEUTF", "Cancel")
            Click(f, "mnuSAVE")
            Assert.Equal(Ansi.GetBytes("два"), File.ReadAllBytes(name))
            Assert.EndsWith("|  ", f.lblKOOR.Text)
        End Using
    End Sub

    <Fact>
    Sub EncryptedFileRoundTrips()
        Dim name = TempFile(".edt")
        Dim text = "Секретный текст" & vbCrLf & New String("ж"c, 300)
        Using f = NewForm()
            f.txtRED.Text = text
            ' All four answers must be used: the file name, then three password entries, of which
            ' only the last, "пароль1", shows up in the header checked below.
            Click(f, "mnuSAVEKODI", "=" & name, "=abcde", "=" & New String("x"c, 19), "=пароль1")
        End Using
        Dim bytes = File.ReadAllBytes(name)
        Dim md5 = Security.Cryptography.MD5.Create().ComputeHash(Ansi.GetBytes("пароль1"))
        ' The header is "EDT5" and the MD5 of the ANSI password as 32 lowercase hex digits: 4 + 16
        ' × 2 = 36 characters.
        Assert.Equal("EDT5" & String.Concat(md5.Select(Function(b) b.ToString("x2"))), Ansi.GetString(bytes, 0, 36))
        ' The body after the header is exactly as long as the text in code page 1251, at one byte
        ' per character, yet must not contain the plain words.
        Assert.Equal(36 + Ansi.GetByteCount(text), bytes.Length)
        Assert.DoesNotContain("Секретный", Ansi.GetString(bytes))
        Using f = NewForm()
            ' A wrong password shows "Неверный пароль" as the third form. After OK, a further
            ' answer gives the right password.
            Click(f, "mnuOPENKODI", "=" & name, "=неверный", "OK", "=пароль1")
            Assert.Equal("editext: Неверный пароль", Said(2))
            Assert.Equal(text, f.txtRED.Text)
            Assert.Equal("WIFR", f.lblKOD.Text)
            ' After New, Save asks for a name and writes plain ANSI, so the encrypted mode does
            ' not carry over to the new text.
            Click(f, "mnuNEW")
            f.txtRED.Text = "открытый"
            Dim plain = TempFile(".txt")
            Click(f, "mnuSAVE", "=" & plain)
            Assert.Equal(Ansi.GetBytes("открытый"), File.ReadAllBytes(plain))
        End Using
        Using f = NewForm()
            Click(f, "mnuOPENKODI", "=" & name, "=")
            Assert.Equal("", f.txtRED.Text)
            Assert.Equal("ANSI", f.lblKOD.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("EDT4", 40, "editext: Неверная сигнатура")>
    <InlineData("EDT5", 36, "editext: Размер файла меньше допустимого")>
    Sub EncryptedFileIsChecked(ByVal signature As String, ByVal length As Integer, ByVal message As String)
        ' bytes(length - 1) holds length bytes: a 40-byte file with the wrong signature, or a
        ' 36-byte file that is only a header.
        Dim bytes(length - 1) As Byte
        Ansi.GetBytes(signature).CopyTo(bytes, 0)
        Dim name = Written(bytes, ".edt")
        Using f = NewForm()
            Click(f, "mnuOPENKODI", "=" & name, "OK")
            ' Said(1) is the message, the second form after the open dialog.
            Assert.Equal(message, Said(1))
            Assert.Equal("", f.txtRED.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("mnuNEW")>
    <InlineData("mnuEXIT")>
    Sub ChangedTextAsksToSave(ByVal item As String)
        Dim name = Written(Ansi.GetBytes("было"))
        Using f = NewForm()
            Click(f, "mnuOPEN", "=" & name)
            f.txtRED.Text = "стало"
            ' Cancel at the save prompt stops both New and Exit, keeping the text and the visible
            ' form.
            Click(f, item, "Cancel")
            Assert.Equal("Выход: Изменения не записаны! Записать?", Said(0))
            Assert.Equal("стало", f.txtRED.Text)
            Assert.True(f.Visible)
            ' Yes writes the changed text back, in ANSI, to the file it was opened from before the
            ' command goes on.
            Click(f, item, "Yes")
            Assert.Equal(Ansi.GetBytes("стало"), File.ReadAllBytes(name))
            ' Only New leaves the form shown; Exit closes it.
            Assert.Equal(item = "mnuNEW", f.Visible)
            If f.Visible Then
                Assert.Equal("", f.txtRED.Text)
                f.txtRED.Text = "новое"
                ' No discards the new text, and the file still holds "стало".
                Click(f, item, "No")
                Assert.Equal("", f.txtRED.Text)
                Assert.Equal(Ansi.GetBytes("стало"), File.ReadAllBytes(name))
            End If
        End Using
    End Sub

    <Theory>
    <InlineData("mnuNEW")>
    <InlineData("mnuEXIT")>
    <InlineData("mnuOPEN")>
    Sub NewTextIsSavedUnderANameOrKept(ByVal item As String)
        Dim name = TempFile(".txt")
        Using f = NewForm()
            f.txtRED.Text = "новое"
            ' For a text with no file, Yes opens a save dialog. Cancelling it gives exactly two
            ' forms and aborts the command, keeping the text and the form.
            Click(f, item, "Yes", "Cancel")
            Assert.Equal(2, Said.Count)
            Assert.Equal("новое", f.txtRED.Text)
            Assert.True(f.Visible)
            Click(f, item, "Yes", "=" & name)
            Assert.Equal(Ansi.GetBytes("новое"), File.ReadAllBytes(name))
        End Using
    End Sub

End Class
