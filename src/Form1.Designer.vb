<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btMojikyoNumToChar = New System.Windows.Forms.Button()
        Me.gbxConvert = New System.Windows.Forms.GroupBox()
        Me.btMojikyoCharToNum = New System.Windows.Forms.Button()
        Me.gbxSelection = New System.Windows.Forms.GroupBox()
        Me.rbtSelectionRange = New System.Windows.Forms.RadioButton()
        Me.rbtWholeStory = New System.Windows.Forms.RadioButton()
        Me.btWordOpenFileDialog = New System.Windows.Forms.Button()
        Me.btWordCloseSave = New System.Windows.Forms.Button()
        Me.btAppClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btWordCloseNotSave = New System.Windows.Forms.Button()
        Me.btWordCloseSaveAs = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btWordClose = New System.Windows.Forms.Button()
        Me.btWordSave = New System.Windows.Forms.Button()
        Me.btWordSaveFileDialog2 = New System.Windows.Forms.Button()
        Me.btWordSaveFileDialog1 = New System.Windows.Forms.Button()
        Me.btWordSaveFileDialog = New System.Windows.Forms.Button()
        Me.llbVersionInfo = New System.Windows.Forms.LinkLabel()
        Me.gbxConvert.SuspendLayout()
        Me.gbxSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'btMojikyoNumToChar
        '
        Me.btMojikyoNumToChar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btMojikyoNumToChar.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btMojikyoNumToChar.Location = New System.Drawing.Point(32, 25)
        Me.btMojikyoNumToChar.Name = "btMojikyoNumToChar"
        Me.btMojikyoNumToChar.Size = New System.Drawing.Size(129, 38)
        Me.btMojikyoNumToChar.TabIndex = 0
        Me.btMojikyoNumToChar.Text = "番号　⇨　文字"
        Me.btMojikyoNumToChar.UseVisualStyleBackColor = False
        '
        'gbxConvert
        '
        Me.gbxConvert.Controls.Add(Me.btMojikyoCharToNum)
        Me.gbxConvert.Controls.Add(Me.btMojikyoNumToChar)
        Me.gbxConvert.Location = New System.Drawing.Point(13, 3)
        Me.gbxConvert.Name = "gbxConvert"
        Me.gbxConvert.Size = New System.Drawing.Size(196, 124)
        Me.gbxConvert.TabIndex = 1
        Me.gbxConvert.TabStop = False
        '
        'btMojikyoCharToNum
        '
        Me.btMojikyoCharToNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btMojikyoCharToNum.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btMojikyoCharToNum.Location = New System.Drawing.Point(32, 69)
        Me.btMojikyoCharToNum.Name = "btMojikyoCharToNum"
        Me.btMojikyoCharToNum.Size = New System.Drawing.Size(129, 38)
        Me.btMojikyoCharToNum.TabIndex = 1
        Me.btMojikyoCharToNum.Text = "番号　⇦　文字"
        Me.btMojikyoCharToNum.UseVisualStyleBackColor = False
        '
        'gbxSelection
        '
        Me.gbxSelection.Controls.Add(Me.rbtSelectionRange)
        Me.gbxSelection.Controls.Add(Me.rbtWholeStory)
        Me.gbxSelection.Location = New System.Drawing.Point(13, 133)
        Me.gbxSelection.Name = "gbxSelection"
        Me.gbxSelection.Size = New System.Drawing.Size(196, 46)
        Me.gbxSelection.TabIndex = 4
        Me.gbxSelection.TabStop = False
        '
        'rbtSelectionRange
        '
        Me.rbtSelectionRange.AutoSize = True
        Me.rbtSelectionRange.Location = New System.Drawing.Point(104, 18)
        Me.rbtSelectionRange.Name = "rbtSelectionRange"
        Me.rbtSelectionRange.Size = New System.Drawing.Size(74, 22)
        Me.rbtSelectionRange.TabIndex = 4
        Me.rbtSelectionRange.Text = "選択範囲"
        Me.rbtSelectionRange.UseVisualStyleBackColor = True
        '
        'rbtWholeStory
        '
        Me.rbtWholeStory.AutoSize = True
        Me.rbtWholeStory.Location = New System.Drawing.Point(21, 18)
        Me.rbtWholeStory.Name = "rbtWholeStory"
        Me.rbtWholeStory.Size = New System.Drawing.Size(74, 22)
        Me.rbtWholeStory.TabIndex = 3
        Me.rbtWholeStory.Text = "文書全体"
        Me.rbtWholeStory.UseVisualStyleBackColor = True
        '
        'btWordOpenFileDialog
        '
        Me.btWordOpenFileDialog.Location = New System.Drawing.Point(226, 33)
        Me.btWordOpenFileDialog.Name = "btWordOpenFileDialog"
        Me.btWordOpenFileDialog.Size = New System.Drawing.Size(66, 31)
        Me.btWordOpenFileDialog.TabIndex = 0
        Me.btWordOpenFileDialog.Text = "開く"
        Me.btWordOpenFileDialog.UseVisualStyleBackColor = True
        '
        'btWordCloseSave
        '
        Me.btWordCloseSave.Location = New System.Drawing.Point(453, 8)
        Me.btWordCloseSave.Name = "btWordCloseSave"
        Me.btWordCloseSave.Size = New System.Drawing.Size(144, 31)
        Me.btWordCloseSave.TabIndex = 2
        Me.btWordCloseSave.Text = "WordCloseSave"
        Me.btWordCloseSave.UseVisualStyleBackColor = True
        '
        'btAppClose
        '
        Me.btAppClose.Location = New System.Drawing.Point(226, 142)
        Me.btAppClose.Name = "btAppClose"
        Me.btAppClose.Size = New System.Drawing.Size(66, 31)
        Me.btAppClose.TabIndex = 3
        Me.btAppClose.Text = "終了"
        Me.btAppClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btWordCloseNotSave
        '
        Me.btWordCloseNotSave.Location = New System.Drawing.Point(453, 82)
        Me.btWordCloseNotSave.Name = "btWordCloseNotSave"
        Me.btWordCloseNotSave.Size = New System.Drawing.Size(144, 31)
        Me.btWordCloseNotSave.TabIndex = 6
        Me.btWordCloseNotSave.Text = "WordCloseNotSave"
        Me.btWordCloseNotSave.UseVisualStyleBackColor = True
        '
        'btWordCloseSaveAs
        '
        Me.btWordCloseSaveAs.Location = New System.Drawing.Point(453, 45)
        Me.btWordCloseSaveAs.Name = "btWordCloseSaveAs"
        Me.btWordCloseSaveAs.Size = New System.Drawing.Size(144, 31)
        Me.btWordCloseSaveAs.TabIndex = 7
        Me.btWordCloseSaveAs.Text = "WordCloseSaveAs"
        Me.btWordCloseSaveAs.UseVisualStyleBackColor = True
        '
        'btWordClose
        '
        Me.btWordClose.Location = New System.Drawing.Point(347, 82)
        Me.btWordClose.Name = "btWordClose"
        Me.btWordClose.Size = New System.Drawing.Size(66, 31)
        Me.btWordClose.TabIndex = 8
        Me.btWordClose.Text = "閉じる"
        Me.btWordClose.UseVisualStyleBackColor = True
        '
        'btWordSave
        '
        Me.btWordSave.Location = New System.Drawing.Point(347, 45)
        Me.btWordSave.Name = "btWordSave"
        Me.btWordSave.Size = New System.Drawing.Size(66, 31)
        Me.btWordSave.TabIndex = 9
        Me.btWordSave.Text = "保存 1"
        Me.btWordSave.UseVisualStyleBackColor = True
        '
        'btWordSaveFileDialog2
        '
        Me.btWordSaveFileDialog2.Location = New System.Drawing.Point(453, 119)
        Me.btWordSaveFileDialog2.Name = "btWordSaveFileDialog2"
        Me.btWordSaveFileDialog2.Size = New System.Drawing.Size(144, 31)
        Me.btWordSaveFileDialog2.TabIndex = 10
        Me.btWordSaveFileDialog2.Text = "WordSaveFileDialog2"
        Me.btWordSaveFileDialog2.UseVisualStyleBackColor = True
        '
        'btWordSaveFileDialog1
        '
        Me.btWordSaveFileDialog1.Location = New System.Drawing.Point(453, 156)
        Me.btWordSaveFileDialog1.Name = "btWordSaveFileDialog1"
        Me.btWordSaveFileDialog1.Size = New System.Drawing.Size(144, 31)
        Me.btWordSaveFileDialog1.TabIndex = 11
        Me.btWordSaveFileDialog1.Text = "WordSaveFileDialog1"
        Me.btWordSaveFileDialog1.UseVisualStyleBackColor = True
        '
        'btWordSaveFileDialog
        '
        Me.btWordSaveFileDialog.Location = New System.Drawing.Point(226, 70)
        Me.btWordSaveFileDialog.Name = "btWordSaveFileDialog"
        Me.btWordSaveFileDialog.Size = New System.Drawing.Size(66, 31)
        Me.btWordSaveFileDialog.TabIndex = 12
        Me.btWordSaveFileDialog.Text = "閉じる"
        Me.btWordSaveFileDialog.UseVisualStyleBackColor = True
        '
        'llbVersionInfo
        '
        Me.llbVersionInfo.AutoSize = True
        Me.llbVersionInfo.Location = New System.Drawing.Point(226, 112)
        Me.llbVersionInfo.Name = "llbVersionInfo"
        Me.llbVersionInfo.Size = New System.Drawing.Size(55, 18)
        Me.llbVersionInfo.TabIndex = 13
        Me.llbVersionInfo.TabStop = True
        Me.llbVersionInfo.Text = "バージョン"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 196)
        Me.Controls.Add(Me.llbVersionInfo)
        Me.Controls.Add(Me.btWordSaveFileDialog)
        Me.Controls.Add(Me.btWordSaveFileDialog1)
        Me.Controls.Add(Me.btWordSaveFileDialog2)
        Me.Controls.Add(Me.btWordSave)
        Me.Controls.Add(Me.btWordClose)
        Me.Controls.Add(Me.btWordCloseSaveAs)
        Me.Controls.Add(Me.btWordCloseNotSave)
        Me.Controls.Add(Me.btAppClose)
        Me.Controls.Add(Me.btWordCloseSave)
        Me.Controls.Add(Me.btWordOpenFileDialog)
        Me.Controls.Add(Me.gbxSelection)
        Me.Controls.Add(Me.gbxConvert)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Word 文字鏡変換　1.00"
        Me.TopMost = True
        Me.gbxConvert.ResumeLayout(False)
        Me.gbxSelection.ResumeLayout(False)
        Me.gbxSelection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btMojikyoNumToChar As System.Windows.Forms.Button
    Friend WithEvents gbxConvert As System.Windows.Forms.GroupBox
    Friend WithEvents btMojikyoCharToNum As System.Windows.Forms.Button
    Friend WithEvents gbxSelection As System.Windows.Forms.GroupBox
    Friend WithEvents rbtSelectionRange As System.Windows.Forms.RadioButton
    Friend WithEvents rbtWholeStory As System.Windows.Forms.RadioButton
    Friend WithEvents btWordOpenFileDialog As System.Windows.Forms.Button
    Friend WithEvents btWordCloseSave As System.Windows.Forms.Button
    Friend WithEvents btAppClose As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btWordCloseNotSave As System.Windows.Forms.Button
    Friend WithEvents btWordCloseSaveAs As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btWordClose As System.Windows.Forms.Button
    Friend WithEvents btWordSave As System.Windows.Forms.Button
    Friend WithEvents btWordSaveFileDialog2 As System.Windows.Forms.Button
    Friend WithEvents btWordSaveFileDialog1 As System.Windows.Forms.Button
    Friend WithEvents btWordSaveFileDialog As System.Windows.Forms.Button
    Friend WithEvents llbVersionInfo As System.Windows.Forms.LinkLabel

End Class
