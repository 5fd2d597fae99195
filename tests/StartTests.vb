Imports prjEDITEXT

''' <summary>
''' Checks the state a new form starts in, and the SEMENA routine, by calling it with a missing file
''' and with files of different sizes and arguments.
''' </summary>
Public Class StartTests

    <Fact>
    Sub StartShowsAnEmptyText()
        Using f = NewForm()
            Assert.Equal("", f.txtRED.Text)
            Assert.Equal("ANSI", f.lblKOD.Text)
            ' An unchanged text shows two spaces after the last bar, where a changed one shows "*
            ' ".
            Assert.Equal("Стр. 1 | Стлб. 1 | Код 0 |  ", f.lblKOOR.Text)
            Assert.Equal(" 'editext' - Простой текстовый редактор", f.Text)
            Assert.True(f.MainMenu1.Visible)
            Assert.Equal(6, f.MainMenu1.Items.Count)
        End Using
    End Sub

    <Fact>
    Sub SemenaSumsTheFile()
        Dim name = TempFile(".bin")
        Dim sum As Integer, cur As Short, df As Integer
        SEMENA(name, sum, cur, df)
        Assert.Equal(-1, sum)

        File.WriteAllBytes(name, New Byte(511) {})
        SEMENA(name, sum, cur, df)
        Assert.Equal(-1, sum)

        Dim bytes(599) As Byte
        bytes(0) = 1
        bytes(18) = &H34
        bytes(19) = &H92
        bytes(599) = 2
        File.WriteAllBytes(name, bytes)
        df = 601
        SEMENA(name, sum, cur, df)
        ' With df 601 given for a 600-byte file, the result is -1 as well.
        Assert.Equal(-1, sum)

        cur = 0 : df = 0
        SEMENA(name, sum, cur, df)
        Assert.Equal(1 + &H34 * 19 + &H92 * 20 + 2, sum)
        ' With cur and df both 0, SEMENA returns the sum and sets df to the file's length of 600
        ' bytes.
        Assert.Equal(600, df)

        cur = 1 : df = 0
        SEMENA(name, sum, cur, df)
        ' With cur 1, the sum is 3, which equals the first and last bytes, 1 + 2, and cur comes
        ' back as 4660.
        Assert.Equal(3, sum)
        Assert.Equal(4660S, cur)
        File.Delete(name)
    End Sub

End Class
