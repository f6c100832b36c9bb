<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Gobutton = New System.Windows.Forms.Button()
        Me.MaxDegree = New System.Windows.Forms.TextBox()
        Me.MaxHeight = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MaxNumber = New System.Windows.Forms.TextBox()
        Me.CancelBut = New System.Windows.Forms.Button()
        Me.OddNumber = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GetSequence = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ZelkovaCheck = New System.Windows.Forms.CheckBox()
        Me.SpendTime = New System.Windows.Forms.TextBox()
        Me.Start = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TotalValidNumber = New System.Windows.Forms.TextBox()
        Me.MaxOddNumber = New System.Windows.Forms.TextBox()
        Me.TotalMMOverFlow = New System.Windows.Forms.TextBox()
        Me.Totalmulti3Count = New System.Windows.Forms.TextBox()
        Me.EffectiveTreeHeight = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RichText = New System.Windows.Forms.RichTextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.BranchCheck = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.BranchList = New System.Windows.Forms.TextBox()
        Me.RichText2 = New System.Windows.Forms.RichTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RootNumber = New System.Windows.Forms.TextBox()
        Me.TreeHeight = New System.Windows.Forms.TextBox()
        Me.GetNumber = New System.Windows.Forms.Button()
        Me.TrancTree = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.MaxDegree2 = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Gobutton
        '
        Me.Gobutton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Gobutton.Location = New System.Drawing.Point(570, 35)
        Me.Gobutton.Name = "Gobutton"
        Me.Gobutton.Size = New System.Drawing.Size(97, 44)
        Me.Gobutton.TabIndex = 0
        Me.Gobutton.Text = "GO"
        Me.Gobutton.UseVisualStyleBackColor = True
        '
        'MaxDegree
        '
        Me.MaxDegree.Location = New System.Drawing.Point(134, 68)
        Me.MaxDegree.Name = "MaxDegree"
        Me.MaxDegree.Size = New System.Drawing.Size(133, 22)
        Me.MaxDegree.TabIndex = 1
        Me.MaxDegree.Text = "3"
        '
        'MaxHeight
        '
        Me.MaxHeight.Location = New System.Drawing.Point(134, 104)
        Me.MaxHeight.Name = "MaxHeight"
        Me.MaxHeight.Size = New System.Drawing.Size(133, 22)
        Me.MaxHeight.TabIndex = 3
        Me.MaxHeight.Text = "5"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(74, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Degree"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(46, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Tree height"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Max node count"
        '
        'MaxNumber
        '
        Me.MaxNumber.Location = New System.Drawing.Point(134, 141)
        Me.MaxNumber.Name = "MaxNumber"
        Me.MaxNumber.ReadOnly = True
        Me.MaxNumber.Size = New System.Drawing.Size(133, 22)
        Me.MaxNumber.TabIndex = 7
        '
        'CancelBut
        '
        Me.CancelBut.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.CancelBut.Location = New System.Drawing.Point(570, 118)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(97, 44)
        Me.CancelBut.TabIndex = 1
        Me.CancelBut.Text = "Cancel"
        Me.CancelBut.UseVisualStyleBackColor = True
        '
        'OddNumber
        '
        Me.OddNumber.Location = New System.Drawing.Point(121, 28)
        Me.OddNumber.Name = "OddNumber"
        Me.OddNumber.Size = New System.Drawing.Size(133, 22)
        Me.OddNumber.TabIndex = 1
        Me.OddNumber.Text = "1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Odd number"
        '
        'GetSequence
        '
        Me.GetSequence.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.GetSequence.Location = New System.Drawing.Point(157, 147)
        Me.GetSequence.Name = "GetSequence"
        Me.GetSequence.Size = New System.Drawing.Size(97, 44)
        Me.GetSequence.TabIndex = 0
        Me.GetSequence.Text = "Get  the sequence"
        Me.GetSequence.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(694, 451)
        Me.TabControl1.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ZelkovaCheck)
        Me.TabPage1.Controls.Add(Me.SpendTime)
        Me.TabPage1.Controls.Add(Me.Start)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Gobutton)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.CancelBut)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.MaxDegree)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.MaxNumber)
        Me.TabPage1.Controls.Add(Me.TotalValidNumber)
        Me.TabPage1.Controls.Add(Me.MaxOddNumber)
        Me.TabPage1.Controls.Add(Me.MaxHeight)
        Me.TabPage1.Controls.Add(Me.TotalMMOverFlow)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Totalmulti3Count)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.EffectiveTreeHeight)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.RichText)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(686, 422)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Build Collatz Tree"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ZelkovaCheck
        '
        Me.ZelkovaCheck.AutoSize = True
        Me.ZelkovaCheck.Location = New System.Drawing.Point(22, 182)
        Me.ZelkovaCheck.Name = "ZelkovaCheck"
        Me.ZelkovaCheck.Size = New System.Drawing.Size(270, 19)
        Me.ZelkovaCheck.TabIndex = 30
        Me.ZelkovaCheck.Text = "Export Zelkova Tree file format (CSV)"
        Me.ZelkovaCheck.UseVisualStyleBackColor = True
        '
        'SpendTime
        '
        Me.SpendTime.Location = New System.Drawing.Point(410, 181)
        Me.SpendTime.Name = "SpendTime"
        Me.SpendTime.ReadOnly = True
        Me.SpendTime.Size = New System.Drawing.Size(133, 22)
        Me.SpendTime.TabIndex = 29
        '
        'Start
        '
        Me.Start.Location = New System.Drawing.Point(134, 33)
        Me.Start.Name = "Start"
        Me.Start.Size = New System.Drawing.Size(133, 22)
        Me.Start.TabIndex = 8
        Me.Start.Text = "1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(322, 182)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 15)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Spend time"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(38, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Root number"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(289, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 15)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Max odd number"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(289, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 15)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Range Overflow"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(314, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 15)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Multiple of 3"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(286, 149)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 15)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Valid node count"
        '
        'TotalValidNumber
        '
        Me.TotalValidNumber.Location = New System.Drawing.Point(410, 148)
        Me.TotalValidNumber.Name = "TotalValidNumber"
        Me.TotalValidNumber.ReadOnly = True
        Me.TotalValidNumber.Size = New System.Drawing.Size(133, 22)
        Me.TotalValidNumber.TabIndex = 23
        Me.TotalValidNumber.Text = "0"
        '
        'MaxOddNumber
        '
        Me.MaxOddNumber.Location = New System.Drawing.Point(410, 115)
        Me.MaxOddNumber.Name = "MaxOddNumber"
        Me.MaxOddNumber.ReadOnly = True
        Me.MaxOddNumber.Size = New System.Drawing.Size(133, 22)
        Me.MaxOddNumber.TabIndex = 23
        Me.MaxOddNumber.Text = "0"
        '
        'TotalMMOverFlow
        '
        Me.TotalMMOverFlow.Location = New System.Drawing.Point(410, 82)
        Me.TotalMMOverFlow.Name = "TotalMMOverFlow"
        Me.TotalMMOverFlow.ReadOnly = True
        Me.TotalMMOverFlow.Size = New System.Drawing.Size(133, 22)
        Me.TotalMMOverFlow.TabIndex = 23
        Me.TotalMMOverFlow.Text = "0"
        '
        'Totalmulti3Count
        '
        Me.Totalmulti3Count.Location = New System.Drawing.Point(410, 49)
        Me.Totalmulti3Count.Name = "Totalmulti3Count"
        Me.Totalmulti3Count.ReadOnly = True
        Me.Totalmulti3Count.Size = New System.Drawing.Size(133, 22)
        Me.Totalmulti3Count.TabIndex = 23
        Me.Totalmulti3Count.Text = "0"
        '
        'EffectiveTreeHeight
        '
        Me.EffectiveTreeHeight.Location = New System.Drawing.Point(410, 16)
        Me.EffectiveTreeHeight.Name = "EffectiveTreeHeight"
        Me.EffectiveTreeHeight.ReadOnly = True
        Me.EffectiveTreeHeight.Size = New System.Drawing.Size(133, 22)
        Me.EffectiveTreeHeight.TabIndex = 23
        Me.EffectiveTreeHeight.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(293, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 15)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Max tree height"
        '
        'RichText
        '
        Me.RichText.Location = New System.Drawing.Point(22, 218)
        Me.RichText.Name = "RichText"
        Me.RichText.ReadOnly = True
        Me.RichText.Size = New System.Drawing.Size(640, 189)
        Me.RichText.TabIndex = 10
        Me.RichText.Text = ""
        Me.RichText.WordWrap = False
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.BranchCheck)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.BranchList)
        Me.TabPage2.Controls.Add(Me.RichText2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.RootNumber)
        Me.TabPage2.Controls.Add(Me.OddNumber)
        Me.TabPage2.Controls.Add(Me.TreeHeight)
        Me.TabPage2.Controls.Add(Me.GetNumber)
        Me.TabPage2.Controls.Add(Me.TrancTree)
        Me.TabPage2.Controls.Add(Me.GetSequence)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.MaxDegree2)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(686, 422)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Get branch position"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'BranchCheck
        '
        Me.BranchCheck.AutoSize = True
        Me.BranchCheck.Checked = True
        Me.BranchCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BranchCheck.Location = New System.Drawing.Point(304, 191)
        Me.BranchCheck.Name = "BranchCheck"
        Me.BranchCheck.Size = New System.Drawing.Size(295, 19)
        Me.BranchCheck.TabIndex = 19
        Me.BranchCheck.Text = "Copy branch numbers from the sequence"
        Me.BranchCheck.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(286, 69)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(360, 15)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "Enter a branch number  sequence separated by comma" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BranchList
        '
        Me.BranchList.Location = New System.Drawing.Point(304, 94)
        Me.BranchList.Multiline = True
        Me.BranchList.Name = "BranchList"
        Me.BranchList.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.BranchList.Size = New System.Drawing.Size(344, 93)
        Me.BranchList.TabIndex = 17
        '
        'RichText2
        '
        Me.RichText2.Location = New System.Drawing.Point(21, 216)
        Me.RichText2.Name = "RichText2"
        Me.RichText2.ReadOnly = True
        Me.RichText2.Size = New System.Drawing.Size(640, 189)
        Me.RichText2.TabIndex = 16
        Me.RichText2.Text = ""
        Me.RichText2.WordWrap = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 15)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Tree height"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(34, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Max degree"
        '
        'RootNumber
        '
        Me.RootNumber.Location = New System.Drawing.Point(378, 24)
        Me.RootNumber.Name = "RootNumber"
        Me.RootNumber.Size = New System.Drawing.Size(133, 22)
        Me.RootNumber.TabIndex = 1
        Me.RootNumber.Text = "1"
        '
        'TreeHeight
        '
        Me.TreeHeight.Location = New System.Drawing.Point(121, 98)
        Me.TreeHeight.Name = "TreeHeight"
        Me.TreeHeight.ReadOnly = True
        Me.TreeHeight.Size = New System.Drawing.Size(133, 22)
        Me.TreeHeight.TabIndex = 13
        Me.TreeHeight.Text = "5"
        '
        'GetNumber
        '
        Me.GetNumber.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.GetNumber.Location = New System.Drawing.Point(551, 10)
        Me.GetNumber.Name = "GetNumber"
        Me.GetNumber.Size = New System.Drawing.Size(97, 44)
        Me.GetNumber.TabIndex = 0
        Me.GetNumber.Text = "Get  the number"
        Me.GetNumber.UseVisualStyleBackColor = True
        '
        'TrancTree
        '
        Me.TrancTree.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TrancTree.Location = New System.Drawing.Point(37, 147)
        Me.TrancTree.Name = "TrancTree"
        Me.TrancTree.Size = New System.Drawing.Size(97, 44)
        Me.TrancTree.TabIndex = 0
        Me.TrancTree.Text = "Truncated tree"
        Me.TrancTree.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(287, 27)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 15)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Root number"
        '
        'MaxDegree2
        '
        Me.MaxDegree2.Location = New System.Drawing.Point(121, 63)
        Me.MaxDegree2.Name = "MaxDegree2"
        Me.MaxDegree2.Size = New System.Drawing.Size(133, 22)
        Me.MaxDegree2.TabIndex = 12
        Me.MaxDegree2.Text = "3"
        '
        'Form1
        '
        Me.AcceptButton = Me.Gobutton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 475)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "Form1"
        Me.Text = "Collatz Tree Generator X'mas Version  Example Studio 2021/12/25"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Gobutton As Button
    Friend WithEvents MaxDegree As TextBox
    Friend WithEvents MaxHeight As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents MaxNumber As TextBox
    Friend WithEvents CancelBut As Button
    Friend WithEvents OddNumber As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents GetSequence As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Start As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TreeHeight As TextBox
    Friend WithEvents MaxDegree2 As TextBox
    Friend WithEvents RichText As RichTextBox
    Friend WithEvents EffectiveTreeHeight As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents SpendTime As TextBox
    Friend WithEvents Totalmulti3Count As TextBox
    Friend WithEvents TotalMMOverFlow As TextBox
    Friend WithEvents MaxOddNumber As TextBox
    Friend WithEvents TotalValidNumber As TextBox
    Friend WithEvents BranchList As TextBox
    Friend WithEvents RichText2 As RichTextBox
    Friend WithEvents RootNumber As TextBox
    Friend WithEvents GetNumber As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents TrancTree As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents ZelkovaCheck As CheckBox
    Friend WithEvents BranchCheck As CheckBox
End Class
