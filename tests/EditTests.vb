Imports prjEDITEXT

''' <summary>
''' Drives the Edit menu through Click on a form made by NewForm, checking the text box, the
''' clipboard and whether the undo item is enabled after each step.
''' </summary>
Public Class EditTests

    <Fact>
    Sub CopyPasteCutAndDeleteAreUndone()
        Using f = NewForm()
            f.txtRED.Text = "один два три"
            f.txtRED.Select(5, 3)
            Click(f, "mnuKOPI")
            Assert.Equal("два", My.Computer.Clipboard.GetText())
            Assert.False(f.mnuOTMENA.Enabled)

            f.txtRED.Select(0, 4)
            Click(f, "mnuINS")
            Assert.Equal("два два три", f.txtRED.Text)
            Click(f, "mnuOTMENA")
            Assert.Equal("один два три", f.txtRED.Text)
            Assert.False(f.mnuOTMENA.Enabled)

            f.txtRED.Text = "один" & vbCrLf & "два три"
            ' Select(2, 7) covers "ин", the CR LF pair and "два", 2 + 2 + 3 = 7 characters, so the
            ' cut takes the line break with it.
            f.txtRED.Select(2, 7)
            Click(f, "mnuCUT")
            Assert.Equal("од три", f.txtRED.Text)
            Assert.Equal("ин" & vbCrLf & "два", My.Computer.Clipboard.GetText())
            Click(f, "mnuOTMENA")
            Assert.Equal("один" & vbCrLf & "два три", f.txtRED.Text)

            ' Offset 4 is the CR: deleting five characters removes the line break and "два",
            ' joining the two lines into one.
            f.txtRED.Select(4, 5)
            Click(f, "mnuDEL")
            Assert.Equal("один три", f.txtRED.Text)
            Click(f, "mnuOTMENA")
            Assert.Equal("один" & vbCrLf & "два три", f.txtRED.Text)
        End Using
    End Sub

    <Fact>
    Sub NothingSelectedLeavesTheTextAlone()
        Using f = NewForm()
            f.txtRED.Text = "текст"
            My.Computer.Clipboard.SetText("буфер")
            ' An empty selection at offset 2: copy, cut and delete must change neither the text
            ' nor the clipboard, and undo stays disabled.
            f.txtRED.Select(2, 0)
            Click(f, "mnuKOPI")
            Click(f, "mnuCUT")
            Click(f, "mnuDEL")
            Assert.Equal("текст", f.txtRED.Text)
            Assert.Equal("буфер", My.Computer.Clipboard.GetText())
            Assert.False(f.mnuOTMENA.Enabled)
            Click(f, "mnuSELECT")
            Assert.Equal("текст", f.txtRED.SelectedText)
        End Using
    End Sub

End Class
