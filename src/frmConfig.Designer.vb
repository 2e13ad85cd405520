<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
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
        Me.chkShowFPS = New System.Windows.Forms.CheckBox()
        Me.chkAutoBomb = New System.Windows.Forms.CheckBox()
        Me.chkShowHit = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboChange = New System.Windows.Forms.ComboBox()
        Me.cboBomb = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboBurst = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkShowFPS
        '
        Me.chkShowFPS.AutoSize = True
        Me.chkShowFPS.Location = New System.Drawing.Point(12, 53)
        Me.chkShowFPS.Name = "chkShowFPS"
        Me.chkShowFPS.Size = New System.Drawing.Size(78, 16)
        Me.chkShowFPS.TabIndex = 0
        Me.chkShowFPS.Text = "FPSを表示"
        Me.chkShowFPS.UseVisualStyleBackColor = True
        '
        'chkAutoBomb
        '
        Me.chkAutoBomb.AutoSize = True
        Me.chkAutoBomb.Location = New System.Drawing.Point(12, 86)
        Me.chkAutoBomb.Name = "chkAutoBomb"
        Me.chkAutoBomb.Size = New System.Drawing.Size(71, 16)
        Me.chkAutoBomb.TabIndex = 1
        Me.chkAutoBomb.Text = "オートボム"
        Me.chkAutoBomb.UseVisualStyleBackColor = True
        '
        'chkShowHit
        '
        Me.chkShowHit.AutoSize = True
        Me.chkShowHit.Location = New System.Drawing.Point(12, 122)
        Me.chkShowHit.Name = "chkShowHit"
        Me.chkShowHit.Size = New System.Drawing.Size(101, 16)
        Me.chkShowHit.TabIndex = 2
        Me.chkShowHit.Text = "当たり判定表示"
        Me.chkShowHit.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboBurst)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboBomb)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboChange)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(146, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(166, 187)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "武器チェンジ"
        '
        'cboChange
        '
        Me.cboChange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChange.FormattingEnabled = True
        Me.cboChange.Location = New System.Drawing.Point(8, 34)
        Me.cboChange.Name = "cboChange"
        Me.cboChange.Size = New System.Drawing.Size(132, 20)
        Me.cboChange.TabIndex = 1
        '
        'cboBomb
        '
        Me.cboBomb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBomb.FormattingEnabled = True
        Me.cboBomb.Location = New System.Drawing.Point(8, 89)
        Me.cboBomb.Name = "cboBomb"
        Me.cboBomb.Size = New System.Drawing.Size(132, 20)
        Me.cboBomb.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "クイックマジック（ボム）"
        '
        'cboBurst
        '
        Me.cboBurst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBurst.FormattingEnabled = True
        Me.cboBurst.Location = New System.Drawing.Point(8, 144)
        Me.cboBurst.Name = "cboBurst"
        Me.cboBurst.Size = New System.Drawing.Size(132, 20)
        Me.cboBurst.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "バーストマジック"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(141, 226)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(237, 226)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(335, 261)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkShowHit)
        Me.Controls.Add(Me.chkAutoBomb)
        Me.Controls.Add(Me.chkShowFPS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.Text = "コンフィグ"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkShowFPS As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoBomb As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowHit As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboBurst As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboBomb As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboChange As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
