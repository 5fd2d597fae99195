Imports System.Text.RegularExpressions
Imports prjEDITEXT

''' <summary>
''' Covers the Service menu: going to a line, stamping the date and time, text statistics, removing
''' spaces, recoding a selection, sorting or joining lines with their undo items, and turning LF
''' line ends into CRLF.
''' </summary>
Public Class ServiceTests

    <Fact>
    Sub GoToLine()
        Using f = NewForm()
            f.txtRED.Text = "один" & vbCrLf & "два" & vbCrLf & "три"
            Click(f, "mnuSTROKA", "=3")
            Assert.Equal(11, f.txtRED.SelectionStart)
            Click(f, "mnuSTROKA", "=2")
            Assert.Equal(6, f.txtRED.SelectionStart)
            ' A line past the end, 9 in a three-line text, puts the caret at the start of the last
            ' line.
            Click(f, "mnuSTROKA", "=9")
            Assert.Equal(11, f.txtRED.SelectionStart)
            Assert.StartsWith("Стр. 3 | Стлб. 1 |", f.lblKOOR.Text)
        End Using
    End Sub

    <Fact>
    Sub InsertDateAndTimeAtTheCaret()
        Using f = NewForm()
            f.txtRED.Text = "[]"
            f.txtRED.Select(1, 0)
            Click(f, "mnuDATIME")
            ' Expects dd.MM.yyyy, two spaces and HH:mm:ss inserted at the caret between the
            ' brackets, with nothing replaced.
            Dim m = Regex.Match(f.txtRED.Text, "^\[(\d\d)\.(\d\d)\.(\d{4})  (\d\d:\d\d:\d\d)\]$")
            Assert.True(m.Success, f.txtRED.Text)
            Dim stamp = New Date(CInt(m.Groups(3).Value), CInt(m.Groups(2).Value), CInt(m.Groups(1).Value)).Add(TimeSpan.Parse(m.Groups(4).Value))
            ' The stamp must lie no more than a minute in the past.
            Assert.InRange((Now - stamp).TotalSeconds, 0, 60)
        End Using
    End Sub

    <Fact>
    Sub StatisticsAreShownAndCopied()
        Using f = NewForm()
            f.txtRED.Text = "Ab 1" & vbCrLf & "Яя ё" & vbTab & "!"
            Click(f, "mnuSTAT", "OK")
            ' Of the 12 characters, the CR LF pair counts only as a line break. The other 10 split
            ' into 2 spaces, 2 Latin letters, the 2 letters Я and я, 1 digit, the tab as control,
            ' and ё and ! as the two other kinds.
            Dim expected = String.Concat({"ВСЕГО СИМВОЛОВ:  12", "ПРОБЕЛОВ:  2", "СТРОК:  2", "ЛАТИНСКИХ БУКВ:  2",
                                          "РУССКИХ БУКВ:  2", "ЦИФР:  1", "УПРАВЛЯЮЩИХ СИМВОЛОВ:  1",
                                          "ПРОЧИХ НИЖНИХ СИМВОЛОВ:  1", "ПРОЧИХ ВЕРХНИХ СИМВОЛОВ:  1"}.Select(Function(l) l & vbCrLf & vbCrLf))
            Assert.Equal({"Статистика текста: " & expected}, Said)
            ' The same report, without the title, also goes to the clipboard.
            Assert.Equal(expected, My.Computer.Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Sub RemoveSpaces()
        Using f = NewForm()
            Dim text = "а   б  в " & vbCrLf & "г" & ChrW(160) & vbCrLf & "д" & vbTab & vbCrLf & "е  "
            f.txtRED.Text = text
            Click(f, "mnuPROBEL", "No")
            Assert.Equal(text, f.txtRED.Text)
            Click(f, "mnuPROBEL", "Yes")
            ' Runs of spaces shrink to one, and the no-break space, the tab and spaces before a
            ' line end are removed. The last "е" keeps a single space because no line end follows
            ' it.
            Assert.Equal("а б в" & vbCrLf & "г" & vbCrLf & "д" & vbCrLf & "е ", f.txtRED.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("mnuLATCYR", "ab Ghbdtn? vbh, cd", "ab Привет, мирб cd")>
    <InlineData("mnuCYRLAT", "ab Руддщ? цщкдв cd", "ab Hello& world cd")>
    <InlineData("mnuLATRUS", "ab Privet 'mir` cd", "ab Привет Ьмирь cd")>
    <InlineData("mnuRUSLAT", "ab Ёжик съел ёлку, Ь cd", "ab Ejik s`el elku, ' cd")>
    Sub SelectionIsRecoded(ByVal item As String, ByVal text As String, ByVal expected As String)
        Using f = NewForm()
            f.txtRED.Text = text
            ' Select(3, Length - 6) leaves "ab " and " cd" outside the selection, so only the
            ' middle is recoded.
            f.txtRED.Select(3, text.Length - 6)
            Click(f, item)
            Assert.Equal(expected, f.txtRED.Text)
            f.txtRED.Select(3, 0)
            ' With an empty selection, the item only shows "Блок не отмечен!" and changes nothing.
            Click(f, item, "OK")
            Assert.Equal({"editext: Блок не отмечен!"}, Said)
            Assert.Equal(expected, f.txtRED.Text)
        End Using
    End Sub

    <Fact>
    Sub SortAndItsUndo()
        Using f = NewForm()
            Dim text = "в" & vbCrLf & "б" & vbCrLf & "а"
            f.txtRED.Text = text
            Click(f, "mnuSORTSTRO")
            ' Sorting ends the last line with a CRLF as well.
            Assert.Equal("а" & vbCrLf & "б" & vbCrLf & "в" & vbCrLf, f.txtRED.Text)
            Click(f, "mnuVERSTRO", "No")
            Assert.Equal("а" & vbCrLf & "б" & vbCrLf & "в" & vbCrLf, f.txtRED.Text)
            Click(f, "mnuVERSTRO", "Yes")
            ' Yes on the undo item restores the text exactly as it was before the sort and then
            ' disables the item.
            Assert.Equal(text, f.txtRED.Text)
            Assert.False(f.mnuVERSTRO.Enabled)
        End Using
    End Sub

    <Fact>
    Sub JoinIntoALineAndItsUndo()
        Using f = NewForm()
            Dim text = " раз" & vbTab & "два " & vbCrLf & vbCrLf & "три" & vbCrLf & " четыре "
            f.txtRED.Text = text
            Click(f, "mnuLINIA", "No")
            Assert.Equal(text, f.txtRED.Text)
            Click(f, "mnuLINIA", "Yes")
            ' The joined text has single spaces between words, with the blank line gone and no
            ' space at either end.
            Assert.Equal("раз два три четыре", f.txtRED.Text)
            Click(f, "mnuVERLINA", "Yes")
            Assert.Equal(text, f.txtRED.Text)
            Assert.False(f.mnuVERLINA.Enabled)
        End Using
    End Sub

    <Fact>
    Sub UnixLineEndsToCrLf()
        Using f = NewForm()
            f.txtRED.Text = "раз" & vbLf & vbLf & "два" & vbCrLf & "три"
            Click(f, "mnuFORMAT", "No")
            Assert.Equal("раз" & vbLf & vbLf & "два" & vbCrLf & "три", f.txtRED.Text)
            Click(f, "mnuFORMAT", "Yes")
            ' Only lone LFs change; the existing CRLF is not doubled into CR CR LF.
            Assert.Equal("раз" & vbCrLf & vbCrLf & "два" & vbCrLf & "три", f.txtRED.Text)
        End Using
    End Sub

End Class
