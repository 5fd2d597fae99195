Imports System.Drawing.Printing
Imports prjEDITEXT

''' <summary>
''' Prints through the menus and reads back the PDFs that appear in the PDF folder under HOME, using
''' the external tools lpstat and pdftotext. Printed clears that folder, sets the margins through
''' page setup, prints, and then waits for the print queue to empty. It returns each PDF as pages of
''' trimmed, non-empty lines. The tests check the page count, page ranges, copies and line wrapping.
''' </summary>
Public Class PrintTests

    ''' <summary>
    ''' Each print test deletes this folder first, so only its own output is read.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    ''' <summary>
    ''' Answers the page setup with right and bottom margins (in millimetres) that keep the page
    ''' inside the PDF: Mono prints a hundredth of an inch as a point.
    ''' </summary>
    Private Shared Sub Margins(ByVal o As Form)
        o.Controls.Find("textbox_right", True)(0).Text = "70"
        o.Controls.Find("textbox_bottom", True)(0).Text = "90"
        CType(o.Controls.Find("button_ok", True)(0), Button).PerformClick()
    End Sub

    ''' <summary>Answers the print dialog: a page range when fromPage is above 0, and the copies.</summary>
    Private Shared Function Dialog(ByVal fromPage As Integer, ByVal toPage As Integer, ByVal copies As Integer) As Action(Of Form)
        Return Sub(o As Form)
                   ' The dialog's controls are found by their visible texts, which must match
                   ' exactly, including the & in "Pa&ges".
                   Dim range = o.Controls.OfType(Of GroupBox)().First(Function(g) g.Text = "Print range").Controls
                   If fromPage > 0 Then
                       range.OfType(Of RadioButton)().First(Function(r) r.Text = "Pa&ges").Checked = True
                       Dim boxes = range.OfType(Of TextBox)().ToList()
                       ' The test relies on control order: the first text box of the range group
                       ' takes the start page, and the second takes the end page.
                       boxes(0).Text = CStr(fromPage)
                       boxes(1).Text = CStr(toPage)
                   End If
                   o.Controls.OfType(Of GroupBox)().First(Function(g) g.Text = "Copies").Controls.OfType(Of NumericUpDown)().First().Value = copies
                   o.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>Prints the text through the menus; returns each PDF as the lines of its pages.</summary>
    Private Shared Function Printed(ByVal text As String, ByVal answer As Action(Of Form)) As List(Of String()())
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Using f = NewForm()
            f.txtRED.Text = text
            Click(f, "mnuPAGE", New Action(Of Form)(AddressOf Margins))
            Click(f, "mnuPRINT", answer)
        End Using
        ' Polls lpstat -o every 100 ms, at most 600 times, which is about a minute. Empty output
        ' means no job is left in the queue.
        For i = 1 To 600
            Threading.Thread.Sleep(100)
            If Run("lpstat", "-o") = "" Then Exit For
        Next
        Dim pdfs As New List(Of String()())
        If Not Directory.Exists(Folder) Then Return pdfs
        ' Sorting by last write time returns copies in the order they were written.
        For Each pdf In Directory.GetFiles(Folder, "*.pdf").OrderBy(Function(n) File.GetLastWriteTime(n))
            ' pdftotext ends each page with a form feed, character 12. The last one is trimmed
            ' first, so the split yields no empty page.
            Dim pages = Run("pdftotext", "-layout " & pdf & " -").TrimEnd(ChrW(12)).Split(ChrW(12))
            ' Blank lines are dropped and trailing spaces are cut, so only lines with visible text
            ' are compared.
            pdfs.Add(pages.Select(Function(p) p.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.TrimEnd()).ToArray()).ToArray())
        Next
        Return pdfs
    End Function

    Private Shared Function Run(ByVal command As String, ByVal arguments As String) As String
        ' The whole output is read before WaitForExit, so a full pipe cannot stall the child
        ' process.
        Dim info As New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = System.Text.Encoding.UTF8}
        Using p = Process.Start(info)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>
    ''' The 150 lines "строка 1" to "строка 150", joined with CRLF, fill several pages.
    ''' </summary>
    Private Shared ReadOnly Numbered As String = String.Join(vbCrLf, Enumerable.Range(1, 150).Select(Function(i) "строка " & i))

    <Fact>
    Sub PrintFillsPages()
        Dim pdfs = Printed(Numbered, Dialog(0, 0, 1))
        Assert.Equal(1, pdfs.Count)
        Dim pages = pdfs(0)
        Dim perPage = pages(0).Length
        ' The first page sets the page size. With 60 lines a page, 150 lines need Ceiling(150 /
        ' 60) = 3 pages, and every page but the last is full.
        Assert.Equal(CInt(Math.Ceiling(150 / perPage)), pages.Length)
        Assert.All(pages.Take(pages.Length - 1), Sub(p) Assert.Equal(perPage, p.Length))
        ' Joined together, the pages give back every line in order, with none lost or repeated at
        ' a page break.
        Assert.Equal(Numbered.Split({vbCrLf}, StringSplitOptions.None), pages.SelectMany(Function(p) p).ToArray())
    End Sub

    <Fact>
    Sub EmptyTextIsNotPrintedAndPageSetupKeepsTheMargins()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Using f = NewForm()
            ' An empty text only shows "Область печати пуста", and no job or PDF follows.
            Click(f, "mnuPRINT", "OK")
            Assert.Equal({"editext: Область печати пуста"}, Said)
            Dim shown As String = ""
            Click(f, "mnuPAGE", Sub(o As Form)
                                    shown = String.Join(" ", {"left", "right", "top", "bottom"}.Select(Function(n) o.Controls.Find("textbox_" & n, True)(0).Text))
                                    CType(o.Controls.Find("button_cancel", True)(0), Button).PerformClick()
                                End Sub)
            Assert.Equal("20 10 10 10", shown)
            Dim m = f.prPAGE.PageSettings.Margins
            ' The dialog shows millimetres, while Margins holds hundredths of an inch: 20 mm is
            ' 78.74 and 10 mm is 39.37, stored as 79 and 39.
            Assert.Equal({79, 39, 39, 39}, {m.Left, m.Right, m.Top, m.Bottom})
        End Using
        ' A second's wait lets any job that had been sent show up in lpstat.
        Threading.Thread.Sleep(1000)
        Assert.Equal("", Run("lpstat", "-o"))
        Assert.False(Directory.Exists(Folder))
    End Sub

    <Fact>
    Sub LinesAreLaidOutOnThePage()
        Dim words = String.Join(" ", Enumerable.Range(1, 40).Select(Function(i) "word" & i))
        ' The first line starts with a tab and the second with eight spaces, and both must print
        ' alike.
        Dim page = Printed(vbTab & "X" & vbCrLf & "        X" & vbCrLf & New String("x"c, 120) & vbCrLf & words, Dialog(0, 0, 1))(0)(0)
        Assert.Equal(page(1), page(0))
        Dim width = page(2).Length
        ' The 120 x's are cut at the page width: with a width of 50, that gives lines of 50, 50
        ' and 20.
        Assert.Equal({New String("x"c, width), New String("x"c, width), New String("x"c, 120 - 2 * width)}, page.Skip(2).Take(3))
        Dim wrapped = page.Skip(5).ToArray()
        Assert.Equal(words, String.Join(" ", wrapped))
        For i = 0 To wrapped.Length - 2
            Assert.True(wrapped(i).Length <= width)
            ' Words wrap at spaces: each line fits the width, and the next line's first word would
            ' not have fit after one more space.
            Assert.True(wrapped(i).Length + 1 + wrapped(i + 1).Split(" "c)(0).Length > width)
        Next
    End Sub

    <Fact>
    Sub PageRangeAndCopies()
        Dim pdfs = Printed(Numbered, Dialog(2, 2, 1))
        Assert.Equal(1, pdfs.Count)
        Assert.Equal(1, pdfs(0).Length)
        Dim page = pdfs(0)(0)
        ' Only page 2 is printed, so its first line follows the last line of page 1: with N lines
        ' a page, it reads "строка N+1".
        Assert.Equal("строка " & (page.Length + 1), page(0))

        ' Two copies come out as two separate PDFs, each holding the one line.
        pdfs = Printed("одна строка", Dialog(0, 0, 2))
        Assert.Equal(2, pdfs.Count)
        Assert.All(pdfs, Sub(p) Assert.Equal({New String() {"одна строка"}}, p))
    End Sub

End Class
