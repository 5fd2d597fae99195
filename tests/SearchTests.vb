Imports prjEDITEXT

''' <summary>
''' Searches forward, backward and again, and replaces with or without asking, by typing the pattern
''' into the search form and answering the message boxes. The search direction and the last pattern
''' carry over from one command to the next.
''' </summary>
Public Class SearchTests

    <Fact>
    Sub SearchForwardBackAndRepeat()
        Using f = NewForm()
            f.txtRED.Text = "Кот кот" & vbCrLf & vbTab & "КОТ"
            Click(f, "mnuPOISK", "=кот")
            Assert.Equal(4, f.txtRED.SelectionStart)
            Assert.Equal(3, f.txtRED.SelectionLength)
            ' The search continues past the match at offset 4, finds no further "кот" and shows
            ' "Строка не найдена".
            Click(f, "mnuPOVTOR", "OK")
            Assert.Equal({"Поиск строки: Строка не найдена"}, Said)
            f.txtRED.Select(4, 0)
            Click(f, "mnuPOVTORIT")
            Assert.Equal(10, f.txtRED.SelectionStart)
            ' In this pattern, [:] matches the CR LF pair and [#] the tab, so the backward search
            ' selects "кот", the line break and the tab.
            Click(f, "mnuNAZAD", "=кот[:][#]")
            Assert.Equal(4, f.txtRED.SelectionStart)
            Assert.Equal("кот" & vbCrLf & vbTab, f.txtRED.SelectedText)
            Click(f, "mnuNAZAD", "=кот", "OK")
            Assert.Equal("Поиск строки: Строка не найдена", Said.Last())
            ' After the failed backward search, repeating searches backward again from offset 4
            ' and finds "Кот" at 0, so case is ignored.
            Click(f, "mnuPOVTORIT")
            Assert.Equal(0, f.txtRED.SelectionStart)
        End Using
    End Sub

    <Fact>
    Sub ReplaceAskingEachTime()
        Using f = NewForm()
            f.txtRED.Text = "а-б а-б а-б а-б"
            ' Yes, No, Yes and Cancel answer the four matches in turn: the first and third become
            ' "в" and a tab, and Cancel stops at the fourth.
            Click(f, "mnuZAMEN", "=б", "=в[#]", "Yes", "No", "Yes", "Cancel")
            Assert.Equal("а-в" & vbTab & " а-б а-в" & vbTab & " а-б", f.txtRED.Text)
            Assert.Equal(0, f.txtRED.SelectionStart)
            Click(f, "mnuZAMEN", "=а-б", "=я", "Yes", "Yes", "OK")
            Assert.Equal("а-в" & vbTab & " я а-в" & vbTab & " я", f.txtRED.Text)
            Assert.Equal("Поиск строки: Строка не найдена", Said.Last())
            Click(f, "mnuZAMEN", "=я", "Cancel")
            ' Cancelling the search form shows no further message.
            Assert.Equal(2, Said.Count)
        End Using
    End Sub

    <Fact>
    Sub ReplaceAllCountsTheReplacements()
        Using f = NewForm()
            f.txtRED.Text = "раз" & vbCrLf & "два" & vbCrLf & "три"
            ' Replacing [:] with "; " joins the three lines; the count of 2 is reported.
            Click(f, "mnuBEZZ", "=[:]", "=; ", "OK")
            Assert.Equal("раз; два; три", f.txtRED.Text)
            Assert.Equal("Замена строк: Заменено 2 раз", Said.Last())
            Click(f, "mnuBEZZ", "=два", "Cancel")
            Assert.Equal("раз; два; три", f.txtRED.Text)
        End Using
    End Sub

End Class
