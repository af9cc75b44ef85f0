<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.gp2 = New System.Windows.Forms.GroupBox
        Me.pGr2 = New System.Windows.Forms.Panel
        Me.pGr3 = New System.Windows.Forms.Panel
        Me.pBt1 = New System.Windows.Forms.Panel
        Me.btSave = New System.Windows.Forms.Button
        Me.btFix = New System.Windows.Forms.Button
        Me.btClear = New System.Windows.Forms.Button
        Me.btEdit = New System.Windows.Forms.Button
        Me.gp4 = New System.Windows.Forms.GroupBox
        Me.btClose = New System.Windows.Forms.Button
        Me.btCopy = New System.Windows.Forms.Button
        Me.btOpen = New System.Windows.Forms.Button
        Me.cbPenetrate = New System.Windows.Forms.CheckBox
        Me.lbReference = New System.Windows.Forms.ListBox
        Me.pGr1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbMapSelect = New System.Windows.Forms.ComboBox
        Me.gbTeam = New System.Windows.Forms.GroupBox
        Me.lb4 = New System.Windows.Forms.Label
        Me.lb2 = New System.Windows.Forms.Label
        Me.lb3 = New System.Windows.Forms.Label
        Me.lb1 = New System.Windows.Forms.Label
        Me.cbLimit2 = New System.Windows.Forms.ComboBox
        Me.cbLimit1 = New System.Windows.Forms.ComboBox
        Me.cbTable2 = New System.Windows.Forms.ComboBox
        Me.cbTable1 = New System.Windows.Forms.ComboBox
        Me.gp3 = New System.Windows.Forms.GroupBox
        Me.btExport = New System.Windows.Forms.Button
        Me.btImport = New System.Windows.Forms.Button
        Me.cpMenu = New System.Windows.Forms.MenuStrip
        Me.FileFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnExport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnExit = New System.Windows.Forms.ToolStripMenuItem
        Me.EditEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnTeamName = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnSerialSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.cpStatus = New System.Windows.Forms.StatusStrip
        Me.tsStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.tsStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ucCDIGraph = New CDIEditor.ucCDIGraph
        Me.tbValue21 = New CDIEditor.TextBoxEx1
        Me.tbValue19 = New CDIEditor.TextBoxEx1
        Me.tbValue17 = New CDIEditor.TextBoxEx1
        Me.tbValue15 = New CDIEditor.TextBoxEx1
        Me.tbValue13 = New CDIEditor.TextBoxEx1
        Me.tbValue11 = New CDIEditor.TextBoxEx1
        Me.tbValue9 = New CDIEditor.TextBoxEx1
        Me.tbValue7 = New CDIEditor.TextBoxEx1
        Me.tbValue5 = New CDIEditor.TextBoxEx1
        Me.tbValue3 = New CDIEditor.TextBoxEx1
        Me.tbValue1 = New CDIEditor.TextBoxEx1
        Me.tbValue22 = New CDIEditor.TextBoxEx1
        Me.tbValue20 = New CDIEditor.TextBoxEx1
        Me.tbValue18 = New CDIEditor.TextBoxEx1
        Me.tbValue16 = New CDIEditor.TextBoxEx1
        Me.tbValue14 = New CDIEditor.TextBoxEx1
        Me.tbValue12 = New CDIEditor.TextBoxEx1
        Me.tbValue10 = New CDIEditor.TextBoxEx1
        Me.tbValue8 = New CDIEditor.TextBoxEx1
        Me.tbValue6 = New CDIEditor.TextBoxEx1
        Me.tbValue4 = New CDIEditor.TextBoxEx1
        Me.tbValue2 = New CDIEditor.TextBoxEx1
        Me.tbValue0 = New CDIEditor.TextBoxEx1
        Me.tbMapName = New CDIEditor.TextBoxExB
        Me.gp2.SuspendLayout()
        Me.pGr2.SuspendLayout()
        Me.pGr3.SuspendLayout()
        Me.pBt1.SuspendLayout()
        Me.gp4.SuspendLayout()
        Me.pGr1.SuspendLayout()
        Me.gbTeam.SuspendLayout()
        Me.gp3.SuspendLayout()
        Me.cpMenu.SuspendLayout()
        Me.cpStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'gp2
        '
        Me.gp2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gp2.Controls.Add(Me.pGr2)
        Me.gp2.Controls.Add(Me.pBt1)
        Me.gp2.Controls.Add(Me.pGr1)
        Me.gp2.Location = New System.Drawing.Point(12, 92)
        Me.gp2.Margin = New System.Windows.Forms.Padding(0)
        Me.gp2.Name = "gp2"
        Me.gp2.Size = New System.Drawing.Size(608, 322)
        Me.gp2.TabIndex = 2
        Me.gp2.TabStop = False
        '
        'pGr2
        '
        Me.pGr2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pGr2.Controls.Add(Me.ucCDIGraph)
        Me.pGr2.Controls.Add(Me.pGr3)
        Me.pGr2.Location = New System.Drawing.Point(4, 33)
        Me.pGr2.Margin = New System.Windows.Forms.Padding(0)
        Me.pGr2.Name = "pGr2"
        Me.pGr2.Size = New System.Drawing.Size(470, 285)
        Me.pGr2.TabIndex = 2
        '
        'pGr3
        '
        Me.pGr3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pGr3.Controls.Add(Me.tbValue21)
        Me.pGr3.Controls.Add(Me.tbValue19)
        Me.pGr3.Controls.Add(Me.tbValue17)
        Me.pGr3.Controls.Add(Me.tbValue15)
        Me.pGr3.Controls.Add(Me.tbValue13)
        Me.pGr3.Controls.Add(Me.tbValue11)
        Me.pGr3.Controls.Add(Me.tbValue9)
        Me.pGr3.Controls.Add(Me.tbValue7)
        Me.pGr3.Controls.Add(Me.tbValue5)
        Me.pGr3.Controls.Add(Me.tbValue3)
        Me.pGr3.Controls.Add(Me.tbValue1)
        Me.pGr3.Controls.Add(Me.tbValue22)
        Me.pGr3.Controls.Add(Me.tbValue20)
        Me.pGr3.Controls.Add(Me.tbValue18)
        Me.pGr3.Controls.Add(Me.tbValue16)
        Me.pGr3.Controls.Add(Me.tbValue14)
        Me.pGr3.Controls.Add(Me.tbValue12)
        Me.pGr3.Controls.Add(Me.tbValue10)
        Me.pGr3.Controls.Add(Me.tbValue8)
        Me.pGr3.Controls.Add(Me.tbValue6)
        Me.pGr3.Controls.Add(Me.tbValue4)
        Me.pGr3.Controls.Add(Me.tbValue2)
        Me.pGr3.Controls.Add(Me.tbValue0)
        Me.pGr3.Location = New System.Drawing.Point(0, 235)
        Me.pGr3.Margin = New System.Windows.Forms.Padding(0)
        Me.pGr3.Name = "pGr3"
        Me.pGr3.Size = New System.Drawing.Size(470, 50)
        Me.pGr3.TabIndex = 1
        '
        'pBt1
        '
        Me.pBt1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBt1.Controls.Add(Me.btSave)
        Me.pBt1.Controls.Add(Me.btFix)
        Me.pBt1.Controls.Add(Me.btClear)
        Me.pBt1.Controls.Add(Me.btEdit)
        Me.pBt1.Controls.Add(Me.gp4)
        Me.pBt1.Location = New System.Drawing.Point(480, 8)
        Me.pBt1.Margin = New System.Windows.Forms.Padding(0)
        Me.pBt1.Name = "pBt1"
        Me.pBt1.Size = New System.Drawing.Size(121, 310)
        Me.pBt1.TabIndex = 1
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(15, 284)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(100, 23)
        Me.btSave.TabIndex = 3
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btFix
        '
        Me.btFix.Location = New System.Drawing.Point(15, 255)
        Me.btFix.Name = "btFix"
        Me.btFix.Size = New System.Drawing.Size(100, 23)
        Me.btFix.TabIndex = 2
        Me.btFix.Text = "Fix"
        Me.btFix.UseVisualStyleBackColor = True
        '
        'btClear
        '
        Me.btClear.Location = New System.Drawing.Point(15, 226)
        Me.btClear.Name = "btClear"
        Me.btClear.Size = New System.Drawing.Size(100, 23)
        Me.btClear.TabIndex = 1
        Me.btClear.Text = "Clear"
        Me.btClear.UseVisualStyleBackColor = True
        '
        'btEdit
        '
        Me.btEdit.Location = New System.Drawing.Point(15, 197)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(100, 23)
        Me.btEdit.TabIndex = 0
        Me.btEdit.Text = "Edit"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'gp4
        '
        Me.gp4.Controls.Add(Me.btClose)
        Me.gp4.Controls.Add(Me.btCopy)
        Me.gp4.Controls.Add(Me.btOpen)
        Me.gp4.Controls.Add(Me.cbPenetrate)
        Me.gp4.Controls.Add(Me.lbReference)
        Me.gp4.Location = New System.Drawing.Point(1, 1)
        Me.gp4.Margin = New System.Windows.Forms.Padding(0)
        Me.gp4.Name = "gp4"
        Me.gp4.Size = New System.Drawing.Size(118, 193)
        Me.gp4.TabIndex = 0
        Me.gp4.TabStop = False
        Me.gp4.Text = "Reference Data"
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(14, 135)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(100, 23)
        Me.btClose.TabIndex = 4
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btCopy
        '
        Me.btCopy.Location = New System.Drawing.Point(14, 164)
        Me.btCopy.Name = "btCopy"
        Me.btCopy.Size = New System.Drawing.Size(100, 23)
        Me.btCopy.TabIndex = 3
        Me.btCopy.Text = "Copy"
        Me.btCopy.UseVisualStyleBackColor = True
        '
        'btOpen
        '
        Me.btOpen.Location = New System.Drawing.Point(14, 108)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(100, 23)
        Me.btOpen.TabIndex = 2
        Me.btOpen.Text = "Open"
        Me.btOpen.UseVisualStyleBackColor = True
        '
        'cbPenetrate
        '
        Me.cbPenetrate.AutoSize = True
        Me.cbPenetrate.Location = New System.Drawing.Point(14, 88)
        Me.cbPenetrate.Name = "cbPenetrate"
        Me.cbPenetrate.Size = New System.Drawing.Size(73, 16)
        Me.cbPenetrate.TabIndex = 1
        Me.cbPenetrate.Text = "Penetrate"
        Me.cbPenetrate.UseVisualStyleBackColor = True
        '
        'lbReference
        '
        Me.lbReference.DisplayMember = "Text"
        Me.lbReference.FormattingEnabled = True
        Me.lbReference.ItemHeight = 12
        Me.lbReference.Location = New System.Drawing.Point(14, 18)
        Me.lbReference.Name = "lbReference"
        Me.lbReference.Size = New System.Drawing.Size(100, 64)
        Me.lbReference.TabIndex = 0
        Me.lbReference.ValueMember = "Value"
        '
        'pGr1
        '
        Me.pGr1.Controls.Add(Me.Label1)
        Me.pGr1.Controls.Add(Me.tbMapName)
        Me.pGr1.Controls.Add(Me.cbMapSelect)
        Me.pGr1.Location = New System.Drawing.Point(4, 8)
        Me.pGr1.Margin = New System.Windows.Forms.Padding(0)
        Me.pGr1.Name = "pGr1"
        Me.pGr1.Size = New System.Drawing.Size(470, 25)
        Me.pGr1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(147, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Title"
        '
        'cbMapSelect
        '
        Me.cbMapSelect.DisplayMember = "Text"
        Me.cbMapSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMapSelect.FormattingEnabled = True
        Me.cbMapSelect.Location = New System.Drawing.Point(13, 1)
        Me.cbMapSelect.MaxDropDownItems = 5
        Me.cbMapSelect.Name = "cbMapSelect"
        Me.cbMapSelect.Size = New System.Drawing.Size(127, 20)
        Me.cbMapSelect.TabIndex = 0
        Me.cbMapSelect.ValueMember = "Value"
        '
        'gbTeam
        '
        Me.gbTeam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTeam.Controls.Add(Me.lb4)
        Me.gbTeam.Controls.Add(Me.lb2)
        Me.gbTeam.Controls.Add(Me.lb3)
        Me.gbTeam.Controls.Add(Me.lb1)
        Me.gbTeam.Controls.Add(Me.cbLimit2)
        Me.gbTeam.Controls.Add(Me.cbLimit1)
        Me.gbTeam.Controls.Add(Me.cbTable2)
        Me.gbTeam.Controls.Add(Me.cbTable1)
        Me.gbTeam.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbTeam.Location = New System.Drawing.Point(12, 27)
        Me.gbTeam.Margin = New System.Windows.Forms.Padding(0)
        Me.gbTeam.Name = "gbTeam"
        Me.gbTeam.Size = New System.Drawing.Size(475, 67)
        Me.gbTeam.TabIndex = 0
        Me.gbTeam.TabStop = False
        Me.gbTeam.Text = "[]"
        '
        'lb4
        '
        Me.lb4.AutoSize = True
        Me.lb4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lb4.Location = New System.Drawing.Point(250, 46)
        Me.lb4.Name = "lb4"
        Me.lb4.Size = New System.Drawing.Size(30, 12)
        Me.lb4.TabIndex = 7
        Me.lb4.Text = "Limit"
        '
        'lb2
        '
        Me.lb2.AutoSize = True
        Me.lb2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lb2.Location = New System.Drawing.Point(250, 20)
        Me.lb2.Name = "lb2"
        Me.lb2.Size = New System.Drawing.Size(30, 12)
        Me.lb2.TabIndex = 5
        Me.lb2.Text = "Limit"
        '
        'lb3
        '
        Me.lb3.AutoSize = True
        Me.lb3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lb3.Location = New System.Drawing.Point(20, 46)
        Me.lb3.Name = "lb3"
        Me.lb3.Size = New System.Drawing.Size(39, 12)
        Me.lb3.TabIndex = 6
        Me.lb3.Text = "Table2"
        '
        'lb1
        '
        Me.lb1.AutoSize = True
        Me.lb1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lb1.Location = New System.Drawing.Point(20, 21)
        Me.lb1.Name = "lb1"
        Me.lb1.Size = New System.Drawing.Size(39, 12)
        Me.lb1.TabIndex = 4
        Me.lb1.Text = "Table1"
        '
        'cbLimit2
        '
        Me.cbLimit2.DisplayMember = "Text"
        Me.cbLimit2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLimit2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbLimit2.FormattingEnabled = True
        Me.cbLimit2.Location = New System.Drawing.Point(300, 40)
        Me.cbLimit2.MaxDropDownItems = 5
        Me.cbLimit2.Name = "cbLimit2"
        Me.cbLimit2.Size = New System.Drawing.Size(121, 20)
        Me.cbLimit2.TabIndex = 3
        Me.cbLimit2.ValueMember = "Value"
        '
        'cbLimit1
        '
        Me.cbLimit1.DisplayMember = "Text"
        Me.cbLimit1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLimit1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbLimit1.FormattingEnabled = True
        Me.cbLimit1.Location = New System.Drawing.Point(300, 15)
        Me.cbLimit1.MaxDropDownItems = 5
        Me.cbLimit1.Name = "cbLimit1"
        Me.cbLimit1.Size = New System.Drawing.Size(121, 20)
        Me.cbLimit1.TabIndex = 1
        Me.cbLimit1.ValueMember = "Value"
        '
        'cbTable2
        '
        Me.cbTable2.DisplayMember = "Text"
        Me.cbTable2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTable2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbTable2.FormattingEnabled = True
        Me.cbTable2.Location = New System.Drawing.Point(90, 40)
        Me.cbTable2.MaxDropDownItems = 5
        Me.cbTable2.Name = "cbTable2"
        Me.cbTable2.Size = New System.Drawing.Size(121, 20)
        Me.cbTable2.TabIndex = 2
        Me.cbTable2.ValueMember = "Value"
        '
        'cbTable1
        '
        Me.cbTable1.DisplayMember = "Text"
        Me.cbTable1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTable1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbTable1.FormattingEnabled = True
        Me.cbTable1.Location = New System.Drawing.Point(90, 15)
        Me.cbTable1.MaxDropDownItems = 5
        Me.cbTable1.Name = "cbTable1"
        Me.cbTable1.Size = New System.Drawing.Size(121, 20)
        Me.cbTable1.TabIndex = 0
        Me.cbTable1.ValueMember = "Value"
        '
        'gp3
        '
        Me.gp3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gp3.Controls.Add(Me.btExport)
        Me.gp3.Controls.Add(Me.btImport)
        Me.gp3.Location = New System.Drawing.Point(493, 27)
        Me.gp3.Margin = New System.Windows.Forms.Padding(0)
        Me.gp3.Name = "gp3"
        Me.gp3.Size = New System.Drawing.Size(127, 67)
        Me.gp3.TabIndex = 1
        Me.gp3.TabStop = False
        '
        'btExport
        '
        Me.btExport.Location = New System.Drawing.Point(14, 35)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(100, 23)
        Me.btExport.TabIndex = 1
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(14, 10)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(100, 23)
        Me.btImport.TabIndex = 0
        Me.btImport.Text = "Import"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'cpMenu
        '
        Me.cpMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileFToolStripMenuItem, Me.EditEToolStripMenuItem, Me.ToolStripMenuItem, Me.HelpAToolStripMenuItem})
        Me.cpMenu.Location = New System.Drawing.Point(0, 0)
        Me.cpMenu.Name = "cpMenu"
        Me.cpMenu.Size = New System.Drawing.Size(632, 24)
        Me.cpMenu.TabIndex = 6
        Me.cpMenu.Text = "MenuStrip1"
        '
        'FileFToolStripMenuItem
        '
        Me.FileFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnImport, Me.mnExport, Me.ToolStripSeparator1, Me.mnPrint, Me.ToolStripSeparator2, Me.mnExit})
        Me.FileFToolStripMenuItem.Name = "FileFToolStripMenuItem"
        Me.FileFToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FileFToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.FileFToolStripMenuItem.Text = "File(&F)"
        '
        'mnImport
        '
        Me.mnImport.Name = "mnImport"
        Me.mnImport.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnImport.ShowShortcutKeys = False
        Me.mnImport.Size = New System.Drawing.Size(152, 22)
        Me.mnImport.Text = "Import(&I)"
        '
        'mnExport
        '
        Me.mnExport.Name = "mnExport"
        Me.mnExport.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnExport.ShowShortcutKeys = False
        Me.mnExport.Size = New System.Drawing.Size(152, 22)
        Me.mnExport.Text = "Export(&E)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'mnPrint
        '
        Me.mnPrint.Name = "mnPrint"
        Me.mnPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnPrint.ShowShortcutKeys = False
        Me.mnPrint.Size = New System.Drawing.Size(152, 22)
        Me.mnPrint.Text = "Print(&P)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'mnExit
        '
        Me.mnExit.Name = "mnExit"
        Me.mnExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnExit.ShowShortcutKeys = False
        Me.mnExit.Size = New System.Drawing.Size(152, 22)
        Me.mnExit.Text = "Exit(&X)"
        '
        'EditEToolStripMenuItem
        '
        Me.EditEToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnTeamName})
        Me.EditEToolStripMenuItem.Name = "EditEToolStripMenuItem"
        Me.EditEToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.EditEToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.EditEToolStripMenuItem.Text = "Edit(&E)"
        '
        'mnTeamName
        '
        Me.mnTeamName.Name = "mnTeamName"
        Me.mnTeamName.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnTeamName.ShowShortcutKeys = False
        Me.mnTeamName.Size = New System.Drawing.Size(152, 22)
        Me.mnTeamName.Text = "Team Name(&T)"
        '
        'ToolStripMenuItem
        '
        Me.ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnSerialSetting})
        Me.ToolStripMenuItem.Name = "ToolStripMenuItem"
        Me.ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.ToolStripMenuItem.Text = "Tool(&T)"
        '
        'mnSerialSetting
        '
        Me.mnSerialSetting.Name = "mnSerialSetting"
        Me.mnSerialSetting.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnSerialSetting.ShowShortcutKeys = False
        Me.mnSerialSetting.Size = New System.Drawing.Size(152, 22)
        Me.mnSerialSetting.Text = "Serial Port (&S)"
        '
        'HelpAToolStripMenuItem
        '
        Me.HelpAToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnHelp, Me.mnVersion})
        Me.HelpAToolStripMenuItem.Name = "HelpAToolStripMenuItem"
        Me.HelpAToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.HelpAToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.HelpAToolStripMenuItem.Text = "Help(&H)"
        '
        'mnHelp
        '
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnHelp.Size = New System.Drawing.Size(152, 22)
        Me.mnHelp.Text = "Help"
        '
        'mnVersion
        '
        Me.mnVersion.Name = "mnVersion"
        Me.mnVersion.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnVersion.ShowShortcutKeys = False
        Me.mnVersion.Size = New System.Drawing.Size(152, 22)
        Me.mnVersion.Text = "Version(&A)"
        '
        'cpStatus
        '
        Me.cpStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsStatusLabel1, Me.tsProgressBar, Me.tsStatusLabel2})
        Me.cpStatus.Location = New System.Drawing.Point(0, 424)
        Me.cpStatus.Name = "cpStatus"
        Me.cpStatus.Size = New System.Drawing.Size(632, 22)
        Me.cpStatus.TabIndex = 3
        Me.cpStatus.Text = "StatusStrip1"
        '
        'tsStatusLabel1
        '
        Me.tsStatusLabel1.AutoSize = False
        Me.tsStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsStatusLabel1.Name = "tsStatusLabel1"
        Me.tsStatusLabel1.Size = New System.Drawing.Size(250, 17)
        Me.tsStatusLabel1.Text = "Status:"
        Me.tsStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsProgressBar
        '
        Me.tsProgressBar.AutoSize = False
        Me.tsProgressBar.Name = "tsProgressBar"
        Me.tsProgressBar.Size = New System.Drawing.Size(150, 16)
        '
        'tsStatusLabel2
        '
        Me.tsStatusLabel2.AutoSize = False
        Me.tsStatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsStatusLabel2.Name = "tsStatusLabel2"
        Me.tsStatusLabel2.Size = New System.Drawing.Size(200, 17)
        Me.tsStatusLabel2.Text = "Message2"
        Me.tsStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucCDIGraph
        '
        Me.ucCDIGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucCDIGraph.BackColor = System.Drawing.Color.Transparent
        Me.ucCDIGraph.CpMap = Nothing
        Me.ucCDIGraph.Handled = False
        Me.ucCDIGraph.Location = New System.Drawing.Point(0, 0)
        Me.ucCDIGraph.Map = Nothing
        Me.ucCDIGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.ucCDIGraph.MinimumSize = New System.Drawing.Size(16, 16)
        Me.ucCDIGraph.Name = "ucCDIGraph"
        Me.ucCDIGraph.Size = New System.Drawing.Size(470, 235)
        Me.ucCDIGraph.TabIndex = 0
        '
        'tbValue21
        '
        Me.tbValue21.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue21.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue21.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue21.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue21.Location = New System.Drawing.Point(396, 28)
        Me.tbValue21.MaxLength = 4
        Me.tbValue21.MaxValue = 50.0!
        Me.tbValue21.MinValue = 20.0!
        Me.tbValue21.Name = "tbValue21"
        Me.tbValue21.Size = New System.Drawing.Size(28, 19)
        Me.tbValue21.TabIndex = 21
        '
        'tbValue19
        '
        Me.tbValue19.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue19.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue19.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue19.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue19.Location = New System.Drawing.Point(360, 28)
        Me.tbValue19.MaxLength = 4
        Me.tbValue19.MaxValue = 50.0!
        Me.tbValue19.MinValue = 20.0!
        Me.tbValue19.Name = "tbValue19"
        Me.tbValue19.Size = New System.Drawing.Size(28, 19)
        Me.tbValue19.TabIndex = 19
        '
        'tbValue17
        '
        Me.tbValue17.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue17.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue17.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue17.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue17.Location = New System.Drawing.Point(324, 28)
        Me.tbValue17.MaxLength = 4
        Me.tbValue17.MaxValue = 50.0!
        Me.tbValue17.MinValue = 20.0!
        Me.tbValue17.Name = "tbValue17"
        Me.tbValue17.Size = New System.Drawing.Size(28, 19)
        Me.tbValue17.TabIndex = 17
        '
        'tbValue15
        '
        Me.tbValue15.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue15.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue15.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue15.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue15.Location = New System.Drawing.Point(288, 28)
        Me.tbValue15.MaxLength = 4
        Me.tbValue15.MaxValue = 50.0!
        Me.tbValue15.MinValue = 20.0!
        Me.tbValue15.Name = "tbValue15"
        Me.tbValue15.Size = New System.Drawing.Size(28, 19)
        Me.tbValue15.TabIndex = 15
        '
        'tbValue13
        '
        Me.tbValue13.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue13.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue13.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue13.Location = New System.Drawing.Point(252, 28)
        Me.tbValue13.MaxLength = 4
        Me.tbValue13.MaxValue = 50.0!
        Me.tbValue13.MinValue = 20.0!
        Me.tbValue13.Name = "tbValue13"
        Me.tbValue13.Size = New System.Drawing.Size(28, 19)
        Me.tbValue13.TabIndex = 13
        '
        'tbValue11
        '
        Me.tbValue11.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue11.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue11.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue11.Location = New System.Drawing.Point(217, 28)
        Me.tbValue11.MaxLength = 4
        Me.tbValue11.MaxValue = 50.0!
        Me.tbValue11.MinValue = 20.0!
        Me.tbValue11.Name = "tbValue11"
        Me.tbValue11.Size = New System.Drawing.Size(28, 19)
        Me.tbValue11.TabIndex = 11
        '
        'tbValue9
        '
        Me.tbValue9.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue9.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue9.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue9.Location = New System.Drawing.Point(182, 28)
        Me.tbValue9.MaxLength = 4
        Me.tbValue9.MaxValue = 50.0!
        Me.tbValue9.MinValue = 20.0!
        Me.tbValue9.Name = "tbValue9"
        Me.tbValue9.Size = New System.Drawing.Size(28, 19)
        Me.tbValue9.TabIndex = 9
        '
        'tbValue7
        '
        Me.tbValue7.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue7.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue7.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue7.Location = New System.Drawing.Point(147, 28)
        Me.tbValue7.MaxLength = 4
        Me.tbValue7.MaxValue = 50.0!
        Me.tbValue7.MinValue = 20.0!
        Me.tbValue7.Name = "tbValue7"
        Me.tbValue7.Size = New System.Drawing.Size(28, 19)
        Me.tbValue7.TabIndex = 7
        '
        'tbValue5
        '
        Me.tbValue5.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue5.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue5.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue5.Location = New System.Drawing.Point(112, 28)
        Me.tbValue5.MaxLength = 4
        Me.tbValue5.MaxValue = 50.0!
        Me.tbValue5.MinValue = 20.0!
        Me.tbValue5.Name = "tbValue5"
        Me.tbValue5.Size = New System.Drawing.Size(28, 19)
        Me.tbValue5.TabIndex = 5
        '
        'tbValue3
        '
        Me.tbValue3.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue3.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue3.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue3.Location = New System.Drawing.Point(77, 28)
        Me.tbValue3.MaxLength = 4
        Me.tbValue3.MaxValue = 50.0!
        Me.tbValue3.MinValue = 20.0!
        Me.tbValue3.Name = "tbValue3"
        Me.tbValue3.Size = New System.Drawing.Size(28, 19)
        Me.tbValue3.TabIndex = 3
        '
        'tbValue1
        '
        Me.tbValue1.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue1.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue1.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue1.Location = New System.Drawing.Point(42, 28)
        Me.tbValue1.MaxLength = 4
        Me.tbValue1.MaxValue = 50.0!
        Me.tbValue1.MinValue = 20.0!
        Me.tbValue1.Name = "tbValue1"
        Me.tbValue1.Size = New System.Drawing.Size(28, 19)
        Me.tbValue1.TabIndex = 1
        '
        'tbValue22
        '
        Me.tbValue22.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue22.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue22.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue22.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue22.Location = New System.Drawing.Point(412, 3)
        Me.tbValue22.MaxLength = 4
        Me.tbValue22.MaxValue = 50.0!
        Me.tbValue22.MinValue = 20.0!
        Me.tbValue22.Name = "tbValue22"
        Me.tbValue22.Size = New System.Drawing.Size(28, 19)
        Me.tbValue22.TabIndex = 22
        '
        'tbValue20
        '
        Me.tbValue20.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue20.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue20.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue20.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue20.Location = New System.Drawing.Point(377, 3)
        Me.tbValue20.MaxLength = 4
        Me.tbValue20.MaxValue = 50.0!
        Me.tbValue20.MinValue = 20.0!
        Me.tbValue20.Name = "tbValue20"
        Me.tbValue20.Size = New System.Drawing.Size(28, 19)
        Me.tbValue20.TabIndex = 20
        '
        'tbValue18
        '
        Me.tbValue18.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue18.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue18.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue18.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue18.Location = New System.Drawing.Point(342, 3)
        Me.tbValue18.MaxLength = 4
        Me.tbValue18.MaxValue = 50.0!
        Me.tbValue18.MinValue = 20.0!
        Me.tbValue18.Name = "tbValue18"
        Me.tbValue18.Size = New System.Drawing.Size(28, 19)
        Me.tbValue18.TabIndex = 18
        '
        'tbValue16
        '
        Me.tbValue16.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue16.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue16.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue16.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue16.Location = New System.Drawing.Point(307, 3)
        Me.tbValue16.MaxLength = 4
        Me.tbValue16.MaxValue = 50.0!
        Me.tbValue16.MinValue = 20.0!
        Me.tbValue16.Name = "tbValue16"
        Me.tbValue16.Size = New System.Drawing.Size(28, 19)
        Me.tbValue16.TabIndex = 16
        '
        'tbValue14
        '
        Me.tbValue14.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue14.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue14.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue14.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue14.Location = New System.Drawing.Point(272, 3)
        Me.tbValue14.MaxLength = 4
        Me.tbValue14.MaxValue = 50.0!
        Me.tbValue14.MinValue = 20.0!
        Me.tbValue14.Name = "tbValue14"
        Me.tbValue14.Size = New System.Drawing.Size(28, 19)
        Me.tbValue14.TabIndex = 14
        '
        'tbValue12
        '
        Me.tbValue12.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue12.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue12.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue12.Location = New System.Drawing.Point(236, 3)
        Me.tbValue12.MaxLength = 4
        Me.tbValue12.MaxValue = 50.0!
        Me.tbValue12.MinValue = 20.0!
        Me.tbValue12.Name = "tbValue12"
        Me.tbValue12.Size = New System.Drawing.Size(28, 19)
        Me.tbValue12.TabIndex = 12
        '
        'tbValue10
        '
        Me.tbValue10.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue10.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue10.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue10.Location = New System.Drawing.Point(201, 3)
        Me.tbValue10.MaxLength = 4
        Me.tbValue10.MaxValue = 50.0!
        Me.tbValue10.MinValue = 20.0!
        Me.tbValue10.Name = "tbValue10"
        Me.tbValue10.Size = New System.Drawing.Size(28, 19)
        Me.tbValue10.TabIndex = 10
        '
        'tbValue8
        '
        Me.tbValue8.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue8.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue8.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue8.Location = New System.Drawing.Point(166, 3)
        Me.tbValue8.MaxLength = 4
        Me.tbValue8.MaxValue = 50.0!
        Me.tbValue8.MinValue = 20.0!
        Me.tbValue8.Name = "tbValue8"
        Me.tbValue8.Size = New System.Drawing.Size(28, 19)
        Me.tbValue8.TabIndex = 8
        '
        'tbValue6
        '
        Me.tbValue6.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue6.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue6.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue6.Location = New System.Drawing.Point(131, 3)
        Me.tbValue6.MaxLength = 4
        Me.tbValue6.MaxValue = 50.0!
        Me.tbValue6.MinValue = 20.0!
        Me.tbValue6.Name = "tbValue6"
        Me.tbValue6.Size = New System.Drawing.Size(28, 19)
        Me.tbValue6.TabIndex = 6
        '
        'tbValue4
        '
        Me.tbValue4.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue4.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue4.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue4.Location = New System.Drawing.Point(96, 3)
        Me.tbValue4.MaxLength = 4
        Me.tbValue4.MaxValue = 50.0!
        Me.tbValue4.MinValue = 20.0!
        Me.tbValue4.Name = "tbValue4"
        Me.tbValue4.Size = New System.Drawing.Size(28, 19)
        Me.tbValue4.TabIndex = 4
        '
        'tbValue2
        '
        Me.tbValue2.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue2.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue2.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue2.Location = New System.Drawing.Point(61, 3)
        Me.tbValue2.MaxLength = 4
        Me.tbValue2.MaxValue = 50.0!
        Me.tbValue2.MinValue = 20.0!
        Me.tbValue2.Name = "tbValue2"
        Me.tbValue2.Size = New System.Drawing.Size(28, 19)
        Me.tbValue2.TabIndex = 2
        '
        'tbValue0
        '
        Me.tbValue0.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_NumNMark
        Me.tbValue0.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbValue0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbValue0.KeyFilter = CDIEditor.TextBoxEx1.usageFlag1.ES_NumberDot
        Me.tbValue0.Location = New System.Drawing.Point(26, 3)
        Me.tbValue0.MaxLength = 4
        Me.tbValue0.MaxValue = 50.0!
        Me.tbValue0.MinValue = 20.0!
        Me.tbValue0.Name = "tbValue0"
        Me.tbValue0.Size = New System.Drawing.Size(28, 19)
        Me.tbValue0.TabIndex = 0
        '
        'tbMapName
        '
        Me.tbMapName.EnabledKey = CDIEditor.TextBoxExB.usageFilter.CD_AlphaNumSpc
        Me.tbMapName.FocusMove = CDIEditor.TextBoxExB.usageFlag2.ES_CrMove
        Me.tbMapName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tbMapName.Location = New System.Drawing.Point(182, 1)
        Me.tbMapName.MaxLength = 15
        Me.tbMapName.Name = "tbMapName"
        Me.tbMapName.Size = New System.Drawing.Size(233, 19)
        Me.tbMapName.TabIndex = 1
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 446)
        Me.Controls.Add(Me.cpStatus)
        Me.Controls.Add(Me.gp3)
        Me.Controls.Add(Me.gbTeam)
        Me.Controls.Add(Me.gp2)
        Me.Controls.Add(Me.cpMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.cpMenu
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "frmMain"
        Me.Text = "CDI R/W Editor"
        Me.gp2.ResumeLayout(False)
        Me.pGr2.ResumeLayout(False)
        Me.pGr3.ResumeLayout(False)
        Me.pGr3.PerformLayout()
        Me.pBt1.ResumeLayout(False)
        Me.gp4.ResumeLayout(False)
        Me.gp4.PerformLayout()
        Me.pGr1.ResumeLayout(False)
        Me.pGr1.PerformLayout()
        Me.gbTeam.ResumeLayout(False)
        Me.gbTeam.PerformLayout()
        Me.gp3.ResumeLayout(False)
        Me.cpMenu.ResumeLayout(False)
        Me.cpMenu.PerformLayout()
        Me.cpStatus.ResumeLayout(False)
        Me.cpStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gp2 As System.Windows.Forms.GroupBox
    Friend WithEvents gbTeam As System.Windows.Forms.GroupBox
    Friend WithEvents gp3 As System.Windows.Forms.GroupBox
    Friend WithEvents btExport As System.Windows.Forms.Button
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents cpMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents pBt1 As System.Windows.Forms.Panel
    Friend WithEvents gp4 As System.Windows.Forms.GroupBox
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents cbPenetrate As System.Windows.Forms.CheckBox
    Friend WithEvents lbReference As System.Windows.Forms.ListBox
    Friend WithEvents pGr1 As System.Windows.Forms.Panel
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents btFix As System.Windows.Forms.Button
    Friend WithEvents btClear As System.Windows.Forms.Button
    Friend WithEvents btEdit As System.Windows.Forms.Button
    Friend WithEvents btCopy As System.Windows.Forms.Button
    Friend WithEvents tbMapName As CDIEditor.TextBoxExB
    Friend WithEvents cbMapSelect As System.Windows.Forms.ComboBox
    Friend WithEvents cbLimit2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbLimit1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbTable2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbTable1 As System.Windows.Forms.ComboBox
    Friend WithEvents pGr2 As System.Windows.Forms.Panel
    Friend WithEvents pGr3 As System.Windows.Forms.Panel
    Friend WithEvents tbValue21 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue19 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue17 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue15 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue13 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue11 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue9 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue7 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue5 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue3 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue1 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue22 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue20 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue18 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue16 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue14 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue12 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue10 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue8 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue6 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue4 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue2 As CDIEditor.TextBoxEx1
    Friend WithEvents tbValue0 As CDIEditor.TextBoxEx1
    Friend WithEvents ucCDIGraph As CDIEditor.ucCDIGraph
    Friend WithEvents lb4 As System.Windows.Forms.Label
    Friend WithEvents lb2 As System.Windows.Forms.Label
    Friend WithEvents lb3 As System.Windows.Forms.Label
    Friend WithEvents lb1 As System.Windows.Forms.Label
    Friend WithEvents cpStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents FileFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnTeamName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnSerialSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents mnHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
