<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComSetting
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbPort = New System.Windows.Forms.Label
        Me.cbPort = New System.Windows.Forms.ComboBox
        Me.lbBaudRate = New System.Windows.Forms.Label
        Me.cbBaudRate = New System.Windows.Forms.ComboBox
        Me.lbDataBits = New System.Windows.Forms.Label
        Me.cbDataBits = New System.Windows.Forms.ComboBox
        Me.lbParity = New System.Windows.Forms.Label
        Me.cbParity = New System.Windows.Forms.ComboBox
        Me.lbStopBits = New System.Windows.Forms.Label
        Me.cbStopBits = New System.Windows.Forms.ComboBox
        Me.lbHandshake = New System.Windows.Forms.Label
        Me.cbHandshake = New System.Windows.Forms.ComboBox
        Me.gbLine = New System.Windows.Forms.GroupBox
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.gbLine.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbPort
        '
        Me.lbPort.AutoSize = True
        Me.lbPort.Location = New System.Drawing.Point(12, 18)
        Me.lbPort.Name = "lbPort"
        Me.lbPort.Text = "Port"
        '
        'cbPort
        '
        Me.cbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPort.Location = New System.Drawing.Point(102, 15)
        Me.cbPort.Name = "cbPort"
        Me.cbPort.Size = New System.Drawing.Size(140, 20)
        Me.cbPort.TabIndex = 0
        '
        'lbBaudRate
        '
        Me.lbBaudRate.AutoSize = True
        Me.lbBaudRate.Location = New System.Drawing.Point(6, 23)
        Me.lbBaudRate.Name = "lbBaudRate"
        Me.lbBaudRate.Text = "Baud Rate"
        '
        'cbBaudRate
        '
        Me.cbBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBaudRate.Location = New System.Drawing.Point(96, 20)
        Me.cbBaudRate.Name = "cbBaudRate"
        Me.cbBaudRate.Size = New System.Drawing.Size(140, 20)
        Me.cbBaudRate.TabIndex = 1
        Me.gbLine.Controls.Add(Me.lbBaudRate)
        Me.gbLine.Controls.Add(Me.cbBaudRate)
        '
        'lbDataBits
        '
        Me.lbDataBits.AutoSize = True
        Me.lbDataBits.Location = New System.Drawing.Point(6, 50)
        Me.lbDataBits.Name = "lbDataBits"
        Me.lbDataBits.Text = "Data Bits"
        '
        'cbDataBits
        '
        Me.cbDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDataBits.Location = New System.Drawing.Point(96, 47)
        Me.cbDataBits.Name = "cbDataBits"
        Me.cbDataBits.Size = New System.Drawing.Size(140, 20)
        Me.cbDataBits.TabIndex = 2
        Me.gbLine.Controls.Add(Me.lbDataBits)
        Me.gbLine.Controls.Add(Me.cbDataBits)
        '
        'lbParity
        '
        Me.lbParity.AutoSize = True
        Me.lbParity.Location = New System.Drawing.Point(6, 77)
        Me.lbParity.Name = "lbParity"
        Me.lbParity.Text = "Parity"
        '
        'cbParity
        '
        Me.cbParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParity.Location = New System.Drawing.Point(96, 74)
        Me.cbParity.Name = "cbParity"
        Me.cbParity.Size = New System.Drawing.Size(140, 20)
        Me.cbParity.TabIndex = 3
        Me.gbLine.Controls.Add(Me.lbParity)
        Me.gbLine.Controls.Add(Me.cbParity)
        '
        'lbStopBits
        '
        Me.lbStopBits.AutoSize = True
        Me.lbStopBits.Location = New System.Drawing.Point(6, 104)
        Me.lbStopBits.Name = "lbStopBits"
        Me.lbStopBits.Text = "Stop Bits"
        '
        'cbStopBits
        '
        Me.cbStopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStopBits.Location = New System.Drawing.Point(96, 101)
        Me.cbStopBits.Name = "cbStopBits"
        Me.cbStopBits.Size = New System.Drawing.Size(140, 20)
        Me.cbStopBits.TabIndex = 4
        Me.gbLine.Controls.Add(Me.lbStopBits)
        Me.gbLine.Controls.Add(Me.cbStopBits)
        '
        'lbHandshake
        '
        Me.lbHandshake.AutoSize = True
        Me.lbHandshake.Location = New System.Drawing.Point(6, 131)
        Me.lbHandshake.Name = "lbHandshake"
        Me.lbHandshake.Text = "Handshake"
        '
        'cbHandshake
        '
        Me.cbHandshake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHandshake.Location = New System.Drawing.Point(96, 128)
        Me.cbHandshake.Name = "cbHandshake"
        Me.cbHandshake.Size = New System.Drawing.Size(140, 20)
        Me.cbHandshake.TabIndex = 5
        Me.gbLine.Controls.Add(Me.lbHandshake)
        Me.gbLine.Controls.Add(Me.cbHandshake)
        '
        'gbLine
        '
        Me.gbLine.Location = New System.Drawing.Point(6, 42)
        Me.gbLine.Name = "gbLine"
        Me.gbLine.Size = New System.Drawing.Size(246, 160)
        Me.gbLine.TabIndex = 1
        Me.gbLine.TabStop = False
        Me.gbLine.Text = "Line"
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(264, 12)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(100, 23)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(264, 41)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(100, 23)
        Me.btCancel.TabIndex = 3
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'frmComSetting
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(376, 214)
        Me.Controls.Add(Me.lbPort)
        Me.Controls.Add(Me.cbPort)
        Me.Controls.Add(Me.gbLine)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmComSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Serial Port"
        Me.gbLine.ResumeLayout(False)
        Me.gbLine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbPort As System.Windows.Forms.Label
    Friend WithEvents cbPort As System.Windows.Forms.ComboBox
    Friend WithEvents lbBaudRate As System.Windows.Forms.Label
    Friend WithEvents cbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents lbDataBits As System.Windows.Forms.Label
    Friend WithEvents cbDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents lbParity As System.Windows.Forms.Label
    Friend WithEvents cbParity As System.Windows.Forms.ComboBox
    Friend WithEvents lbStopBits As System.Windows.Forms.Label
    Friend WithEvents cbStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents lbHandshake As System.Windows.Forms.Label
    Friend WithEvents cbHandshake As System.Windows.Forms.ComboBox
    Friend WithEvents gbLine As System.Windows.Forms.GroupBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
