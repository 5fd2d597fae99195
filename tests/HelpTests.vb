Imports prjEDITEXT

''' <summary>
''' Opens the help and about windows from the menu and inspects them inside a Sub answer. That Sub
''' runs while the modal window is up, so it copies what it needs into locals and then closes the
''' window itself.
''' </summary>
Public Class HelpTests

    <Fact>
    Sub UserGuideShowsAndEscapeClosesIt()
        Using f = NewForm()
            f.txtRED.Text = "абвгд"
            f.txtRED.Select(2, 0)
            Dim guide As String = "", title As String = "", isto As Boolean = True
            Click(f, "mnuUSER", Sub(o As Form)
                                    Dim h = CType(o, frmHELP)
                                    guide = If(h.txtHELP.Visible, h.txtHELP.Text, "")
                                    isto = h.txtISTO.Visible
                                    title = h.Text
                                    ' Escape, character 27, pressed in the guide closes it. The
                                    ' caret in the main text must still be at offset 2 afterwards.
                                    Raise(h.txtHELP, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
                                End Sub)
            Assert.Contains("Открыть с шифром ............. Shift+F4", guide)
            Assert.Contains("[:]", guide)
            ' The user guide shows only txtHELP, and the version history shows only txtISTO, the
            ' other box on the same form.
            Assert.False(isto)
            Assert.StartsWith("Краткое описание редактора", title)
            Assert.Equal(2, f.txtRED.SelectionStart)
        End Using
    End Sub

    <Fact>
    Sub VersionHistoryShowsAndBothHideOnClose()
        Using f = NewForm()
            Dim isto As Boolean, guide As Boolean = True
            Dim help As frmHELP = Nothing
            Click(f, "mnuVERS", Sub(o As Form)
                                    help = CType(o, frmHELP)
                                    isto = help.txtISTO.Visible
                                    guide = help.txtHELP.Visible
                                    Raise(help.txtISTO, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
                                End Sub)
            Assert.True(isto)
            Assert.False(guide)
            ' After Escape, both boxes on the help form are hidden.
            Assert.False(help.txtISTO.Visible Or help.txtHELP.Visible)
        End Using
    End Sub

    <Fact>
    Sub AboutShowsLogoAndVersion()
        Using f = NewForm()
            Dim logo As Boolean, version As String = ""
            Click(f, "mnuABOUT", Sub(o As Form)
                                     Dim a = CType(o, frmABOUT)
                                     logo = a.picLOGO.Image IsNot Nothing
                                     version = a.lblVERS.Text
                                     a.cmdOK.PerformClick()
                                 End Sub)
            Assert.True(logo)
            Assert.Equal("Версия 1.0.0.0", version)
        End Using
    End Sub

End Class
