Imports prjEDITEXT

''' <summary>
''' Checks the View menu and the status line: toggling word wrap, minimizing, the caret items, and
''' the line, column and character code shown after a click or a key.
''' </summary>
Public Class ViewTests

    <Fact>
    Sub WordWrapAndMinimize()
        Using f = NewForm()
            Assert.True(f.txtRED.WordWrap)
            Click(f, "mnuPERENOS")
            Assert.False(f.txtRED.WordWrap)
            Click(f, "mnuPERENOS")
            Assert.True(f.txtRED.WordWrap)
            Using wm = Process.Start("openbox")      ' a window manager minimizes the window
                Threading.Thread.Sleep(1000)
                Click(f, "mnuMINI")
                ' Pumps messages for up to 250 × 20 ms, about five seconds, until the form reports
                ' that it is minimized.
                For i = 1 To 250
                    If f.WindowState = FormWindowState.Minimized Then Exit For
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Next
                ' The state is read before the window manager is stopped.
                Dim state = f.WindowState
                wm.Kill()
                wm.WaitForExit()
                Assert.Equal(FormWindowState.Minimized, state)
            End Using
        End Using
    End Sub

    <Theory>
    <InlineData("mnuVERT")>
    <InlineData("mnuGORI")>
    Sub CaretIsMade(ByVal item As String)
        Using f = NewForm()
            ' The caret is destroyed first, so HideCaret returning true shows that the menu item
            ' created a new one.
            frmTEXT.DestroyCaret()
            Click(f, item)
            Assert.True(frmTEXT.HideCaret())
        End Using
    End Sub

    <Fact>
    Sub StatusLineFollowsClicksAndKeys()
        Using f = NewForm()
            f.txtRED.Text = "ab" & vbCrLf & "вЯ"
            f.txtRED.Select(5, 0)
            Raise(f.txtRED, "OnClick", EventArgs.Empty)
            Assert.Equal("Стр. 2 | Стлб. 2 | Код 223 |* ", f.lblKOOR.Text)
            f.txtRED.Select(1, 0)
            Raise(f.txtRED, "OnKeyUp", New KeyEventArgs(Keys.Left))
            Assert.Equal("Стр. 1 | Стлб. 2 | Код 98 |* ", f.lblKOOR.Text)
        End Using
    End Sub

End Class
