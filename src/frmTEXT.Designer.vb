<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTEXT
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents mnuNEW As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOPEN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSAVE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSAVEAS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep13 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEXIT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFILE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOTMENA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep21 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuKOPI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCUT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDEL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep22 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPRAV As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents txtRED As System.Windows.Forms.TextBox
    Public WithEvents lblKOOR As System.Windows.Forms.Label
    Public WithEvents lblFAIL As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTEXT))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblKOD = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFILE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNEW = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOPENUTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOPENUNIC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOPENKODI = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSAVE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSAVEAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSAVEUTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSAVEUNIC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSAVEKODI = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPAGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPRINT = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEXIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPRAV = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOTMENA = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuKOPI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSELECT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuISKAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOISK = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNAZAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOVTOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOVTORIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZAMEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBEZZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOPERA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSTROKA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDATIME = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSTAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep31 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPROBEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLATCYR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCYRLAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLATRUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRUSLAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep32 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSORTSTRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVERSTRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep33 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLINIA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVERLINA = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep34 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFORMAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVID = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPERENOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMINI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVERT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGORI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHELP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUSER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVERS = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep41 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuABOUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtRED = New System.Windows.Forms.TextBox()
        Me.lblKOOR = New System.Windows.Forms.Label()
        Me.lblFAIL = New System.Windows.Forms.Label()
        Me.diaFILES1 = New System.Windows.Forms.OpenFileDialog()
        Me.diaFILES2 = New System.Windows.Forms.SaveFileDialog()
        Me.prPAGE = New System.Windows.Forms.PageSetupDialog()
        Me.prPRINT = New System.Windows.Forms.PrintDialog()
        Me.prDOC = New System.Drawing.Printing.PrintDocument()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblKOD
        '
        Me.lblKOD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblKOD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKOD.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblKOD.Location = New System.Drawing.Point(390, 456)
        Me.lblKOD.Name = "lblKOD"
        Me.lblKOD.Size = New System.Drawing.Size(50, 24)
        Me.lblKOD.TabIndex = 4
        Me.lblKOD.Text = "ANSI"
        Me.ToolTip1.SetToolTip(Me.lblKOD, "Кодировка текущего файла")
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFILE, Me.mnuPRAV, Me.mnuISKAT, Me.mnuOPERA, Me.mnuVID, Me.mnuHELP})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(780, 24)
        Me.MainMenu1.TabIndex = 3
        '
        'mnuFILE
        '
        Me.mnuFILE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNEW, Me.sep11, Me.mnuOPEN, Me.mnuOPENUTF, Me.mnuOPENUNIC, Me.mnuOPENKODI, Me.sep12, Me.mnuSAVE, Me.mnuSAVEAS, Me.mnuSAVEUTF, Me.mnuSAVEUNIC, Me.mnuSAVEKODI, Me.sep13, Me.mnuPAGE, Me.mnuPRINT, Me.sep14, Me.mnuEXIT})
        Me.mnuFILE.Name = "mnuFILE"
        Me.mnuFILE.Size = New System.Drawing.Size(48, 20)
        Me.mnuFILE.Text = "Файл"
        '
        'mnuNEW
        '
        Me.mnuNEW.Name = "mnuNEW"
        Me.mnuNEW.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuNEW.Size = New System.Drawing.Size(275, 22)
        Me.mnuNEW.Text = "Создать новый"
        '
        'sep11
        '
        Me.sep11.Name = "sep11"
        Me.sep11.Size = New System.Drawing.Size(272, 6)
        '
        'mnuOPEN
        '
        Me.mnuOPEN.Name = "mnuOPEN"
        Me.mnuOPEN.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuOPEN.Size = New System.Drawing.Size(275, 22)
        Me.mnuOPEN.Text = "Открыть как ANSI"
        '
        'mnuOPENUTF
        '
        Me.mnuOPENUTF.Name = "mnuOPENUTF"
        Me.mnuOPENUTF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuOPENUTF.Size = New System.Drawing.Size(275, 22)
        Me.mnuOPENUTF.Text = "Открыть как UTF8"
        '
        'mnuOPENUNIC
        '
        Me.mnuOPENUNIC.Name = "mnuOPENUNIC"
        Me.mnuOPENUNIC.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuOPENUNIC.Size = New System.Drawing.Size(275, 22)
        Me.mnuOPENUNIC.Text = "Открыть как UNIC"
        '
        'mnuOPENKODI
        '
        Me.mnuOPENKODI.Name = "mnuOPENKODI"
        Me.mnuOPENKODI.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuOPENKODI.Size = New System.Drawing.Size(275, 22)
        Me.mnuOPENKODI.Text = "Открыть с шифром"
        '
        'sep12
        '
        Me.sep12.Name = "sep12"
        Me.sep12.Size = New System.Drawing.Size(272, 6)
        '
        'mnuSAVE
        '
        Me.mnuSAVE.Name = "mnuSAVE"
        Me.mnuSAVE.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSAVE.Size = New System.Drawing.Size(275, 22)
        Me.mnuSAVE.Text = "Сохранить"
        '
        'mnuSAVEAS
        '
        Me.mnuSAVEAS.Name = "mnuSAVEAS"
        Me.mnuSAVEAS.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuSAVEAS.Size = New System.Drawing.Size(275, 22)
        Me.mnuSAVEAS.Text = "Сохранить как ANSI ..."
        '
        'mnuSAVEUTF
        '
        Me.mnuSAVEUTF.Name = "mnuSAVEUTF"
        Me.mnuSAVEUTF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuSAVEUTF.Size = New System.Drawing.Size(275, 22)
        Me.mnuSAVEUTF.Text = "Сохранить как UTF8 ..."
        '
        'mnuSAVEUNIC
        '
        Me.mnuSAVEUNIC.Name = "mnuSAVEUNIC"
        Me.mnuSAVEUNIC.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuSAVEUNIC.Size = New System.Drawing.Size(275, 22)
        Me.mnuSAVEUNIC.Text = "Сохранить как UNIC ..."
        '
        'mnuSAVEKODI
        '
        Me.mnuSAVEKODI.Name = "mnuSAVEKODI"
        Me.mnuSAVEKODI.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuSAVEKODI.Size = New System.Drawing.Size(275, 22)
        Me.mnuSAVEKODI.Text = "Сохранить с шифром"
        '
        'sep13
        '
        Me.sep13.Name = "sep13"
        Me.sep13.Size = New System.Drawing.Size(272, 6)
        '
        'mnuPAGE
        '
        Me.mnuPAGE.Name = "mnuPAGE"
        Me.mnuPAGE.Size = New System.Drawing.Size(275, 22)
        Me.mnuPAGE.Text = "Параметры страницы"
        '
        'mnuPRINT
        '
        Me.mnuPRINT.Name = "mnuPRINT"
        Me.mnuPRINT.Size = New System.Drawing.Size(275, 22)
        Me.mnuPRINT.Text = "Печать..."
        '
        'sep14
        '
        Me.sep14.Name = "sep14"
        Me.sep14.Size = New System.Drawing.Size(272, 6)
        '
        'mnuEXIT
        '
        Me.mnuEXIT.Name = "mnuEXIT"
        Me.mnuEXIT.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.mnuEXIT.Size = New System.Drawing.Size(275, 22)
        Me.mnuEXIT.Text = "Выход"
        '
        'mnuPRAV
        '
        Me.mnuPRAV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOTMENA, Me.sep21, Me.mnuKOPI, Me.mnuINS, Me.mnuCUT, Me.mnuDEL, Me.sep22, Me.mnuSELECT})
        Me.mnuPRAV.Name = "mnuPRAV"
        Me.mnuPRAV.Size = New System.Drawing.Size(59, 20)
        Me.mnuPRAV.Text = "Правка"
        '
        'mnuOTMENA
        '
        Me.mnuOTMENA.Name = "mnuOTMENA"
        Me.mnuOTMENA.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back), System.Windows.Forms.Keys)
        Me.mnuOTMENA.Size = New System.Drawing.Size(232, 22)
        Me.mnuOTMENA.Text = "Отменить"
        '
        'sep21
        '
        Me.sep21.Name = "sep21"
        Me.sep21.Size = New System.Drawing.Size(229, 6)
        '
        'mnuKOPI
        '
        Me.mnuKOPI.Name = "mnuKOPI"
        Me.mnuKOPI.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuKOPI.Size = New System.Drawing.Size(232, 22)
        Me.mnuKOPI.Text = "Копировать"
        '
        'mnuINS
        '
        Me.mnuINS.Name = "mnuINS"
        Me.mnuINS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuINS.Size = New System.Drawing.Size(232, 22)
        Me.mnuINS.Text = "Вставить"
        '
        'mnuCUT
        '
        Me.mnuCUT.Name = "mnuCUT"
        Me.mnuCUT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCUT.Size = New System.Drawing.Size(232, 22)
        Me.mnuCUT.Text = "Вырезать"
        '
        'mnuDEL
        '
        Me.mnuDEL.Name = "mnuDEL"
        Me.mnuDEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuDEL.Size = New System.Drawing.Size(232, 22)
        Me.mnuDEL.Text = "Удалить"
        '
        'sep22
        '
        Me.sep22.Name = "sep22"
        Me.sep22.Size = New System.Drawing.Size(229, 6)
        '
        'mnuSELECT
        '
        Me.mnuSELECT.Name = "mnuSELECT"
        Me.mnuSELECT.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuSELECT.Size = New System.Drawing.Size(232, 22)
        Me.mnuSELECT.Text = "Выделить все"
        '
        'mnuISKAT
        '
        Me.mnuISKAT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPOISK, Me.mnuNAZAD, Me.mnuPOVTOR, Me.mnuPOVTORIT, Me.mnuZAMEN, Me.mnuBEZZ})
        Me.mnuISKAT.Name = "mnuISKAT"
        Me.mnuISKAT.Size = New System.Drawing.Size(54, 20)
        Me.mnuISKAT.Text = "Поиск"
        '
        'mnuPOISK
        '
        Me.mnuPOISK.Name = "mnuPOISK"
        Me.mnuPOISK.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuPOISK.Size = New System.Drawing.Size(265, 22)
        Me.mnuPOISK.Text = "Искать вперед..."
        '
        'mnuNAZAD
        '
        Me.mnuNAZAD.Name = "mnuNAZAD"
        Me.mnuNAZAD.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuNAZAD.Size = New System.Drawing.Size(265, 22)
        Me.mnuNAZAD.Text = "Искать назад..."
        '
        'mnuPOVTOR
        '
        Me.mnuPOVTOR.Name = "mnuPOVTOR"
        Me.mnuPOVTOR.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuPOVTOR.Size = New System.Drawing.Size(265, 22)
        Me.mnuPOVTOR.Text = "Повторить как есть"
        Me.mnuPOVTOR.ToolTipText = "Искать точно как задано"
        '
        'mnuPOVTORIT
        '
        Me.mnuPOVTORIT.Name = "mnuPOVTORIT"
        Me.mnuPOVTORIT.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuPOVTORIT.Size = New System.Drawing.Size(265, 22)
        Me.mnuPOVTORIT.Text = "Повторить без учета"
        Me.mnuPOVTORIT.ToolTipText = "Повторить поиск без учета регистра"
        '
        'mnuZAMEN
        '
        Me.mnuZAMEN.Name = "mnuZAMEN"
        Me.mnuZAMEN.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuZAMEN.Size = New System.Drawing.Size(265, 22)
        Me.mnuZAMEN.Text = "Замена с запросом"
        '
        'mnuBEZZ
        '
        Me.mnuBEZZ.Name = "mnuBEZZ"
        Me.mnuBEZZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuBEZZ.Size = New System.Drawing.Size(265, 22)
        Me.mnuBEZZ.Text = "Замена без запроса"
        '
        'mnuOPERA
        '
        Me.mnuOPERA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSTROKA, Me.mnuDATIME, Me.mnuSTAT, Me.sep31, Me.mnuPROBEL, Me.mnuLATCYR, Me.mnuCYRLAT, Me.mnuLATRUS, Me.mnuRUSLAT, Me.sep32, Me.mnuSORTSTRO, Me.mnuVERSTRO, Me.sep33, Me.mnuLINIA, Me.mnuVERLINA, Me.sep34, Me.mnuFORMAT})
        Me.mnuOPERA.Name = "mnuOPERA"
        Me.mnuOPERA.Size = New System.Drawing.Size(59, 20)
        Me.mnuOPERA.Text = "Сервис"
        '
        'mnuSTROKA
        '
        Me.mnuSTROKA.Name = "mnuSTROKA"
        Me.mnuSTROKA.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuSTROKA.Size = New System.Drawing.Size(265, 22)
        Me.mnuSTROKA.Text = "Переход на строку"
        '
        'mnuDATIME
        '
        Me.mnuDATIME.Name = "mnuDATIME"
        Me.mnuDATIME.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuDATIME.Size = New System.Drawing.Size(265, 22)
        Me.mnuDATIME.Text = "Вставить дату/время"
        '
        'mnuSTAT
        '
        Me.mnuSTAT.Name = "mnuSTAT"
        Me.mnuSTAT.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuSTAT.Size = New System.Drawing.Size(265, 22)
        Me.mnuSTAT.Text = "Статистика"
        '
        'sep31
        '
        Me.sep31.Name = "sep31"
        Me.sep31.Size = New System.Drawing.Size(262, 6)
        '
        'mnuPROBEL
        '
        Me.mnuPROBEL.Name = "mnuPROBEL"
        Me.mnuPROBEL.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuPROBEL.Size = New System.Drawing.Size(265, 22)
        Me.mnuPROBEL.Text = "Удалить пробелы"
        Me.mnuPROBEL.ToolTipText = "Удаление двойных и конечных пробелов"
        '
        'mnuLATCYR
        '
        Me.mnuLATCYR.Name = "mnuLATCYR"
        Me.mnuLATCYR.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuLATCYR.Size = New System.Drawing.Size(265, 22)
        Me.mnuLATCYR.Text = "Латиница в кириллицу"
        Me.mnuLATCYR.ToolTipText = "Исправление неверной раскладки"
        '
        'mnuCYRLAT
        '
        Me.mnuCYRLAT.Name = "mnuCYRLAT"
        Me.mnuCYRLAT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuCYRLAT.Size = New System.Drawing.Size(265, 22)
        Me.mnuCYRLAT.Text = "Кириллица в латиницу"
        Me.mnuCYRLAT.ToolTipText = "Исправление неверной раскладки"
        '
        'mnuLATRUS
        '
        Me.mnuLATRUS.Name = "mnuLATRUS"
        Me.mnuLATRUS.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuLATRUS.Size = New System.Drawing.Size(265, 22)
        Me.mnuLATRUS.Text = "Транслит Lat -> Rus"
        '
        'mnuRUSLAT
        '
        Me.mnuRUSLAT.Name = "mnuRUSLAT"
        Me.mnuRUSLAT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuRUSLAT.Size = New System.Drawing.Size(265, 22)
        Me.mnuRUSLAT.Text = "Транслит Rus -> Lat"
        '
        'sep32
        '
        Me.sep32.Name = "sep32"
        Me.sep32.Size = New System.Drawing.Size(262, 6)
        '
        'mnuSORTSTRO
        '
        Me.mnuSORTSTRO.Name = "mnuSORTSTRO"
        Me.mnuSORTSTRO.Size = New System.Drawing.Size(265, 22)
        Me.mnuSORTSTRO.Text = "Сортировка строк"
        '
        'mnuVERSTRO
        '
        Me.mnuVERSTRO.Enabled = False
        Me.mnuVERSTRO.Name = "mnuVERSTRO"
        Me.mnuVERSTRO.Size = New System.Drawing.Size(265, 22)
        Me.mnuVERSTRO.Text = "Вернуть обратно"
        '
        'sep33
        '
        Me.sep33.Name = "sep33"
        Me.sep33.Size = New System.Drawing.Size(262, 6)
        '
        'mnuLINIA
        '
        Me.mnuLINIA.Name = "mnuLINIA"
        Me.mnuLINIA.Size = New System.Drawing.Size(265, 22)
        Me.mnuLINIA.Text = "Вытянуть в линию"
        '
        'mnuVERLINA
        '
        Me.mnuVERLINA.Enabled = False
        Me.mnuVERLINA.Name = "mnuVERLINA"
        Me.mnuVERLINA.Size = New System.Drawing.Size(265, 22)
        Me.mnuVERLINA.Text = "Вернуть обратно"
        '
        'sep34
        '
        Me.sep34.Name = "sep34"
        Me.sep34.Size = New System.Drawing.Size(262, 6)
        '
        'mnuFORMAT
        '
        Me.mnuFORMAT.Name = "mnuFORMAT"
        Me.mnuFORMAT.Size = New System.Drawing.Size(265, 22)
        Me.mnuFORMAT.Text = "Формат CR+LF"
        Me.mnuFORMAT.ToolTipText = "Перевод формата из Unix в Windows"
        '
        'mnuVID
        '
        Me.mnuVID.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPERENOS, Me.mnuMINI, Me.mnuVERT, Me.mnuGORI})
        Me.mnuVID.Name = "mnuVID"
        Me.mnuVID.Size = New System.Drawing.Size(39, 20)
        Me.mnuVID.Text = "Вид"
        '
        'mnuPERENOS
        '
        Me.mnuPERENOS.Checked = True
        Me.mnuPERENOS.CheckOnClick = True
        Me.mnuPERENOS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuPERENOS.Name = "mnuPERENOS"
        Me.mnuPERENOS.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuPERENOS.Size = New System.Drawing.Size(255, 22)
        Me.mnuPERENOS.Text = "Перенос по словам"
        '
        'mnuMINI
        '
        Me.mnuMINI.Name = "mnuMINI"
        Me.mnuMINI.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuMINI.Size = New System.Drawing.Size(255, 22)
        Me.mnuMINI.Text = "Минимизация окна"
        '
        'mnuVERT
        '
        Me.mnuVERT.Name = "mnuVERT"
        Me.mnuVERT.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuVERT.Size = New System.Drawing.Size(255, 22)
        Me.mnuVERT.Text = "Вертикальный курсор"
        '
        'mnuGORI
        '
        Me.mnuGORI.Name = "mnuGORI"
        Me.mnuGORI.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuGORI.Size = New System.Drawing.Size(255, 22)
        Me.mnuGORI.Text = "Горизонтальный курсор"
        '
        'mnuHELP
        '
        Me.mnuHELP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUSER, Me.mnuVERS, Me.sep41, Me.mnuABOUT})
        Me.mnuHELP.Name = "mnuHELP"
        Me.mnuHELP.Size = New System.Drawing.Size(68, 20)
        Me.mnuHELP.Text = "Помощь"
        '
        'mnuUSER
        '
        Me.mnuUSER.Name = "mnuUSER"
        Me.mnuUSER.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuUSER.Size = New System.Drawing.Size(179, 22)
        Me.mnuUSER.Text = "Использование"
        '
        'mnuVERS
        '
        Me.mnuVERS.Name = "mnuVERS"
        Me.mnuVERS.Size = New System.Drawing.Size(179, 22)
        Me.mnuVERS.Text = "История версий"
        '
        'sep41
        '
        Me.sep41.Name = "sep41"
        Me.sep41.Size = New System.Drawing.Size(176, 6)
        '
        'mnuABOUT
        '
        Me.mnuABOUT.Name = "mnuABOUT"
        Me.mnuABOUT.Size = New System.Drawing.Size(179, 22)
        Me.mnuABOUT.Text = "О программе"
        '
        'txtRED
        '
        Me.txtRED.AcceptsReturn = True
        Me.txtRED.AcceptsTab = True
        Me.txtRED.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRED.BackColor = System.Drawing.SystemColors.Window
        Me.txtRED.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRED.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRED.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtRED.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRED.Location = New System.Drawing.Point(0, 24)
        Me.txtRED.MaxLength = 0
        Me.txtRED.Multiline = True
        Me.txtRED.Name = "txtRED"
        Me.txtRED.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRED.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRED.Size = New System.Drawing.Size(780, 432)
        Me.txtRED.TabIndex = 0
        Me.txtRED.TabStop = False
        '
        'lblKOOR
        '
        Me.lblKOOR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblKOOR.BackColor = System.Drawing.SystemColors.Control
        Me.lblKOOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKOOR.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKOOR.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblKOOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKOOR.Location = New System.Drawing.Point(0, 456)
        Me.lblKOOR.Name = "lblKOOR"
        Me.lblKOOR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKOOR.Size = New System.Drawing.Size(390, 24)
        Me.lblKOOR.TabIndex = 2
        Me.lblKOOR.Text = "Стр. 65000 | Стлб. 9999 | Код 65000 |* "
        '
        'lblFAIL
        '
        Me.lblFAIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFAIL.BackColor = System.Drawing.SystemColors.Control
        Me.lblFAIL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFAIL.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFAIL.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblFAIL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFAIL.Location = New System.Drawing.Point(440, 456)
        Me.lblFAIL.Name = "lblFAIL"
        Me.lblFAIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFAIL.Size = New System.Drawing.Size(340, 24)
        Me.lblFAIL.TabIndex = 1
        '
        'prPRINT
        '
        Me.prPRINT.UseEXDialog = True
        '
        'frmTEXT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(780, 480)
        Me.Controls.Add(Me.lblKOD)
        Me.Controls.Add(Me.txtRED)
        Me.Controls.Add(Me.lblKOOR)
        Me.Controls.Add(Me.lblFAIL)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 48)
        Me.Name = "frmTEXT"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " 'editext' - Простой текстовый редактор"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents diaFILES1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents diaFILES2 As System.Windows.Forms.SaveFileDialog
    Public WithEvents mnuHELP As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUSER As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuABOUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOPERA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPROBEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDATIME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSTROKA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSELECT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOPENUTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSAVEUTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSAVEUNIC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOPENUNIC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblKOD As System.Windows.Forms.Label
    Friend WithEvents sep11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVERS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents prPAGE As System.Windows.Forms.PageSetupDialog
    Friend WithEvents prPRINT As System.Windows.Forms.PrintDialog
    Friend WithEvents mnuPAGE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPRINT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents prDOC As System.Drawing.Printing.PrintDocument
    Friend WithEvents mnuCYRLAT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLATCYR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOPENKODI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSAVEKODI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLATRUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRUSLAT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSTAT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuISKAT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPOISK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPOVTOR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuZAMEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBEZZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSORTSTRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPERENOS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMINI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVERT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGORI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNAZAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVERSTRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLINIA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFORMAT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVERLINA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPOVTORIT As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
