<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnStatusCheck = New System.Windows.Forms.Button
        Me.chkDeleteRegistry = New System.Windows.Forms.CheckBox
        Me.btn1st = New System.Windows.Forms.Button
        Me.btn2nd = New System.Windows.Forms.Button
        Me.lblStatusCheck = New System.Windows.Forms.Label
        Me.txtStatusCheck = New System.Windows.Forms.TextBox
        Me.grpStatusCheck = New System.Windows.Forms.GroupBox
        Me.grp1st = New System.Windows.Forms.GroupBox
        Me.lbl1st = New System.Windows.Forms.Label
        Me.txt1st = New System.Windows.Forms.TextBox
        Me.grp2nd = New System.Windows.Forms.GroupBox
        Me.lbl2nd = New System.Windows.Forms.Label
        Me.txt2nd = New System.Windows.Forms.TextBox
        Me.grpStatusCheck.SuspendLayout()
        Me.grp1st.SuspendLayout()
        Me.grp2nd.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStatusCheck
        '
        Me.btnStatusCheck.Location = New System.Drawing.Point(10, 20)
        Me.btnStatusCheck.Name = "btnStatusCheck"
        Me.btnStatusCheck.Size = New System.Drawing.Size(120, 30)
        Me.btnStatusCheck.TabIndex = 0
        Me.btnStatusCheck.Text = "状態確認"
        Me.btnStatusCheck.UseVisualStyleBackColor = True
        '
        'chkDeleteRegistry
        '
        Me.chkDeleteRegistry.Location = New System.Drawing.Point(20, 60)
        Me.chkDeleteRegistry.Name = "chkDeleteRegistry"
        Me.chkDeleteRegistry.Size = New System.Drawing.Size(170, 20)
        Me.chkDeleteRegistry.TabIndex = 1
        Me.chkDeleteRegistry.Text = "hubusbレジストリを削除する"
        Me.chkDeleteRegistry.UseVisualStyleBackColor = True
        '
        'btn1st
        '
        Me.btn1st.Location = New System.Drawing.Point(10, 20)
        Me.btn1st.Name = "btn1st"
        Me.btn1st.Size = New System.Drawing.Size(120, 30)
        Me.btn1st.TabIndex = 2
        Me.btn1st.Text = "第一段階実施"
        Me.btn1st.UseVisualStyleBackColor = True
        '
        'btn2nd
        '
        Me.btn2nd.Location = New System.Drawing.Point(10, 20)
        Me.btn2nd.Name = "btn2nd"
        Me.btn2nd.Size = New System.Drawing.Size(120, 30)
        Me.btn2nd.TabIndex = 3
        Me.btn2nd.Text = "第二段階実施"
        Me.btn2nd.UseVisualStyleBackColor = True
        '
        'lblStatusCheck
        '
        Me.lblStatusCheck.Location = New System.Drawing.Point(140, 20)
        Me.lblStatusCheck.Name = "lblStatusCheck"
        Me.lblStatusCheck.Size = New System.Drawing.Size(220, 30)
        Me.lblStatusCheck.TabIndex = 4
        Me.lblStatusCheck.Text = "現在のパソコンの状態を確認します。"
        Me.lblStatusCheck.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStatusCheck
        '
        Me.txtStatusCheck.Location = New System.Drawing.Point(10, 60)
        Me.txtStatusCheck.Multiline = True
        Me.txtStatusCheck.Name = "txtStatusCheck"
        Me.txtStatusCheck.ReadOnly = True
        Me.txtStatusCheck.Size = New System.Drawing.Size(350, 90)
        Me.txtStatusCheck.TabIndex = 5
        '
        'grpStatusCheck
        '
        Me.grpStatusCheck.Controls.Add(Me.btnStatusCheck)
        Me.grpStatusCheck.Controls.Add(Me.txtStatusCheck)
        Me.grpStatusCheck.Controls.Add(Me.lblStatusCheck)
        Me.grpStatusCheck.Enabled = False
        Me.grpStatusCheck.Location = New System.Drawing.Point(10, 10)
        Me.grpStatusCheck.Name = "grpStatusCheck"
        Me.grpStatusCheck.Size = New System.Drawing.Size(370, 160)
        Me.grpStatusCheck.TabIndex = 6
        Me.grpStatusCheck.TabStop = False
        Me.grpStatusCheck.Text = "状態確認"
        '
        'grp1st
        '
        Me.grp1st.Controls.Add(Me.lbl1st)
        Me.grp1st.Controls.Add(Me.txt1st)
        Me.grp1st.Controls.Add(Me.btn1st)
        Me.grp1st.Enabled = False
        Me.grp1st.Location = New System.Drawing.Point(10, 180)
        Me.grp1st.Name = "grp1st"
        Me.grp1st.Size = New System.Drawing.Size(370, 140)
        Me.grp1st.TabIndex = 7
        Me.grp1st.TabStop = False
        Me.grp1st.Text = "第一段階"
        '
        'lbl1st
        '
        Me.lbl1st.Location = New System.Drawing.Point(140, 20)
        Me.lbl1st.Name = "lbl1st"
        Me.lbl1st.Size = New System.Drawing.Size(220, 30)
        Me.lbl1st.TabIndex = 4
        Me.lbl1st.Text = "スパイウェアの無効化の準備を行います。"
        Me.lbl1st.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt1st
        '
        Me.txt1st.Location = New System.Drawing.Point(10, 60)
        Me.txt1st.Multiline = True
        Me.txt1st.Name = "txt1st"
        Me.txt1st.ReadOnly = True
        Me.txt1st.Size = New System.Drawing.Size(350, 70)
        Me.txt1st.TabIndex = 3
        '
        'grp2nd
        '
        Me.grp2nd.Controls.Add(Me.lbl2nd)
        Me.grp2nd.Controls.Add(Me.txt2nd)
        Me.grp2nd.Controls.Add(Me.btn2nd)
        Me.grp2nd.Controls.Add(Me.chkDeleteRegistry)
        Me.grp2nd.Enabled = False
        Me.grp2nd.Location = New System.Drawing.Point(10, 330)
        Me.grp2nd.Name = "grp2nd"
        Me.grp2nd.Size = New System.Drawing.Size(370, 170)
        Me.grp2nd.TabIndex = 8
        Me.grp2nd.TabStop = False
        Me.grp2nd.Text = "第二段階"
        '
        'lbl2nd
        '
        Me.lbl2nd.Location = New System.Drawing.Point(140, 20)
        Me.lbl2nd.Name = "lbl2nd"
        Me.lbl2nd.Size = New System.Drawing.Size(220, 30)
        Me.lbl2nd.TabIndex = 5
        Me.lbl2nd.Text = "スパイウェアの削除を行います。"
        Me.lbl2nd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt2nd
        '
        Me.txt2nd.Location = New System.Drawing.Point(10, 90)
        Me.txt2nd.Multiline = True
        Me.txt2nd.Name = "txt2nd"
        Me.txt2nd.ReadOnly = True
        Me.txt2nd.Size = New System.Drawing.Size(350, 70)
        Me.txt2nd.TabIndex = 4
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 512)
        Me.Controls.Add(Me.grp2nd)
        Me.Controls.Add(Me.grp1st)
        Me.Controls.Add(Me.grpStatusCheck)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximumSize = New System.Drawing.Size(398, 546)
        Me.MinimumSize = New System.Drawing.Size(398, 546)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SpyCleaner for SealOnline"
        Me.TopMost = True
        Me.grpStatusCheck.ResumeLayout(False)
        Me.grpStatusCheck.PerformLayout()
        Me.grp1st.ResumeLayout(False)
        Me.grp1st.PerformLayout()
        Me.grp2nd.ResumeLayout(False)
        Me.grp2nd.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnStatusCheck As System.Windows.Forms.Button
    Friend WithEvents chkDeleteRegistry As System.Windows.Forms.CheckBox
    Friend WithEvents btn1st As System.Windows.Forms.Button
    Friend WithEvents btn2nd As System.Windows.Forms.Button
    Friend WithEvents lblStatusCheck As System.Windows.Forms.Label
    Friend WithEvents txtStatusCheck As System.Windows.Forms.TextBox
    Friend WithEvents grpStatusCheck As System.Windows.Forms.GroupBox
    Friend WithEvents grp1st As System.Windows.Forms.GroupBox
    Friend WithEvents lbl1st As System.Windows.Forms.Label
    Friend WithEvents txt1st As System.Windows.Forms.TextBox
    Friend WithEvents grp2nd As System.Windows.Forms.GroupBox
    Friend WithEvents lbl2nd As System.Windows.Forms.Label
    Friend WithEvents txt2nd As System.Windows.Forms.TextBox

End Class
