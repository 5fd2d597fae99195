Option Explicit On

Public Class frmTEXT
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Upper bound of the line arrays MASTROKI and SRASTRO. Both are used from index 1, so at most
    ''' 65535 lines are held.
    ''' </summary>
    Private Const VSEGOSTROK As Integer = 65535
    ''' <summary>
    ''' Upper bound of the page index in MASTRAN and NOSTRAN. Pages are numbered from 1.
    ''' </summary>
    Private Const VSEGOSTRAN As Integer = 2047
    ''' <summary>
    ''' Upper bound of the row index within one page. ANASTRO also uses it as the largest number of
    ''' wrapped pieces one source line may produce.
    ''' </summary>
    Private Const VSEGOPAGE As Integer = 127

    ''' <summary>
    ''' Wrapped print lines, numbered from 1, filled on the first PrintPage pass. mnuPRINT clears
    ''' the whole array first, so rows read past the last text line come out as empty strings and
    ''' pad the final page.
    ''' </summary>
    Dim MASTROKI(VSEGOSTROK) As String
    ''' <summary>
    ''' Print layout by (page, row). It is copied from MASTROKI once the line count and the lines
    ''' per page are known.
    ''' </summary>
    Dim MASTRAN(VSEGOSTRAN, VSEGOPAGE) As String
    ''' <summary>
    ''' Text handed to the print layout: tabs are already expanded to eight spaces and the text
    ''' always ends with CRLF.
    ''' </summary>
    Dim STROPRIN As String
    ''' <summary>
    ''' PrintRange from the print dialog, converted with Str. Str adds a leading space, so PrintPage
    ''' compares against " 0" and " 2".
    ''' </summary>
    Dim TIPAGE As String
    Dim PRINFONT As Font
    ''' <summary>
    ''' Per-page flag: True means the page lies in the chosen range and gets drawn.
    ''' </summary>
    Dim NOSTRAN(VSEGOSTRAN) As Boolean
    Dim LISTRAN As Integer
    ''' <summary>
    ''' Total page count. 0 means the layout has not yet been built for the current Print call, and
    ''' mnuPRINT resets it before each copy.
    ''' </summary>
    Dim HIPAGE As Integer
    ''' <summary>
    ''' Lines that fit on one page, taken from MeasureString in PrintPage.
    ''' </summary>
    Dim HISTRO As Integer
    ''' <summary>
    ''' Page number of the next PrintPage call. It starts at OTSTRA and stops past DOSTRA or HIPAGE.
    ''' </summary>
    Dim KOSTRA As Integer
    Dim OTSTRA As Integer
    Dim DOSTRA As Integer
    Dim BLOKDLI As Integer
    ''' <summary>
    ''' Caret position saved before a command replaces txtRED.Text. KURSOR puts the caret back here,
    ''' because assigning Text moves the caret to the start.
    ''' </summary>
    Dim BLOKSEL As Integer
    ''' <summary>
    ''' 1-based position of the last match, or 0 when nothing was found. The replace loops in
    ''' mnuZAMEN and SMENA also use it as their stop signal.
    ''' </summary>
    Dim FLPO As Integer
    Dim STOLB As Integer
    Dim KOSIM As Integer
    ''' <summary>
    ''' Set by GETXEW from the hash of the current password and mixed into every byte by PLOKRE.
    ''' GETXEW must therefore run for the password before PLOKRE does.
    ''' </summary>
    Dim BAPAR As Integer    'контрольная сумма пароля
    ''' <summary>
    ''' True while the bitmap caret is chosen. The focus, click and key handlers re-create it when
    ''' this is set.
    ''' </summary>
    Dim GORI As Boolean     'кусоры
    ''' <summary>
    ''' Unsaved-changes flag. Every TextChanged sets it, so code that assigns Text and wants a clean
    ''' state must clear it afterwards.
    ''' </summary>
    Dim IZM As Boolean
    ''' <summary>
    ''' True when the current file is the encrypted .edt format handled by ZAGRUZ and ZAPIS.
    ''' </summary>
    Dim WIFR As Boolean     'шифрование
    ''' <summary>
    ''' Search direction: 1 forward, -1 backward, 0 before any search. ISKAT refuses to run on 0.
    ''' </summary>
    Dim NAPRA As Int16
    ''' <summary>
    ''' Text encoding: -1 UTF-8, 1 Unicode (UTF-16), 0 the system ANSI code page via
    ''' Encoding.Default.
    ''' </summary>
    Dim KODIR As Int16
    ''' <summary>
    ''' Byte translation table, rebuilt from scratch by mnuLATRUS and mnuRUSLAT before each use.
    ''' </summary>
    Dim CAR(255) As Int16
    ''' <summary>
    ''' Search text after [:] and [#] have been turned into CRLF and tab.
    ''' </summary>
    Dim POISK As String
    Dim ZAMENA As String
    ''' <summary>
    ''' Search and replace text exactly as typed, kept so the next prompt shows it as the default.
    ''' </summary>
    Dim POISKADD As String
    Dim ZAMENADD As String
    ''' <summary>
    ''' Password of the current encrypted file. When it is empty, ZAPIS asks for one before saving
    ''' encrypted.
    ''' </summary>
    Dim KOWIF As String
    Dim SRASTRO(VSEGOSTROK) As String
    ''' <summary>
    ''' Single-level undo snapshot, taken by cut, delete and paste and restored by mnuOTMENA.
    ''' </summary>
    Dim SOXRAN As String
    Dim BLOKSTR As String
    Dim REDTEXT As String
    Dim TEKPAP As String
    Dim IMAFIL As String
    Dim IMF As String
    ''' <summary>
    ''' Captured by VYBORFILE before a dialog changes the file state. ZAGRUZ restores these if
    ''' loading fails, so the editor stays on the previous file.
    ''' </summary>
    Dim STARIMF As String       'файл, кодировка и шифрование до загрузки
    Dim STARKOD As Int16
    Dim STARWIF As Boolean
    ''' <summary>
    ''' Text before the last sort, restored by mnuVERSTRO.
    ''' </summary>
    Dim BAZASTRO As String
    ''' <summary>
    ''' Text before the last join into one line, restored by mnuVERLINA.
    ''' </summary>
    Dim LINSTRO As String
    ''' <summary>
    ''' Caret bitmap handle, created once when the form is built and passed to CreateCaret every
    ''' time the bitmap caret is shown.
    ''' </summary>
    Dim KURS As IntPtr = My.Resources.kursor9x20.GetHbitmap   'один на всё время работы
    ''' <summary>
    ''' Byte buffers for PLOKRE: ISTR holds the text being transformed, BAIT holds the password
    ''' bytes.
    ''' </summary>
    Dim ISTR() As Byte          'здесь искомая строка
    Dim BAIT() As Byte          'здесь строка ключа

    ''' <summary>
    ''' Guards start-up: unless the running executable passes the self-check below, the process
    ''' stops with End before the form is ever shown.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim KONTR As Int16
        Dim KOEF As Single
        Dim DLIN As Integer
        Dim RAZM As Long
        Dim IMAEXE As String = "\editext.exe"
        KOEF = 339.411F
        Dim SUMA As Integer
        ' The path is lowercased so that the EndsWith test below does not depend on letter case.
        Dim PUTEXE As String = LCase(Application.ExecutablePath)
        RAZM = FileLen(PUTEXE)
        KONTR = 1
        DLIN = 0
        ' KONTR and DLIN are primed with 1 and 0 before SEMENA gets the path. The values they and
        ' SUMA hold afterwards are what the checks below compare.
        SEMENA(PUTEXE, SUMA, KONTR, DLIN)
        ' SUMA is cut to 16 bits and then folded into 0..32767. For example, 40000 becomes 7232
        ' after subtracting 32768.
        SUMA = SUMA And 65535
        If SUMA > 32767 Then
            SUMA = SUMA - 32768
        End If
        ' End stops the whole application unless the folded sum equals KONTR and the file length
        ' equals KOEF squared, rounded by CLng.
        If Not (SUMA = KONTR) Or Not (RAZM = CLng(KOEF ^ 2)) Then
            End
        End If
        ' A second gate: DLIN must equal the file length, and the program must run under the file
        ' name editext.exe.
        If Not (DLIN = RAZM) Or Not PUTEXE.EndsWith(IMAEXE) Then
            End
        End If
    End Sub

    Private Sub frmTEXT_Activated(ByVal sender As Object, _
              ByVal e As System.EventArgs) _
              Handles MyBase.Activated

        ' The caret is brought back into view whenever the window is activated. This also covers
        ' the return from a modal dialog.
        txtRED.Focus()
        txtRED.SelectionLength = 0       'снимаем выделение
        txtRED.ScrollToCaret()

    End Sub

    Private Sub frmTEXT_Load(ByVal eventSender As System.Object, _
              ByVal eventArgs As System.EventArgs) _
              Handles MyBase.Load

        ' Fresh page and printer settings. The margins are in hundredths of an inch, so the left
        ' margin is about twice the other three.
        prPAGE.PageSettings = New System.Drawing.Printing.PageSettings()
        prPAGE.PrinterSettings = New System.Drawing.Printing.PrinterSettings()
        prPAGE.PageSettings.Margins = New System.Drawing.Printing.Margins(79, 39, 39, 39)
        prPAGE.EnableMetric = True      'показвать в "миллиметрах"
        prPAGE.AllowPrinter = False     'выбор принтера запрещаем
        prPAGE.AllowPaper = True        'разрешаем выбор размера бумаги
        prPAGE.ShowNetwork = False      'запрещаем кнопку "Сеть"
        prPAGE.ShowHelp = False         'запрещаем кнопку "Справка"
        ' Printing uses the editor's font object. The print layout's character width and line
        ' height are measured with it.
        PRINFONT = txtRED.Font          'шрифт при печати равен рабочему

        prPRINT.AllowCurrentPage = False    'запрещаем кнопку "Текущая стр."
        prPRINT.AllowSomePages = True       'разрешаем кнопку "Выборочно"
        prPRINT.AllowSelection = False      'запрещаем кнопку "Выделенный фр."
        prPRINT.AllowPrintToFile = True     'разрешаем вывод в файл
        prPRINT.ShowNetwork = True          'разрешаем кнопку "Сеть"
        prPRINT.ShowHelp = False            'запрещаем кнопку "Справка"

        txtRED.Text = ""        'ликвидируем все пробелы (хз зачем?)
        mnuOTMENA.Enabled = False

        ' Starting folder for the file dialogs. VYBORFILE updates it to the folder of each chosen
        ' file.
        TEKPAP = CurDir()       'рабочий каталог
        KODIR = 0               'шифр по умолчанию всегда ANSI
        WIFR = False            'файл НЕзашифрован

        Dim ARGUM As String
        ' Only the first non-empty argument is opened. ZAGRUZ starts from KODIR 0, but a
        ' byte-order mark in the file can still switch it to UTF-8 or Unicode.
        For Each ARGUM In My.Application.CommandLineArgs
            If ARGUM <> "" Then       'отстрел корневого элемента
                IMF = ARGUM
                ZAGRUZ()
                Exit For
            End If
        Next

        ' IMAFIL is aligned with whatever ZAGRUZ left in IMF, which may be empty. IZM is cleared
        ' here because loading the text fired TextChanged.
        IMAFIL = IMF
        IZM = False
        GORI = True             'вид курсора
        RAZBOR()
        txtRED.Focus()
        txtRED.SelectionLength = 0       'снимаем выделение

    End Sub

    Private Sub frmTEXT_FormClosing(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) _
                    Handles Me.FormClosing

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim V As Integer

        ' ZAPIS leaves IZM True when saving is cancelled or fails. Copying IZM into Cancel
        ' therefore keeps the form open rather than losing the text.
        Cancel = False
        If IZM = True Then
            V = MsgBox("Изменения не записаны! Записать?", _
            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Выход")
            If V = vbCancel Then
                Cancel = True
            ElseIf V = vbYes Then
                ZAPIS()
                Cancel = IZM        'не записано - не выходим
            End If
        End If
        eventArgs.Cancel = Cancel
        If Cancel = False Then
            ' The caret is destroyed only when the form really closes. A cancelled close keeps the
            ' caret.
            DestroyCaret()      'уничтожаем курсор
        End If

    End Sub

    Private Sub frmTEXT_Resize(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles Me.Resize

        ' Clears any selection and keeps the caret visible after the box has been re-laid out.
        txtRED.SelectionLength = 0
        txtRED.ScrollToCaret()

    End Sub

#Region "Курсоры"

    Public Declare Function CreateCaret Lib "user32.dll" _
            (ByVal hwnd As IntPtr, ByVal hbmp As IntPtr, _
            ByVal width As Integer, ByVal height As Integer) _
            As Boolean
    Public Declare Function ShowCaret Lib "user32.dll" _
            (ByVal hwnd As IntPtr) As Boolean
    Public Declare Function DestroyCaret Lib "user32.dll" () As Boolean
    Public Declare Function HideCaret Lib "user32.dll" () As Boolean

    ''' <summary>
    ''' Shows the bitmap caret. Windows allows one caret per thread, so the old caret is hidden and
    ''' destroyed before CreateCaret makes the 9x20 one from KURS.
    ''' </summary>
    Private Sub KURGORI()

        HideCaret()   'убираем курсор
        DestroyCaret()   'уничтожаем курсор
        CreateCaret(txtRED.Handle, KURS, 9, 20)
        ShowCaret(txtRED.Handle)    'показываем курсор

    End Sub

    ''' <summary>
    ''' Same sequence as KURGORI. A zero bitmap handle asks Windows for a solid caret, here 1 pixel
    ''' wide and 20 high.
    ''' </summary>
    Private Sub KURVERT()

        HideCaret()   'убираем курсор
        DestroyCaret()   'уничтожаем курсор
        CreateCaret(txtRED.Handle, 0, 1, 20)
        ShowCaret(txtRED.Handle)    'показываем курсор

    End Sub

#End Region

    Public Sub mnuABOUT_Click(ByVal eventSender As System.Object, _
                         ByVal eventArgs As System.EventArgs) _
                         Handles mnuABOUT.Click

        ' The caret position is saved before the modal dialog. KURSOR restores it because focus
        ' leaving the box can disturb the caret.
        BLOKSEL = txtRED.SelectionStart
        frmABOUT.ShowDialog()   'сдесь сидят кусоры
        KURSOR()

    End Sub

    Public Sub mnuEXIT_Click(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles mnuEXIT.Click

        Me.Close()

    End Sub

    Private Sub mnuVERS_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuVERS.Click

        frmHELP.Tag = "isto"
        BLOKSEL = txtRED.SelectionStart
        frmHELP.ShowDialog()
        KURSOR()

    End Sub

    Private Sub mnuUSER_Click(ByVal eventSender As System.Object, _
               ByVal eventArgs As System.EventArgs) _
               Handles mnuUSER.Click

        frmHELP.Tag = "help"     'выбираем тему
        BLOKSEL = txtRED.SelectionStart
        frmHELP.ShowDialog()
        KURSOR()

    End Sub

    Private Sub mnuVERT_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuVERT.Click

        ' The new caret is shown before GORI changes, and the focus handlers read GORI to decide
        ' whether to rebuild the bitmap caret.
        KURVERT()
        GORI = False

    End Sub

    Private Sub mnuGORI_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuGORI.Click

        KURGORI()
        GORI = True

    End Sub

    Private Sub mnuDATIME_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuDATIME.Click

        BLOKSEL = txtRED.SelectionStart
        ' In a .NET custom format "/" prints the current culture's date separator, so the stamp's
        ' separators depend on regional settings.
        Dim tdt As String = Format(Now, "dd/MM/yyyy  HH:mm:ss")
        ' Mid with a length of 0 returns "", so a caret at the start gives a pure prefix insert.
        ' The selection is not replaced. For example, caret 5 keeps characters 1..5, adds the
        ' stamp, then continues from character 6.
        REDTEXT = Mid(txtRED.Text, 1, BLOKSEL) & tdt & Mid(txtRED.Text, BLOKSEL + 1)
        IZM = True
        txtRED.Text = REDTEXT
        ' KURSOR returns the caret to BLOKSEL, which now sits in front of the inserted stamp.
        KURSOR()

    End Sub

    Private Sub mnuSTAT_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuSTAT.Click

        Dim KOSI, KOSP As Integer
        Dim KODS, CIFR, LBUC, RBUC, PRBU, PRCS, PRNZ, UPSI, PRCH As Integer

        Dim SOATP, SOAST As String

        SOAST = txtRED.Text
        KOSI = Len(SOAST)
        SOATP = ""
        PRBU = 0       'пробел
        PRNZ = 0       'низ
        LBUC = 0       'лат
        RBUC = 0       'рус
        CIFR = 0       'цифры
        UPSI = 0       'упр
        PRCS = 0       'прочий символ
        PRCH = 0       'прочий символ

        ' Each character is classified by its ANSI code from Asc. The order of the ElseIf tests
        ' matters: space, CR and LF are taken before the general control-code and punctuation
        ' ranges. On a Cyrillic code page, 192..255 are the Cyrillic letters counted as Russian.
        For KOSP = 1 To KOSI
            KODS = Asc(Mid(SOAST, KOSP, 1))
            If KODS = 32 Then       'ПРОБЕЛ
                PRBU += 1
            ElseIf KODS = 13 Or KODS = 10 Then       'НИЗ
                PRNZ += 1
            ElseIf KODS > 47 And KODS < 58 Then      'ЦИФРЫ
                CIFR += 1
            ElseIf (KODS > 64 And KODS < 91) Or (KODS > 96 And KODS < 123) Then  'ЛАТ
                LBUC += 1
            ElseIf KODS > 191 And KODS < 256 Then    'РУС
                RBUC += 1
            ElseIf KODS < 32 Then     'УПРАВ.
                UPSI += 1
            ElseIf KODS > 31 And KODS < 128 Then   'ПРОЧ. НИЗ
                PRCS += 1
            ElseIf KODS > 127 And KODS < 192 Then   'ПРОЧ. ВЕРХ
                PRCH += 1
            End If
        Next

        ' CR and LF were counted separately, so halving gives the number of CRLF pairs. One more
        ' line is added when the text does not end in CRLF. For example, "ab" CRLF "cd" gives 2
        ' halved to 1, plus 1, so 2 lines; empty text reports 1 line.
        PRNZ = PRNZ \ 2
        If Strings.Right(SOAST, 2) <> vbCrLf Then
            PRNZ += 1
        End If
        SOATP = SOATP & "ВСЕГО СИМВОЛОВ: " & Str(KOSI) & vbCrLf & vbCrLf
        SOATP = SOATP & "ПРОБЕЛОВ: " & Str(PRBU) & vbCrLf & vbCrLf
        SOATP = SOATP & "СТРОК: " & Str(PRNZ) & vbCrLf & vbCrLf
        SOATP = SOATP & "ЛАТИНСКИХ БУКВ: " & Str(LBUC) & vbCrLf & vbCrLf
        SOATP = SOATP & "РУССКИХ БУКВ: " & Str(RBUC) & vbCrLf & vbCrLf
        SOATP = SOATP & "ЦИФР: " & Str(CIFR) & vbCrLf & vbCrLf
        SOATP = SOATP & "УПРАВЛЯЮЩИХ СИМВОЛОВ: " & Str(UPSI) & vbCrLf & vbCrLf
        SOATP = SOATP & "ПРОЧИХ НИЖНИХ СИМВОЛОВ: " & Str(PRCS) & vbCrLf & vbCrLf
        SOATP = SOATP & "ПРОЧИХ ВЕРХНИХ СИМВОЛОВ: " & Str(PRCH) & vbCrLf & vbCrLf

        MsgBox(SOATP, MsgBoxStyle.Information, "Статистика текста")
        ' The same report is also put on the clipboard.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(SOATP)
        KURSOR()

    End Sub

    Private Sub mnuCUT_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuCUT.Click

        If txtRED.SelectedText = "" Then
            Exit Sub
        End If

        ' Snapshot for the one-step undo. It is taken only after checking that there is something
        ' to cut.
        SOXRAN = txtRED.Text        'сохранение для отмены
        mnuOTMENA.Enabled = True

        BLOKSEL = txtRED.SelectionStart
        BLOKDLI = Len(txtRED.SelectedText)
        BLOKSTR = txtRED.SelectedText
        ' The text is rebuilt around the selection rather than edited in place. For example,
        ' "abcdef" with start 2 and length 2 gives "ab" and "ef", which join to "abef".
        REDTEXT = Mid(txtRED.Text, 1, BLOKSEL) & Mid(txtRED.Text, BLOKSEL + BLOKDLI + 1)
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(BLOKSTR)
        IZM = True
        txtRED.Text = REDTEXT
        KURSOR()

    End Sub

    Private Sub mnuDEL_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuDEL.Click

        If txtRED.SelectedText = "" Then
            Exit Sub
        End If

        SOXRAN = txtRED.Text        'сохранение для отмены
        mnuOTMENA.Enabled = True

        BLOKSEL = txtRED.SelectionStart
        BLOKDLI = Len(txtRED.SelectedText)
        REDTEXT = Mid(txtRED.Text, 1, BLOKSEL) & Mid(txtRED.Text, BLOKSEL + BLOKDLI + 1)
        IZM = True
        txtRED.Text = REDTEXT
        KURSOR()

    End Sub

    Private Sub mnuKOPI_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuKOPI.Click

        If txtRED.SelectedText = "" Then
            Exit Sub
        End If

        BLOKSEL = txtRED.SelectionStart
        ' Copy only reads the selection. Nothing in the box changes, so IZM, the undo snapshot and
        ' the caret are left alone.
        BLOKDLI = txtRED.SelectionLength
        BLOKSTR = txtRED.SelectedText

        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(BLOKSTR)

    End Sub

    Private Sub mnuINS_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuINS.Click

        BLOKSTR = My.Computer.Clipboard.GetText()
        If BLOKSTR = "" Then        'нечего вставлять
            Exit Sub
        End If
        SOXRAN = txtRED.Text        'сохранение для отмены
        mnuOTMENA.Enabled = True

        BLOKSEL = txtRED.SelectionStart
        BLOKDLI = Len(txtRED.SelectedText)
        ' Any selection is replaced by the clipboard text. With no selection, BLOKDLI is 0 and
        ' this is a plain insert at the caret.
        REDTEXT = Mid(txtRED.Text, 1, BLOKSEL) & BLOKSTR & Mid(txtRED.Text, BLOKSEL + BLOKDLI + 1)
        IZM = True
        txtRED.Text = REDTEXT
        KURSOR()

    End Sub

    Private Sub mnuMINI_Click(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles mnuMINI.Click

        Me.WindowState = FormWindowState.Minimized

    End Sub

    Private Sub mnuKODIR_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles mnuCYRLAT.Click, mnuLATCYR.Click

        Dim PRIZ As Integer

        BLOKSEL = txtRED.SelectionStart
        BLOKDLI = Len(txtRED.SelectedText)
        BLOKSTR = txtRED.SelectedText
        If BLOKDLI = 0 Or BLOKSTR = "" Then     'нечего перекодировать
            MsgBox("Блок не отмечен!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The clicked item is told apart by comparing the sender's string form with each item's
        ' Text. If neither matches, PRIZ stays 0 and PEREKOD returns an empty string.
        If sender.ToString = mnuCYRLAT.Text Then
            PRIZ = 1        'кир.->лат.
        ElseIf sender.ToString = mnuLATCYR.Text Then
            PRIZ = -1       'лат.->кир.
        End If

        REDTEXT = Mid(txtRED.Text, 1, BLOKSEL) & (PEREKOD(BLOKSTR, PRIZ)) & _
                Mid(txtRED.Text, BLOKSEL + BLOKDLI + 1)
        IZM = True
        txtRED.Text = REDTEXT
        KURSOR()

    End Sub

    Private Sub mnuLATRUS_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuLATRUS.Click

        Dim IU As Int16
        Dim BLOKINV As String
        BLOKSEL = txtRED.SelectionStart
        BLOKDLI = Len(txtRED.SelectedText)
        Dim BLOKISX As String = txtRED.SelectedText

        If BLOKDLI = 0 Or BLOKISX = "" Then     'нечего перекодировать
            MsgBox("Блок не отмечен!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The table starts as the identity, so any code that is not remapped below comes out
        ' unchanged.
        For IU = 0 To 255
            CAR(IU) = IU               'по умолчанию возвращаем тот же символ
        Next

        Dim LATRUS As String = "АБЦДЕФГЧИЖКЛМНОПЮРСТУВШХЫЗ"
        ' Apostrophe (39) and backtick (96) get fixed codes, and the letters A-Z and a-z are then
        ' mapped by position into LATRUS. For example, "C" (67) takes character 67-64 = 3 of the
        ' string.
        CAR(39) = 220                               'в латинице апостроф на месте буквы Э
        'кириллица, прописные
        For IU = 65 To 90
            ' Asc gives the ANSI code of the Cyrillic letter, which Chr turns back into the same
            ' letter when the table is applied.
            CAR(IU) = Asc(Mid(LATRUS, IU - 64, 1))
        Next
        'пробел на место Ё
        LATRUS = "абцдефгчижклмнопюрстувшхыз"
        CAR(96) = 252
        'кириллица, строчные
        For IU = 97 To 122
            CAR(IU) = Asc(Mid(LATRUS, IU - 96, 1))
        Next

        BLOKINV = BLOKISX
        For IU = 1 To Len(BLOKISX)
            ' Mid used as a statement overwrites one character of the copy in place, so the block
            ' keeps its length. Each character is looked up by its ANSI code from Asc.
            Mid(BLOKINV, IU, 1) = Chr(CAR(Asc(Mid(BLOKISX, IU, 1))))
        Next

        REDTEXT = Mid(txtRED.Text, 1, BLOKSEL) & BLOKINV & Mid(txtRED.Text, BLOKSEL + BLOKDLI + 1)
        IZM = True
        txtRED.Text = REDTEXT
        KURSOR()

    End Sub

    Private Sub mnuRUSLAT_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuRUSLAT.Click

        Dim IU As Int16
        Dim BLOKINV As String
        BLOKSEL = txtRED.SelectionStart
        BLOKDLI = Len(txtRED.SelectedText)
        Dim BLOKISX As String = txtRED.SelectedText

        If BLOKDLI = 0 Or BLOKISX = "" Then     'нечего перекодировать
            MsgBox("Блок не отмечен!", MsgBoxStyle.Information)
            Exit Sub
        End If

        For IU = 0 To 255
            CAR(IU) = IU               'по умолчанию возвращаем тот же символ
        Next

        ' RUSLAT holds one Latin character for each of the 32 codes 192..223; the lowercase string
        ' covers 224..255. For example, code 192 takes character 1 of the string. Codes 168 and
        ' 184 are set separately to "E" and "e".
        Dim RUSLAT As String = "ABVGDEJZIIKLMNOPRSTUFXCHWW'Y'EQA"
        CAR(168) = 69                   'в русском Ё на месте буквы Э
        'кириллица, прописные
        For IU = 192 To 223
            CAR(IU) = Asc(Mid(RUSLAT, IU - 191, 1))
        Next
        'пробел на место ё
        RUSLAT = "abvgdejziiklmnoprstufxchww`y`eqa"
        CAR(184) = 101
        'кириллица, строчные
        For IU = 224 To 255
            CAR(IU) = Asc(Mid(RUSLAT, IU - 223, 1))
        Next

        BLOKINV = BLOKISX
        For IU = 1 To Len(BLOKISX)
            Mid(BLOKINV, IU, 1) = Chr(CAR(Asc(Mid(BLOKISX, IU, 1))))
        Next

        REDTEXT = Mid(txtRED.Text, 1, BLOKSEL) & BLOKINV & Mid(txtRED.Text, BLOKSEL + BLOKDLI + 1)
        IZM = True
        txtRED.Text = REDTEXT
        KURSOR()

    End Sub

#Region "Файловые операции"

    Private Sub mnuNEW_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuNEW.Click

        Dim V As Integer, KODI As String
        If IZM = True Then
            V = MsgBox("Изменения не записаны! Записать?", _
            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Выход")
            If V = vbCancel Then
                Exit Sub
            ElseIf V = vbYes Then
                ZAPIS()
                If IZM Then Exit Sub 'не записано - текст не теряем
            End If
        End If

        ' A new text always starts as ANSI, unencrypted and without a file name, so the first save
        ' goes through the file dialog.
        KODIR = 0
        Select Case KODIR
            Case Is < 0
                KODI = "UTF8"
            Case Is > 0
                KODI = "UNIC"
            Case Else
                KODI = "ANSI"
        End Select

        lblKOD.Text = KODI
        IMF = ""
        ' Clearing Text fires TextChanged and sets IZM, so IZM is reset after this line.
        txtRED.Text = ""        'ликвидируем все пробелы (хз зачем?)
        lblFAIL.Text = IMF
        ToolTip1.SetToolTip(lblFAIL, IMF)
        WIFR = False            'файл НЕзашифрован
        KOWIF = ""
        IZM = False
        RAZBOR()
        Me.Text = " 'editext' - Простой текстовый редактор"

    End Sub

    Private Sub mnuOPEN_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuOPEN.Click

        Dim V As Integer
        If IZM = True Then
            V = MsgBox("Изменения не записаны! Записать?", _
            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Загрузка")
            If V = vbCancel Then
                Exit Sub
            ElseIf V = vbYes Then
                ZAPIS()
                If IZM Then Exit Sub 'не записано - текст не теряем
            End If
        End If

        ' VYBORFILE stores the old file, encoding and encryption flag before KODIR and WIFR are
        ' changed here. That way a failed ZAGRUZ can restore them.
        VYBORFILE(1, "Открыть как ANSI")
        If IMAFIL <> "" Then
            ' KODIR is only a default: ZAGRUZ switches to UTF-8 or Unicode when the file starts
            ' with the matching byte-order mark.
            KODIR = 0               'шифр по умолчанию всегда ANSI
            WIFR = False            'файл НЕзашифрован
            ZAGRUZ()
            RAZBOR()
            txtRED.Focus()
            txtRED.SelectionLength = 0       'снимаем выделение
        End If

    End Sub

    Private Sub mnuOPENUTF_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuOPENUTF.Click

        Dim V As Integer
        If IZM = True Then
            V = MsgBox("Изменения не записаны! Записать?", _
            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Загрузка")
            If V = vbCancel Then
                Exit Sub
            ElseIf V = vbYes Then
                ZAPIS()
                If IZM Then Exit Sub 'не записано - текст не теряем
            End If
        End If

        VYBORFILE(1, "Открыть как UTF8")
        If IMAFIL <> "" Then
            KODIR = -1              'шифр UTF8
            WIFR = False            'файл НЕзашифрован
            ZAGRUZ()
            RAZBOR()
            txtRED.Focus()
            txtRED.SelectionLength = 0       'снимаем выделение
        End If

    End Sub

    Private Sub mnuOPENUNIC_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuOPENUNIC.Click

        Dim V As Integer
        If IZM = True Then
            V = MsgBox("Изменения не записаны! Записать?", _
            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Загрузка")
            If V = vbCancel Then
                Exit Sub
            ElseIf V = vbYes Then
                ZAPIS()
                If IZM Then Exit Sub 'не записано - текст не теряем
            End If
        End If

        VYBORFILE(1, "Открыть как Unicode")
        If IMAFIL <> "" Then
            KODIR = 1              'шифр UNIC
            WIFR = False            'файл НЕзашифрован
            ZAGRUZ()
            RAZBOR()
            txtRED.Focus()
            txtRED.SelectionLength = 0       'снимаем выделение
        End If

    End Sub

    Private Sub mnuOPENKODI_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuOPENKODI.Click

        Dim V As Integer
        If IZM = True Then
            V = MsgBox("Изменения не записаны! Записать?", _
            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Загрузка")
            If V = vbCancel Then
                Exit Sub
            ElseIf V = vbYes Then
                ZAPIS()
                If IZM Then Exit Sub 'не записано - текст не теряем
            End If
        End If

        ' Mode 3 offers only .edt files. ZAGRUZ chooses the encrypted path from the extension, not
        ' from WIFR.
        VYBORFILE(3, "Открыть зашифрованный")
        If IMAFIL <> "" Then
            KODIR = 0               'шифр ANSI
            WIFR = True             'файл зашифрован
            ZAGRUZ()
            RAZBOR()
            txtRED.Focus()
            txtRED.SelectionLength = 0       'снимаем выделение
        End If

    End Sub

    Private Sub mnuSAVEKODI_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuSAVEKODI.Click

        ' The encrypted body is stored through the ANSI code page. Characters outside it would not
        ' survive, hence the warning when the text came from a Unicode file.
        If KODIR <> 0 Then
            If MsgBox("Текст в юникоде! Информация будет потеряна. Продолжать?", _
            MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Шифрование") <> vbYes Then
                Exit Sub
            End If
        End If

        BLOKSEL = txtRED.SelectionStart '------сохраняем позицию курсора
        VYBORFILE(4, "Сохранить зашифрованный")
        If IMAFIL <> "" Then
            KODIR = 0               'шифр ANSI
            ' Clearing the password makes ZAPIS ask for a new one rather than reuse the password
            ' of a file opened earlier.
            KOWIF = ""              'шифр ANSI
            WIFR = True            'файл зашифрован
            ZAPIS()
        End If
        KURSOR()

    End Sub

    Private Sub mnuSAVEAS_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuSAVEAS.Click

        BLOKSEL = txtRED.SelectionStart '------сохраняем позицию курсора
        VYBORFILE(2, "Сохранить как ANSI")
        If IMAFIL <> "" Then
            KODIR = 0               'шифр по умолчанию всегда ANSI
            WIFR = False            'файл НЕзашифрован
            ZAPIS()
        End If
        KURSOR()

    End Sub

    Private Sub mnuSAVEUTF_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuSAVEUTF.Click

        BLOKSEL = txtRED.SelectionStart '------сохраняем позицию курсора
        VYBORFILE(2, "Сохранить как UTF8")
        If IMAFIL <> "" Then
            KODIR = -1              'шифр UTF8
            WIFR = False            'файл НЕзашифрован
            ZAPIS()
        End If
        KURSOR()

    End Sub

    Private Sub mnuSAVEUNIC_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuSAVEUNIC.Click

        BLOKSEL = txtRED.SelectionStart '------сохраняем позицию курсора
        VYBORFILE(2, "Сохранить как Unicode")
        If IMAFIL <> "" Then
            KODIR = 1              'шифр UNIC
            WIFR = False            'файл НЕзашифрован
            ZAPIS()
        End If
        KURSOR()

    End Sub

    Private Sub mnuSAVE_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuSAVE.Click

        BLOKSEL = txtRED.SelectionStart
        ' Saves in the current encoding and mode. With no file name yet, ZAPIS opens the save
        ' dialog itself.
        ZAPIS()         'имя нового текста спрашивает ZAPIS
        KURSOR()

    End Sub

    ''' <summary>
    ''' FF selects the dialog: 1 opens .txt, 2 saves .txt, 3 opens .edt, 4 saves .edt. The chosen
    ''' path is returned in IMAFIL, or "" on cancel. IMF and TEKPAP change only when the dialog is
    ''' confirmed.
    ''' </summary>
    Private Sub VYBORFILE(ByVal FF As Int16, ByVal TIP As String)

        Dim RASH As String
        IMAFIL = IMF
        STARIMF = IMF           'для отката неудавшейся загрузки
        STARKOD = KODIR
        STARWIF = WIFR

        If FF = 1 Then
            If IMF <> "" Then
                RASH = System.IO.Path.GetExtension(IMF)
                ' When the current file is encrypted, the suggested plain name keeps its base name
                ' but takes .txt. GetFileNameWithoutExtension drops the folder, which
                ' InitialDirectory supplies.
                If RASH = ".edt" Then
                    RASH = System.IO.Path.GetFileNameWithoutExtension(IMF)
                    IMAFIL = RASH & ".txt"
                End If
            End If
            diaFILES1.Title = TIP
            diaFILES1.InitialDirectory = TEKPAP
            diaFILES1.Filter = "(*.txt)|*.txt|(*.*)|*.*"
            diaFILES1.FilterIndex = 1
            diaFILES1.RestoreDirectory = False
            diaFILES1.FileName = My.Computer.FileSystem.GetName(IMAFIL)
            If diaFILES1.ShowDialog() = DialogResult.OK Then
                IMAFIL = diaFILES1.FileName
                TEKPAP = My.Computer.FileSystem.GetParentPath(IMAFIL)
                IMF = IMAFIL
            Else
                IMAFIL = ""
            End If
        ElseIf FF = 2 Then
            If IMF <> "" Then
                RASH = System.IO.Path.GetExtension(IMF)
                If RASH = ".edt" Then
                    RASH = System.IO.Path.GetFileNameWithoutExtension(IMF)
                    IMAFIL = RASH & ".txt"
                End If
            End If
            diaFILES2.Title = TIP
            diaFILES2.InitialDirectory = TEKPAP
            diaFILES2.Filter = "(*.txt)|*.txt|(*.*)|*.*"
            diaFILES2.FilterIndex = 1
            diaFILES2.RestoreDirectory = False
            diaFILES2.FileName = My.Computer.FileSystem.GetName(IMAFIL)
            If diaFILES2.ShowDialog() = DialogResult.OK Then
                IMAFIL = diaFILES2.FileName
                TEKPAP = My.Computer.FileSystem.GetParentPath(IMAFIL)
                IMF = IMAFIL
            Else
                IMAFIL = ""
            End If
        ElseIf FF = 3 Then
            ' For the encrypted modes, the suggested name is the current base name with .edt,
            ' whatever the current extension.
            If IMF <> "" Then
                RASH = System.IO.Path.GetFileNameWithoutExtension(IMF)
                IMAFIL = RASH & ".edt"
            End If
            diaFILES1.Title = TIP
            diaFILES1.InitialDirectory = TEKPAP
            diaFILES1.Filter = "(*.edt)|*.edt"
            diaFILES1.FilterIndex = 1
            diaFILES1.RestoreDirectory = False
            diaFILES1.FileName = My.Computer.FileSystem.GetName(IMAFIL)
            If diaFILES1.ShowDialog() = DialogResult.OK Then
                IMAFIL = diaFILES1.FileName
                TEKPAP = My.Computer.FileSystem.GetParentPath(IMAFIL)
                IMF = IMAFIL
            Else
                IMAFIL = ""
            End If
        ElseIf FF = 4 Then
            If IMF <> "" Then
                RASH = System.IO.Path.GetFileNameWithoutExtension(IMF)
                IMAFIL = RASH & ".edt"
            End If
            diaFILES2.Title = TIP
            diaFILES2.InitialDirectory = TEKPAP
            diaFILES2.Filter = "(*.edt)|*.edt"
            diaFILES2.FilterIndex = 1
            diaFILES2.RestoreDirectory = False
            diaFILES2.FileName = My.Computer.FileSystem.GetName(IMAFIL)
            If diaFILES2.ShowDialog() = DialogResult.OK Then
                IMAFIL = diaFILES2.FileName
                TEKPAP = My.Computer.FileSystem.GetParentPath(IMAFIL)
                IMF = IMAFIL
            Else
                IMAFIL = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' The result is the MD5 of the password's ANSI bytes as 32 lowercase hex characters; this is
    ''' what is stored in the .edt header. As a side effect, BAPAR gets the sum of those hex
    ''' characters' codes modulo 256. For example, 32 "a" characters sum to 3104, leaving 32.
    ''' </summary>
    Private Function GETXEW(ByVal STROKA As String) As String

        Dim IB As Integer
        Dim XEW() As Byte
        Dim MD5HASH As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
        XEW = MD5HASH.ComputeHash(System.Text.Encoding.Default.GetBytes(STROKA))
        Dim SB As New System.Text.StringBuilder()
        Dim STRXEW As String

        For IB = 0 To XEW.Length - 1
            SB.Append(XEW(IB).ToString("x2"))
        Next
        STRXEW = SB.ToString()

        BAPAR = 0           'контрольная сумма пароля
        For IB = 1 To Len(STRXEW)
            BAPAR += Asc(Mid(STRXEW, IB, 1))
        Next
        BAPAR = BAPAR Mod 256

        GETXEW = STRXEW

    End Function

    Private Sub ZAGRUZ()

        Dim TEKST As String
        On Error GoTo L0
        ' On Error routes any I/O failure to L0. L0 reports the error, closes every open file
        ' number and falls through to the rollback at L1.
        Dim DLINA As Long = FileLen(IMF)
        If DLINA > 2000000000 Then
            MsgBox("Размер файла больше допустимого", MsgBoxStyle.Critical)
            GoTo L1
        End If

        Dim RASH As String = System.IO.Path.GetExtension(IMF)
        Dim NOMF As Integer = FreeFile()
        Dim BUF As String

        If RASH = ".edt" Then       'зашифрованный файл
            ' An .edt file must hold the 4-character signature, the 32-character hash and at least
            ' one byte of body, hence the minimum of 37.
            If DLINA < 37 Then
                MsgBox("Размер файла меньше допустимого", MsgBoxStyle.Critical)
                GoTo L1
            End If
            FileOpen(NOMF, IMF, OpenMode.Binary)
            BUF = Space(4)
            FileGet(NOMF, BUF)
            If BUF <> "EDT5" Then
                MsgBox("Неверная сигнатура", MsgBoxStyle.Critical)
                FileClose(NOMF)
                GoTo L1
            End If
            BUF = Space(32)
            ' The stored hash is read right after the signature and compared with the hash of each
            ' password typed.
            FileGet(NOMF, BUF)
            ' The loop ends only on a matching hash or an empty answer. An empty answer abandons
            ' loading through L1. Only passwords of 6 to 18 characters are hashed.
            Do
                KOWIF = InputBox("Введите пароль длиной от 6 до 18 символов:", "Ввод пароля", "")
                If KOWIF = "" Then
                    FileClose(NOMF)
                    GoTo L1
                End If
                If Len(KOWIF) > 5 And Len(KOWIF) < 19 Then
                    TEKST = GETXEW(KOWIF)
                End If
                If BUF <> TEKST Then
                    MsgBox("Неверный пароль", MsgBoxStyle.Critical)
                End If
            Loop While BUF <> TEKST
            WIFR = True
            ' Everything after the 36 header bytes is the encrypted body.
            BUF = Space(CInt(DLINA - 36))
            FileGet(NOMF, BUF)
            FileClose(NOMF)
            ReDim ISTR(Len(BUF))
            ReDim BAIT(Len(KOWIF))
            ' The body was read as an ANSI string, so it is converted back to bytes with the same
            ' encoding before PLOKRE. PLOKRE depends on BAPAR, which GETXEW set for the accepted
            ' password.
            ISTR = System.Text.Encoding.Default.GetBytes(BUF)
            BAIT = System.Text.Encoding.Default.GetBytes(KOWIF)
            PLOKRE()
            TEKST = Space(UBound(ISTR))
            ' Decoding the transformed bytes with the ANSI code page yields the plain text.
            TEKST = New String(System.Text.Encoding.Default.GetChars(ISTR))
        Else
            ' Only the first bytes are checked for a byte-order mark: FF FE switches to Unicode,
            ' EF BB BF to UTF-8. Otherwise the caller's KODIR stands. Files of 2 bytes or less
            ' skip the check.
            If DLINA > 2 Then       'проверка сигнатуры кодировки
                FileOpen(NOMF, IMF, OpenMode.Binary)
                BUF = Space(3)
                FileGet(NOMF, BUF)
                If Mid(BUF, 1, 2) = Chr(255) & Chr(254) Then
                    KODIR = 1
                End If
                If Mid(BUF, 1, 3) = Chr(239) & Chr(187) & Chr(191) Then
                    KODIR = -1
                End If
                FileClose(NOMF)
            End If
            If KODIR < 0 Then
                TEKST = My.Computer.FileSystem.ReadAllText(IMF, System.Text.Encoding.UTF8)
            ElseIf KODIR > 0 Then
                TEKST = My.Computer.FileSystem.ReadAllText(IMF, System.Text.Encoding.Unicode)
            Else
                TEKST = My.Computer.FileSystem.ReadAllText(IMF, System.Text.Encoding.Default)
            End If
        End If

        ' A NUL character usually means the wrong encoding was chosen, for example a UTF-16 file
        ' read as ANSI. Loading is then refused and the previous state restored.
        If InStr(1, TEKST, vbNullChar) <> 0 Then
            RASH = "Файл содержит нечитаемые символы и не может быть загружен в редактор." & vbCr
            RASH &= "Проверьте корректность выбранной кодировки!"
            MsgBox(RASH, MsgBoxStyle.Information)
            GoTo L1
        End If

        ' Assigning Text fires TextChanged, which sets IZM. That is why IZM is cleared further
        ' down, after this assignment.
        txtRED.Text = TEKST
        txtRED.SelectionLength = 0

        Select Case KODIR
            Case Is < 0
                BUF = "UTF8"
            Case Is > 0
                BUF = "UNIC"
            Case Else
                BUF = "ANSI"
        End Select
        If WIFR = True Then
            BUF = "WIFR"
        End If

        lblKOD.Text = BUF
        lblFAIL.Text = IMF
        ToolTip1.SetToolTip(lblFAIL, IMF)
        IZM = False
        If IMF <> "" Then
            Me.Text = " " & My.Computer.FileSystem.GetName(IMF) & " - редактируемый файл"
        Else
            Me.Text = " 'editext' - Простой текстовый редактор"
        End If
        Exit Sub

L0:
        MsgBox("Ошибка доступа при чтении файла", MsgBoxStyle.Critical)
        FileClose()
' Reached on any refusal or error: the file name, encoding and encryption flag go back to the
' values saved by VYBORFILE.
L1:     'не загрузили - остаемся с прежним файлом
        IMF = STARIMF
        KODIR = STARKOD
        WIFR = STARWIF

    End Sub

    ''' <summary>
    ''' Applies a byte-by-byte XOR in place to ISTR. The mask depends only on the position, the
    ''' password bytes and BAPAR, so running it twice over the same bytes restores them.
    ''' </summary>
    Private Sub PLOKRE()

        Dim DLKL As Integer
        Dim DLIS As Integer = UBound(ISTR) + 1
        DLKL = UBound(BAIT) + 1
        Dim IB As Integer

        For IB = 1 To DLIS
            ' Mask = (BAIT(IB Mod len) + IB + IB Mod len + 1) Mod 256, then XOR with BAPAR. For
            ' example, with a 6-byte key, IB = 1 uses BAIT(1)+3, and IB = 6 wraps to BAIT(0)+7.
            ISTR(IB - 1) = ISTR(IB - 1) Xor (BAIT(IB Mod DLKL) + IB + IB Mod DLKL + 1) Mod 256 Xor BAPAR
        Next

    End Sub

    Private Sub ZAPIS()

        On Error GoTo L0
        Dim NOMF As Integer
        Dim BUF As String
        Dim TEKST As String = txtRED.Text
        ' A text with no name gets a save dialog first. Cancelling it leaves IMF empty and the
        ' save is abandoned with IZM unchanged.
        If IMF = "" Then
            VYBORFILE(2, "Сохранить как есть")      'новый текст - спрашиваем имя
        End If
        If IMF = "" Then
            Exit Sub
        End If

        If WIFR = True Then
            ' The password is asked for until it has 6 to 18 characters. An empty answer abandons
            ' the save and keeps IZM set.
            If KOWIF = "" Then
                Do
                    KOWIF = InputBox("Введите пароль длиной от 6 до 18 символов:", "Ввод пароля", "")
                    If KOWIF = "" Then
                        Exit Sub
                    End If
                    If Len(KOWIF) < 6 Or Len(KOWIF) > 18 Then
                        KOWIF = ""
                    End If
                Loop While KOWIF = ""
            End If
            ' A binary-mode write does not shorten an existing file, so the old file is deleted
            ' first. Otherwise a tail from a longer earlier version would remain after the new
            ' body.
            If Dir(IMF, FileAttribute.Normal) <> "" Then
                Kill(IMF)
            End If
            NOMF = FreeFile()
            FileOpen(NOMF, IMF, OpenMode.Binary)
            ' Header layout expected by ZAGRUZ: "EDT5", then the 32-character hash, then the body.
            BUF = "EDT5"
            FilePut(NOMF, BUF)
            ' GETXEW also sets BAPAR for this password, which the PLOKRE calls below depend on.
            BUF = GETXEW(KOWIF)
            FilePut(NOMF, BUF)
            ReDim ISTR(Len(TEKST))
            ReDim BAIT(Len(KOWIF))
            ISTR = System.Text.Encoding.Default.GetBytes(TEKST)
            BAIT = System.Text.Encoding.Default.GetBytes(KOWIF)
            ' BUF is built from the transformed bytes between the two PLOKRE calls. The second
            ' call only turns ISTR back into plain bytes, so the encrypted body written is
            ' unaffected.
            PLOKRE()
            BUF = Space(UBound(ISTR))
            BUF = New String(System.Text.Encoding.Default.GetChars(ISTR))
            PLOKRE()
            FilePut(NOMF, BUF)
            FileClose(NOMF)
            BUF = "WIFR"
        Else
            If KODIR < 0 Then
                My.Computer.FileSystem.WriteAllText(IMF, TEKST, False, System.Text.Encoding.UTF8)
            ElseIf KODIR > 0 Then
                My.Computer.FileSystem.WriteAllText(IMF, TEKST, False, System.Text.Encoding.Unicode)
            Else
                My.Computer.FileSystem.WriteAllText(IMF, TEKST, False, System.Text.Encoding.Default)
            End If
            Select Case KODIR
                Case Is < 0
                    BUF = "UTF8"
                Case Is > 0
                    BUF = "UNIC"
                Case Else
                    BUF = "ANSI"
            End Select
        End If

        ' IZM is cleared only after a successful write. The "If IZM Then Exit Sub" checks in the
        ' callers rely on this.
        IZM = False
        lblKOD.Text = BUF
        lblFAIL.Text = IMF
        ToolTip1.SetToolTip(lblFAIL, IMF)
        If IMF <> "" Then
            Me.Text = " " & My.Computer.FileSystem.GetName(IMF) & " - редактируемый файл"
        Else
            Me.Text = " 'editext' - Простой текстовый редактор"
        End If
        RAZBOR()
        Exit Sub

' An error leaves IZM set, so callers treat the text as not saved.
L0:
        MsgBox("Ошибка доступа при сохранении файла", MsgBoxStyle.Critical)
        FileClose()

    End Sub

#End Region

    Private Sub mnuOTMENA_Click(ByVal eventSender As System.Object, _
                eventArgs As System.EventArgs) _
                Handles mnuOTMENA.Click

        BLOKSEL = txtRED.SelectionStart
        ' Restores the snapshot from the last cut, delete or paste. There is a single level, and
        ' the menu item is disabled afterwards.
        txtRED.Text = SOXRAN    'восстанавливаем
        mnuOTMENA.Enabled = False
        KURSOR()

    End Sub

    Private Sub mnuPERENOS_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuPERENOS.Click

        BLOKSEL = txtRED.SelectionStart
        txtRED.WordWrap = mnuPERENOS.Checked
        KURSOR()

    End Sub

    Private Sub mnuPROBEL_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuPROBEL.Click

        Dim IP, IB As Integer
        REDTEXT = txtRED.Text       '-----спрашиваем
        BLOKSEL = txtRED.SelectionStart
        IB = MsgBox("Вы уверены?", MsgBoxStyle.Question + _
                MsgBoxStyle.YesNo, "Удаление лишних пробелов")
        txtRED.SelectionStart = BLOKSEL     'чтоб не мигало
        txtRED.SelectionLength = 0
        If IB = vbNo Then
            Exit Sub
        End If

        IP = 1

        Do
            ' IP is not advanced after a removal, so a run of spaces shrinks one space per pass.
            ' For example, "a" plus three spaces plus "b" becomes "a  b", then "a b".
            IP = InStr(IP, REDTEXT, "  ")
            If IP > 0 Then      'все двойные внутри строки
                REDTEXT = Mid(REDTEXT, 1, IP) & Mid(REDTEXT, IP + 2)
            End If
        Loop While IP > 0

        IP = 1
        Do
            ' Trailing spaces, non-breaking spaces (160) and tabs in front of CRLF are removed one
            ' character per pass. The search restarts at the same IP, so several trailing spaces
            ' go too.
            IP = InStr(IP, REDTEXT, " " & vbCrLf)
            If IP > 0 Then      'все конечные до конца строки
                REDTEXT = Mid(REDTEXT, 1, IP - 1) & Mid(REDTEXT, IP + 1)
            End If
        Loop While IP > 0

        IP = 1
        Do
            IP = InStr(IP, REDTEXT, Chr(160) & vbCrLf)
            If IP > 0 Then      'неразрывные пробелы в конце
                REDTEXT = Mid(REDTEXT, 1, IP - 1) & Mid(REDTEXT, IP + 1)
            End If

        Loop While IP > 0

        IP = 1
        Do
            IP = InStr(IP, REDTEXT, vbTab & vbCrLf)
            If IP > 0 Then      'знаки табуляции в конце
                REDTEXT = Mid(REDTEXT, 1, IP - 1) & Mid(REDTEXT, IP + 1)
            End If

        Loop While IP > 0

        txtRED.Text = REDTEXT
        KURSOR()

    End Sub

    Public Sub mnuPOISK_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuPOISK.Click

        ZAPOI("Поиск вперед")
        If POISKADD = "" Then
            Exit Sub
        End If

        ' The case-sensitive search is started here. mnuPOVTOR repeats it the same way, and
        ' mnuPOVTORIT repeats it ignoring case, both in the last chosen direction.
        NAPRA = 1
        ISKAT(True)

    End Sub

    Private Sub mnuNAZAD_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) _
                Handles mnuNAZAD.Click

        ZAPOI("Поиск назад")
        If POISKADD = "" Then
            Exit Sub
        End If

        NAPRA = -1
        ISKAT(True)

    End Sub

    Private Sub mnuPOVTOR_Click(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                        Handles mnuPOVTOR.Click

        ISKAT(True)

    End Sub

    Private Sub mnuPOVTORIT_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuPOVTORIT.Click

        ISKAT(False)

    End Sub

    Private Sub mnuSELECT_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuSELECT.Click

        txtRED.SelectionStart = 0
        txtRED.SelectionLength = Len(txtRED.Text)

    End Sub

    Private Sub mnuSTROKA_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuSTROKA.Click

        Dim STROX As String
        Dim NOSTR, INSE, IF0, IF1, NOL As Integer

        BLOKSEL = txtRED.SelectionStart
        STROX = InputBox("Введите нужный номер строки:", _
                         "Переход по номеру строки", "")

        If Not (STROX = "") Then
            ' Val gives 0 for non-numeric input, and then the caret stays where it was.
            NOSTR = Val(STROX)
            If NOSTR > 0 Then
                STROX = txtRED.Text
                INSE = -1
                NOL = 0
                Do
                    IF0 = INSE
                    NOL += 1
                    INSE = InStr(INSE + 2, STROX, vbCrLf)
                    IF1 = INSE
                Loop While IF1 > 0 And NOL < NOSTR
                BLOKSEL = IF0 + 1
            End If
        End If

        KURSOR()

    End Sub

#Region "ПОИСК"

    ''' <summary>
    ''' Besides prompting, this converts the escapes [:] into CRLF and [#] into a tab in POISK.
    ''' POISKADD keeps the raw text for the next prompt.
    ''' </summary>
    Private Sub ZAPOI(ByVal ZAG As String)

        Dim IP As Integer
        POISKADD = InputBox("Введите строку для поиска", ZAG, POISKADD)
        If POISKADD = "" Then
            Exit Sub
        End If

        POISK = POISKADD
        IP = 1
        Do          '[:] - конец строки
            IP = InStr(IP, POISK, "[:]")
            If IP > 0 Then
                POISK = Mid(POISK, 1, IP - 1) & vbCrLf & Mid(POISK, IP + 3)
            End If
        Loop While IP > 0

        IP = 1
        Do          '[#] - табуляция
            IP = InStr(IP, POISK, "[#]")
            If IP > 0 Then
                POISK = Mid(POISK, 1, IP - 1) & vbTab & Mid(POISK, IP + 3)
            End If
        Loop While IP > 0

    End Sub

    Private Sub ISKAT(ByVal PRIPO As Boolean)

        Dim NACH As Integer

        If POISK = "" Then
            Exit Sub
        End If

        If NAPRA > 0 Then
            ' SelectionStart is 0-based and InStr is 1-based. Adding 2 skips the character at the
            ' caret, so a repeat does not find the match already selected. For example, a match
            ' selected at 10 makes the next search start at 12.
            NACH = txtRED.SelectionStart + 2
        ElseIf NAPRA < 0 Then
            ' Backward search starts at the character just before the selection, so the current
            ' match is not found again. A caret at 0 gives NACH 0, and the search does not run.
            NACH = txtRED.SelectionStart
        Else
            MsgBox("Повторять нечего", MsgBoxStyle.Information, "Поиск строки")
        End If

        If NACH < 1 Then
            Exit Sub
        End If

        If NAPRA > 0 Then
            If PRIPO Then       'с учетом регистра
                FLPO = InStr(NACH, txtRED.Text, POISK)
            Else
                ' The case-insensitive search uppercases both strings, so positions still line up
                ' with the original text.
                FLPO = InStr(NACH, UCase(txtRED.Text), UCase(POISK))
            End If
        ElseIf NAPRA < 0 Then
            If PRIPO Then
                FLPO = InStrRev(txtRED.Text, POISK, NACH)
            Else
                FLPO = InStrRev(UCase(txtRED.Text), UCase(POISK), NACH)
            End If
        End If

        If FLPO = 0 Then
            MsgBox("Строка не найдена", MsgBoxStyle.Information, "Поиск строки")
            txtRED.SelectionLength = 0
        Else
            ' The match is selected, and RAZBOR updates the line and column display for it.
            txtRED.SelectionStart = FLPO - 1
            txtRED.SelectionLength = Len(POISK)
            RAZBOR()
            txtRED.ScrollToCaret()
        End If

    End Sub

#End Region

#Region "КОМАНДЫ ЗАМЕН"

    Private Sub mnuZAMEN_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuZAMEN.Click

        BLOKSEL = txtRED.SelectionStart     '----вспоминаем
        ZAPROSTR()      'задаем параметры замены
        If POISKADD = "" Or ZAMENADD = "" Then
            Exit Sub
        End If

        ' SMENA sets FLPO to 0 when no match is left or the user cancels. That ends this loop.
        Do
            SMENA()
        Loop While FLPO <> 0    'в конце проверено - перепрвоерка

        KURSOR()

    End Sub

    Private Sub mnuBEZZ_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuBEZZ.Click

        ZAPROSTR()      'задаем параметры замены
        If POISKADD = "" Or ZAMENADD = "" Then
            Exit Sub
        End If

        SMENALL()
        KURSOR()

    End Sub

    ''' <summary>
    ''' Prompts for the old and new strings and converts [:] and [#] in both, as ZAPOI does. An
    ''' empty answer to either prompt stops early, and the callers check both raw strings before
    ''' replacing.
    ''' </summary>
    Private Sub ZAPROSTR()

        Dim IP As Integer
        POISKADD = InputBox("Введите старую строку", "Замена в тексте", POISKADD)
        If POISKADD = "" Then
            Exit Sub
        End If

        POISK = POISKADD
        IP = 1
        Do          '[:] - конец строки
            IP = InStr(IP, POISK, "[:]")
            If IP > 0 Then
                POISK = Mid(POISK, 1, IP - 1) & vbCrLf & Mid(POISK, IP + 3)
            End If
        Loop While IP > 0

        IP = 1
        Do          '[#] - табуляция
            IP = InStr(IP, POISK, "[#]")
            If IP > 0 Then
                POISK = Mid(POISK, 1, IP - 1) & vbTab & Mid(POISK, IP + 3)
            End If
        Loop While IP > 0

        ZAMENADD = InputBox("Введите новую строку", "Замена в тексте", ZAMENADD)
        If ZAMENADD = "" Then
            Exit Sub
        End If

        ZAMENA = ZAMENADD
        IP = 1
        Do
            IP = InStr(IP, ZAMENA, "[:]")
            If IP > 0 Then
                ZAMENA = Mid(ZAMENA, 1, IP - 1) & vbCrLf & Mid(ZAMENA, IP + 3)
            End If
        Loop While IP > 0

        IP = 1
        Do
            IP = InStr(IP, ZAMENA, "[#]")
            If IP > 0 Then
                ZAMENA = Mid(ZAMENA, 1, IP - 1) & vbTab & Mid(ZAMENA, IP + 3)
            End If
        Loop While IP > 0

    End Sub

    ''' <summary>
    ''' Replaces all matches, case-sensitive, starting after the character at the caret. NACH moves
    ''' past each inserted replacement, so a replacement containing the search text is not matched
    ''' again. For example, "x-x-x" with the caret at 0 and "x" replaced by "yy" gives "x-yy-yy", 2
    ''' times.
    ''' </summary>
    Private Sub SMENALL()

        If POISK = "" Then
            Exit Sub
        End If

        BLOKSEL = txtRED.SelectionStart
        Dim NACH As Integer = BLOKSEL + 2
        REDTEXT = txtRED.Text
        Dim KOLZAM As Integer = 0

        Do
            FLPO = InStr(NACH, REDTEXT, POISK)
            If FLPO > 0 Then
                REDTEXT = Mid(REDTEXT, 1, FLPO - 1) & ZAMENA & Mid(REDTEXT, FLPO + Len(POISK))
                NACH = FLPO + Len(ZAMENA)
                KOLZAM += 1
            End If
        Loop While FLPO <> 0

        MsgBox("Заменено" & Str(KOLZAM) & " раз", MsgBoxStyle.Information, "Замена строк")
        txtRED.Text = REDTEXT
        txtRED.SelectionStart = BLOKSEL
        KURSOR()

    End Sub

    Private Sub SMENA()

        If POISK = "" Then
            Exit Sub
        End If

        NAPRA = 1
        ISKAT(True)
        If FLPO = 0 Then
            Exit Sub
        End If

        ' Yes replaces the selected match, No keeps it and moves on, Cancel sets FLPO to 0 to end
        ' the loop in mnuZAMEN.
        Dim OTV As Integer = MsgBox("Заменить?", _
                MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Замена строк")
        If OTV = vbCancel Then
            FLPO = 0
        ElseIf OTV = vbYes Then
            REDTEXT = Mid(txtRED.Text, 1, FLPO - 1) & ZAMENA & Mid(txtRED.Text, FLPO + Len(POISK))
            ' The caret is put back at the start of the replaced text. The next ISKAT then begins
            ' two characters further on.
            OTV = txtRED.SelectionStart
            txtRED.Text = REDTEXT
            txtRED.SelectionStart = OTV
        End If

    End Sub

#End Region

    Private Sub mnuPAGE_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuPAGE.Click

        BLOKSEL = txtRED.SelectionStart     '----вспоминаем
        prPAGE.ShowDialog()
        KURSOR()

    End Sub

#Region "ПЕЧАТЬ"

    Private Sub mnuPRINT_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuPRINT.Click

        Dim IPAG, ISXO0, COPIES, PRST As Integer
        Dim ISXOTX As String
        Dim dResult As DialogResult

        ISXOTX = txtRED.Text
        If ISXOTX = "" Then
            MsgBox("Область печати пуста", MsgBoxStyle.Information)
            Exit Sub
        End If

        STROPRIN = ""   '---очистка строк
        For PRST = 0 To VSEGOSTROK
            MASTROKI(PRST) = ""
        Next

        For IPAG = 0 To VSEGOSTRAN  '---очистка страниц
            For PRST = 0 To VSEGOPAGE
                MASTRAN(IPAG, PRST) = ""
            Next
        Next

        ' Every tab becomes eight spaces. The printed text has no tab stops, and ANASTRO measures
        ' width in characters.
        Do  '--замена символов табуляции
            ISXO0 = InStr(1, ISXOTX, vbTab)
            If ISXO0 > 0 Then
                STROPRIN = STROPRIN & Mid(ISXOTX, 1, ISXO0 - 1) & _
                                      "        "
                ISXOTX = Mid(ISXOTX, ISXO0 + 1)
            End If
        Loop While ISXO0 > 0

        STROPRIN = STROPRIN & ISXOTX

        If Strings.Right(STROPRIN, 2) <> vbCrLf Then
            STROPRIN = STROPRIN & vbCrLf            '--на всякий случай
        End If

        dResult = prPRINT.ShowDialog()  '---диалог печати
        If dResult <> DialogResult.OK Then
            Exit Sub
        End If

        '---обработка диалогового окна
        TIPAGE = Str(prPRINT.PrinterSettings.PrintRange)    'способ печати страниц
        COPIES = prPRINT.PrinterSettings.Copies             'кол-во копий
        prDOC.PrinterSettings.PrinterName = prPRINT.PrinterSettings.PrinterName
        prDOC.DefaultPageSettings = prPAGE.PageSettings
        OTSTRA = 0          'начальная страница (от)
        DOSTRA = -1         'конечная страница (до)
        prDOC.DocumentName = IMF
        If IMF = "" Then
            prDOC.DocumentName = "bezimeni"
        End If

        ' Each copy is a separate Print call. HIPAGE is reset so PrintPage rebuilds the layout for
        ' every copy.
        For PRST = 1 To COPIES
            HIPAGE = 0      '--сброс здесь!
            HISTRO = 0      '--строк на странице
            Try
                prDOC.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next

    End Sub

    Private Sub prDOC_PrintPage(ByVal sender As Object, _
        ByVal ev As System.Drawing.Printing.PrintPageEventArgs) _
        Handles prDOC.PrintPage

        'HIPAGE - ВСЕГО СТРАНИЦ

        Dim KOSTRON(127) As String
        Dim NASTRO As String

        Dim TEK1, TEK2, KODS, TEK0 As Integer
        Dim TEKOB As String
        Dim CFORMAT As StringFormat = StringFormat.GenericTypographic

        ' The layout is built only on the first page event of a Print call. Later events only draw
        ' the prepared page.
        If HIPAGE = 0 Then      '--выполнить при первом проходе
            Dim PAGEHEIGHT, PAGEWIDTH As Integer
            PAGEWIDTH = 0
            PAGEHEIGHT = 0
            KODS = 0
            NASTRO = STROPRIN
            For TEK1 = 1 To VSEGOSTRAN
                NOSTRAN(TEK1) = False
            Next

            ' This MeasureString overload returns the characters fitted and the lines filled
            ' within the margin area. The filled-line count becomes the lines per page.
            ev.Graphics.MeasureString(NASTRO, PRINFONT, _
                ev.MarginBounds.Size, CFORMAT, _
                PAGEWIDTH, PAGEHEIGHT)

            Dim _sizeOfChar As SizeF = ev.Graphics.MeasureString("█", PRINFONT, 80, CFORMAT)
            ' The width of one block character divided into the margin width gives the characters
            ' per printed line. ANASTRO wraps to that count.
            Dim iMaxWidth As Integer = Int(ev.MarginBounds.Width / _sizeOfChar.Width)
            ' Теперь у нас есть общая высота страницы принтера, высота и размеры этого одного символа.
            ' Вычисляем количество допустимых строк на страницу, а затем печатаем количество строк за раз.

            HISTRO = PAGEHEIGHT     'НА ОДНОЙ СТРАНИЦЕ
            Do While NASTRO <> ""
                TEKOB = NASTRO
                ' The text is split at CRLF. A last piece without CRLF runs to the end, and TEK1
                ' is set so Mid skips past it.
                TEK1 = InStr(1, TEKOB, vbCrLf)
                If TEK1 > 0 Then
                    TEKOB = Mid(TEKOB, 1, TEK1 - 1)
                Else        'ПОСЛЕДНЯЯ СТРОКА
                    TEK1 = Len(TEKOB) + 1
                End If

                TEK0 = 0
                ANASTRO(TEKOB, iMaxWidth, KOSTRON, TEK0)
                ' ANASTRO reports more than VSEGOPAGE pieces when one source line is too long.
                ' Printing is then cancelled.
                If TEK0 > VSEGOPAGE Then
                    ev.HasMorePages = False
                    ev.Cancel = True
                    Exit Sub
                End If

                For TEK2 = 1 To TEK0
                    KODS += 1       'СЮДА ЗАНОСЯТСЯ ВСЕ СТРОКИ
                    MASTROKI(KODS) = KOSTRON(TEK2)
                Next TEK2
                NASTRO = Mid(NASTRO, TEK1 + 2)
            Loop

            LISTRAN = KODS      'ВСЕГО СТРОК
            ' Page count is rounded up. For example, 250 lines at 60 per page gives 4 full pages
            ' plus 10 lines, so 5 pages.
            HIPAGE = LISTRAN \ HISTRO   'ВСЕГО СТРАНИЦ (ЕСЛИ ВСЕ ПОЛНЫЕ)
            If LISTRAN Mod HISTRO > 0 Then      'РОВНО ПОЛНЫХ
                HIPAGE += 1     'ЕСЛИ В ПОСЛЕДН. СТРАНИЦ - МЕНЬШЕ НОРМЫ
            End If

            For TEK1 = 1 To HIPAGE      'ИЗ СТРОК - ОБРАТНО НА СТРАНИЦЫ
                For TEK0 = 1 To HISTRO
                    MASTRAN(TEK1, TEK0) = MASTROKI(((TEK1 - 1) * HISTRO) + TEK0)
                Next TEK0
            Next TEK1

            Select Case TIPAGE
                Case " 0"       '0(vtPrintAllPages)	Печатать все страницы.
                    OTSTRA = 1
                    DOSTRA = HIPAGE
                Case " 2"       '2(vtPrintPageRange)     Печатать диапазон страниц.
                    OTSTRA = prPRINT.PrinterSettings.FromPage
                    DOSTRA = prPRINT.PrinterSettings.ToPage
                Case Else
                    MsgBox("Ошибка параметров печати", MsgBoxStyle.Critical)
                    ev.HasMorePages = False
                    ev.Cancel = True
                    Exit Sub
            End Select
            ' Marks the pages in the chosen range. Pages outside it are skipped when drawing.
            For TEK1 = OTSTRA To DOSTRA
                NOSTRAN(TEK1) = True
            Next

            KOSTRA = OTSTRA
        End If

        If NOSTRAN(KOSTRA) Then
            NASTRO = ""
            For TEK1 = 1 To HISTRO
                NASTRO = NASTRO & MASTRAN(KOSTRA, TEK1) & vbCrLf
            Next

            ev.Graphics.DrawString(NASTRO, PRINFONT, _
                Brushes.Black, ev.MarginBounds, CFORMAT)
        End If

        KOSTRA += 1
        ' Printing continues while pages remain in both the document and the range. For example,
        ' with 5 pages and range 2..3, it stops after page 3.
        ev.HasMorePages = (KOSTRA <= HIPAGE And KOSTRA <= DOSTRA)    'закончили страницу

    End Sub

    ''' <summary>
    ''' Word-wraps one source line into MASTR(1..RASTR) at MAXDLI characters. It breaks at the last
    ''' space within the width, or cuts hard at MAXDLI when no space is found there. An empty line
    ''' yields one empty piece.
    ''' </summary>
    Private Sub ANASTRO(ByVal ISXOSTR As String, ByVal MAXDLI As Integer, _
                        ByRef MASTR() As String, ByRef RASTR As Integer)

        RASTR = 0
        If ISXOSTR = "" Then        'пустая строка
            RASTR = 1
            MASTR(RASTR) = ""
        Else
            ' A trailing space makes the last word end in a space like all the others. For
            ' example, "hello world" with MAXDLI 8 breaks at the space at 6, giving "hello" and
            ' then "world".
            ISXOSTR = ISXOSTR & " "
        End If

        Do While ISXOSTR <> ""
            Dim IP As Integer = 0
            Dim IPRED As Integer
            Do          'ищем последний пробел в пределах ширины
                IPRED = IP
                IP = InStr(IP + 1, ISXOSTR, " ")
                If IP = 0 Then
                    Exit Do
                End If
            Loop While IP <= MAXDLI + 1
            If IPRED = 0 Then
                IPRED = MAXDLI
            End If

            RASTR += 1
            ' Past VSEGOPAGE the loop stops and RASTR stays at VSEGOPAGE+1. The caller checks for
            ' that.
            If RASTR > VSEGOPAGE Then
                MsgBox("Слишком много строк", MsgBoxStyle.Critical, "Печать документа")
                Exit Do
            End If
            MASTR(RASTR) = RTrim(Mid(ISXOSTR, 1, IPRED))
            ISXOSTR = LTrim(Mid(ISXOSTR, IPRED + 1))
        Loop

    End Sub

#End Region

    Private Sub txtRED_Enter(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles txtRED.Enter

        ' The edit box makes its own caret when it gains focus, so the bitmap caret has to be
        ' rebuilt on each focus change.
        If GORI = True Then
            KURGORI()
        End If

    End Sub

    Private Sub txtRED_GotFocus(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles txtRED.GotFocus

        If GORI = True Then
            KURGORI()
        End If

    End Sub

    Private Sub txtRED_TextChanged(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles txtRED.TextChanged

        ' Every change, including Text assigned by code, marks the text as modified and refreshes
        ' the status line.
        IZM = True
        RAZBOR()

    End Sub

    Private Sub txtRED_Click(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles txtRED.Click

        RAZBOR()

        If GORI = True Then
            KURGORI()
        End If

    End Sub

    Private Sub txtRED_KeyUp(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.Windows.Forms.KeyEventArgs) _
                    Handles txtRED.KeyUp

        Dim KEY As Integer

        KEY = eventArgs.KeyData
        RAZBOR()
        If GORI = True Then
            ' After a key-up, the bitmap caret is rebuilt only when KeyData is the Alt key alone
            ' or combined with the Alt or Shift modifier. No other keys trigger it.
            If KEY = (Keys.Alt Or Keys.Menu) Or KEY = (Keys.Shift Or Keys.Menu) Or KEY = Keys.Menu Then
                'HOME, END, UP, DOWN, ALT
                KURGORI()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the status line from the caret: line number, column and the character code under the
    ''' caret. An asterisk is added while there are unsaved changes.
    ''' </summary>
    Private Sub RAZBOR()

        Dim NOSTR, NACH, IP As Integer
        Dim POZ As Integer = txtRED.SelectionStart + 1
        Dim STRO As Integer
        Dim SIMV As String
        Dim TEKST As String = txtRED.Text

        IP = 0
        NOSTR = 0
        NACH = 0
        Do          'считаем строки до курсора
            IP = InStr(IP + 1, TEKST, vbCrLf)
            NOSTR += 1
            If IP > 0 And IP < POZ Then
                NACH = IP + 1
            End If
        Loop While IP > 0 And IP < POZ

        STRO = NOSTR
        STOLB = POZ - NACH
        SIMV = Mid(TEKST, POZ, 1)
        KOSIM = 0
        ' At the end of the text there is no character, and the code shows 0. ANSI files show the
        ' code-page value, the other encodings show the UTF-16 code.
        If SIMV <> "" Then
            If KODIR = 0 Then
                KOSIM = Asc(SIMV)
            Else
                KOSIM = AscW(SIMV)
            End If
        End If

        TEKST = "Стр." & Str(STRO) & " | Стлб." & Str(STOLB) & " | Код" & Str(KOSIM) & " |"
        If IZM = True Then
            TEKST &= "* "
        Else
            TEKST &= "  "
        End If
        lblKOOR.Text = TEKST

    End Sub

    ''' <summary>
    ''' Puts the caret back at BLOKSEL with no selection, updates the status line and scrolls it
    ''' into view. Callers set BLOKSEL before replacing the text.
    ''' </summary>
    Private Sub KURSOR()

        txtRED.SelectionStart = BLOKSEL
        txtRED.SelectionLength = 0
        RAZBOR()
        txtRED.ScrollToCaret()

    End Sub

    ''' <summary>
    ''' Converts characters between the two keyboard layouts by position: LAT and KIR are both 74
    ''' characters long, and a character found in the source string is replaced by the one at the
    ''' same index in the other. For example, "Q" at index 1 becomes "Й". The first match wins, so
    ''' ";" becomes "ж" one way and "$" the other. PRIZ 0 returns "".
    ''' </summary>
    Private Function PEREKOD(ByVal STROKA As String, ByVal PRIZ As Integer) As String

        Dim IA, IB As Integer
        Dim KIR As String
        Dim LAT As String = "QWERTYUIOP{}ASDFGHJKL:""|ZXCVBNM<>?@#$%^&qwertyuiop[]asdfghjkl;'\zxcvbnm,./"
        KIR = "ЙЦУКЕНГШЩЗХЪФЫВАПРОЛДЖЭ/ЯЧСМИТЬБЮ,""№;%:?йцукенгшщзхъфывапролджэ\ячсмитьбю."
        Dim ZAM, SIMV, ISKOD, TSEL As String

        If PRIZ > 0 Then        'кир.->лат.
            ISKOD = KIR
            TSEL = LAT
        ElseIf PRIZ < 0 Then    'лат.->кир.
            TSEL = KIR
            ISKOD = LAT
        Else
            PEREKOD = ""
            Exit Function
        End If

        ZAM = STROKA
        For IA = 1 To Len(STROKA)
            SIMV = Mid(STROKA, IA, 1)
            For IB = 1 To Len(ISKOD)
                If SIMV = Mid(ISKOD, IB, 1) Then
                    Exit For
                End If
            Next
            ' When no match is found, the inner loop leaves IB at Len+1, and the character is kept
            ' unchanged.
            If IB <= Len(ISKOD) Then
                SIMV = Mid(TSEL, IB, 1)
                Mid(ZAM, IA, 1) = SIMV
            End If
        Next

        SIMV = ""
        ISKOD = ""
        TSEL = ""
        PEREKOD = ZAM

    End Function

    Private Sub mnuSORTSTRO_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuSORTSTRO.Click

        Dim STWOR As String
        Dim NOSTR, INSE, IF1, KOSTR As Integer

        ' Clearing the array keeps lines from an earlier, longer sort from lingering.
        For NOSTR = 0 To VSEGOSTROK ' очистка массива перед отсортированной строкой
            SRASTRO(NOSTR) = ""
        Next

        'САМА СОРТИРОВКА ТУТ
        STWOR = txtRED.Text
        BAZASTRO = STWOR    'ЗАПОМИНАЕМ ДЛЯ ВОЗВРАТА
        IF1 = 1             'НАЧАЛО СТРОКИ
        NOSTR = 0           'ЮНИТ НОМЕРА СТРОКИ
        INSE = 0            'ИНДЕКС НАЧАЛА СТРОКИ

        ' Lines are split at CRLF into SRASTRO from index 1, and empty lines are skipped. The
        ' result therefore has no blank lines and ends with CRLF after the last line.
        Do          'ЗАКИДЫВАЕМ СТРОКИ В МАССИВ
            INSE = InStr(IF1, STWOR, vbCrLf)
            If INSE > 0 Then
                If INSE > IF1 Then
                    NOSTR += 1
                    SRASTRO(NOSTR) = Mid(STWOR, IF1, INSE - IF1)
                End If
                IF1 = INSE + 2  'СЛЕДУЮЩЕЕ
            End If

        Loop While INSE > 0
        If IF1 <= Len(STWOR) Then   'ПОСЛЕДНЯЯ СТРОКА БЕЗ CR+LF
            NOSTR += 1
            SRASTRO(NOSTR) = Mid(STWOR, IF1)
        End If

        KOSTR = NOSTR       'ЧИСЛО ВАЛЯВШЕХСЯ СТРОК
        STWOR = ""          'ОЧИСТКА СТРОКИ
        ' SRASTRO and the count are passed to SORTSTRO. Entries 1..KOSTR are then joined back with
        ' CRLF.
        SORTSTRO(SRASTRO, KOSTR)
        For NOSTR = 1 To KOSTR
            STWOR = STWOR & SRASTRO(NOSTR) & vbCrLf
        Next
        txtRED.Text = STWOR     'отдаём на погляд
        STWOR = ""

        mnuVERSTRO.Enabled = True       'разрешаем отменить сортировку

    End Sub

#Region "ВЕРНУТЬ СОРТИРОВКУ"

    Private Sub mnuVERSTRO_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuVERSTRO.Click

        Dim PU As Integer

        PU = MsgBox("Внимание!" + vbCr + _
             "Содержимое редактора будет возвращено к значению ДО операции сортировки!" + vbCr + _
             "Вы уверены?", _
            MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
            "Отмена сортировки")

        If PU = vbYes Then
            ' Restores the text saved before sorting. KURSOR then moves the caret to the last
            ' saved BLOKSEL.
            txtRED.Text = BAZASTRO
            txtRED.SelectionStart = 1
            mnuVERSTRO.Enabled = False
        End If

        KURSOR()

    End Sub

#End Region

#Region "ВЫТЯНУТЬ В ЛИНИЮ"

    Private Sub mnuLINIA_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuLINIA.Click

        Dim PU, IF0, IF1 As Integer
        Dim STWOR, STWOR0 As String

        ' Spaces inside lines are kept as they are, hence the reminder to remove double spaces
        ' first.
        PU = MsgBox("Сначала надо удалить двойные пробелы. Уже сделали?", _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                    "Вытянуть в линию")

        If PU <> vbYes Then
            Exit Sub
        End If

        STWOR = txtRED.Text
        LINSTRO = STWOR    'ЗАПОМИНАЕМ ДЛЯ ВОЗВРАТА
        STWOR0 = ""
        IF1 = 1             'НАЧАЛО СТРОКИ
        IF0 = 0             'ИНДЕКС НАЧАЛА СТРОКИ

        ' Each tab becomes one space. An empty piece between two tabs in a row adds nothing, so
        ' "a", tab, tab, "b" gives "a b".
        Do          'ЗАМЕНА ТАБУЛЯЦИИ НА ПРОБЕЛ
            IF0 = InStr(IF1, STWOR, vbTab)
            If IF0 > 0 Then
                If IF0 > IF1 Then
                    STWOR0 = STWOR0 & Mid(STWOR, IF1, IF0 - IF1) + " "
                End If
                IF1 = IF0 + 1  'СЛЕДУЮЩЕЕ
            End If
        Loop While IF0 > 0
        STWOR0 = STWOR0 & Mid(STWOR, IF1)

        STWOR = STWOR0
        STWOR0 = ""
        IF1 = 1             'НАЧАЛО СТРОКИ
        IF0 = 0             'ИНДЕКС НАЧАЛА СТРОКИ

        ' Each line is trimmed and followed by one space, and empty lines are dropped. For
        ' example, "  one " CRLF CRLF "two" becomes "one two".
        Do          'ЗАМЕНА КОНЦА СТРОКИ НА ПРОБЕЛ
            IF0 = InStr(IF1, STWOR, vbCrLf)
            If IF0 > 0 Then
                If IF0 > IF1 Then
                    STWOR0 = STWOR0 & Trim(Mid(STWOR, IF1, IF0 - IF1)) + " "
                End If
                IF1 = IF0 + 2  'СЛЕДУЮЩЕЕ
            End If
        Loop While IF0 > 0
        STWOR0 = STWOR0 & Trim(Mid(STWOR, IF1))
        txtRED.Text = STWOR0

        mnuVERLINA.Enabled = True       'разрешаем отменить вытягивание

        KURSOR()

    End Sub

#End Region

    Private Sub mnuVERLINA_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles mnuVERLINA.Click

        Dim PU As Integer

        PU = MsgBox("Внимание!" + vbCr + _
             "Содержимое редактора будет возвращено к значению ДО операции вытягивания!" + vbCr + _
             "Вы уверены?", _
            MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
            "Отмена вытягивания")

        If PU <> vbYes Then
            Exit Sub
        End If

        txtRED.Text = LINSTRO
        mnuVERLINA.Enabled = False

        KURSOR()

    End Sub

    ''' <summary>
    ''' Normalises line ends: every LF, with or without a CR before it, becomes CRLF, and each line
    ''' is trimmed of spaces. Lone CRs are left alone, and there is no undo.
    ''' </summary>
    Private Sub mnuFORMAT_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles mnuFORMAT.Click

        Dim STWOR, STWOR0 As String
        Dim IF0, IF1, NHST, PU As Integer

        PU = MsgBox("Эта операция необратимо заменит признак конца строки!" + vbCr + _
                    "Вы уверены?", _
            MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
            "Изменение формата строк")
        If PU <> vbYes Then
            Exit Sub
        End If

        STWOR = txtRED.Text
        STWOR0 = ""
        IF1 = 1             'НАЧАЛО СТРОКИ
        NHST = 0            'СЧЕТ
        IF0 = 0             'ИНДЕКС НАЧАЛА СТРОКИ

        Do          'ЗАМЕНА LF НА CRLF
            IF0 = InStr(IF1, STWOR, vbLf)
            If IF0 > 0 Then
                ' InStr from IF1 never returns less than IF1, so empty lines are kept. For
                ' example, "a ", LF, "b", CR, LF, "c" becomes "a", CRLF, "b", CRLF, "c".
                If IF0 >= IF1 Then      'пустые строки тоже, CR перед LF не удваиваем
                    NHST += 1
                    STWOR0 = STWOR0 + Trim(Mid(STWOR, IF1, IF0 - IF1).TrimEnd(vbCr)) + vbCrLf
                End If
                IF1 = IF0 + 1  'СЛЕДУЮЩЕЕ
            End If
        Loop While IF0 > 0
        STWOR0 = STWOR0 + Trim(Mid(STWOR, IF1))
        txtRED.Text = STWOR0

    End Sub

End Class
