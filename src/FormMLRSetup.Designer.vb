<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMLRSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnExclude = New System.Windows.Forms.Button()
        Me.boxCons = New System.Windows.Forms.GroupBox()
        Me.listCons = New System.Windows.Forms.CheckedListBox()
        Me.boxFilters = New System.Windows.Forms.GroupBox()
        Me.listFilters = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radTypeSlow = New System.Windows.Forms.RadioButton()
        Me.RadTypeFast = New System.Windows.Forms.RadioButton()
        Me.txtTumbles = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblExcluded = New System.Windows.Forms.Label()
        Me.lblNumSamples = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.boxCons.SuspendLayout()
        Me.boxFilters.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(333, 156)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(333, 127)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnExclude
        '
        Me.btnExclude.Location = New System.Drawing.Point(333, 37)
        Me.btnExclude.Name = "btnExclude"
        Me.btnExclude.Size = New System.Drawing.Size(75, 23)
        Me.btnExclude.TabIndex = 15
        Me.btnExclude.Text = "Exclude"
        Me.btnExclude.UseVisualStyleBackColor = True
        '
        'boxCons
        '
        Me.boxCons.Controls.Add(Me.listCons)
        Me.boxCons.Location = New System.Drawing.Point(226, 37)
        Me.boxCons.Name = "boxCons"
        Me.boxCons.Size = New System.Drawing.Size(101, 149)
        Me.boxCons.TabIndex = 14
        Me.boxCons.TabStop = False
        Me.boxCons.Text = "Constituents"
        '
        'listCons
        '
        Me.listCons.CheckOnClick = True
        Me.listCons.FormattingEnabled = True
        Me.listCons.Location = New System.Drawing.Point(6, 19)
        Me.listCons.Name = "listCons"
        Me.listCons.Size = New System.Drawing.Size(89, 124)
        Me.listCons.TabIndex = 1
        '
        'boxFilters
        '
        Me.boxFilters.Controls.Add(Me.listFilters)
        Me.boxFilters.Location = New System.Drawing.Point(119, 37)
        Me.boxFilters.Name = "boxFilters"
        Me.boxFilters.Size = New System.Drawing.Size(101, 149)
        Me.boxFilters.TabIndex = 13
        Me.boxFilters.TabStop = False
        Me.boxFilters.Text = "Filters"
        '
        'listFilters
        '
        Me.listFilters.CheckOnClick = True
        Me.listFilters.FormattingEnabled = True
        Me.listFilters.Location = New System.Drawing.Point(6, 19)
        Me.listFilters.Name = "listFilters"
        Me.listFilters.Size = New System.Drawing.Size(89, 124)
        Me.listFilters.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radTypeSlow)
        Me.GroupBox1.Controls.Add(Me.RadTypeFast)
        Me.GroupBox1.Controls.Add(Me.txtTumbles)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(101, 149)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tumbles"
        '
        'radTypeSlow
        '
        Me.radTypeSlow.AutoSize = True
        Me.radTypeSlow.Location = New System.Drawing.Point(26, 115)
        Me.radTypeSlow.Name = "radTypeSlow"
        Me.radTypeSlow.Size = New System.Drawing.Size(48, 17)
        Me.radTypeSlow.TabIndex = 19
        Me.radTypeSlow.TabStop = True
        Me.radTypeSlow.Text = "Slow"
        Me.radTypeSlow.UseVisualStyleBackColor = True
        '
        'RadTypeFast
        '
        Me.RadTypeFast.AutoSize = True
        Me.RadTypeFast.Location = New System.Drawing.Point(26, 96)
        Me.RadTypeFast.Name = "RadTypeFast"
        Me.RadTypeFast.Size = New System.Drawing.Size(45, 17)
        Me.RadTypeFast.TabIndex = 0
        Me.RadTypeFast.TabStop = True
        Me.RadTypeFast.Text = "Fast"
        Me.RadTypeFast.UseVisualStyleBackColor = True
        '
        'txtTumbles
        '
        Me.txtTumbles.Location = New System.Drawing.Point(26, 41)
        Me.txtTumbles.Name = "txtTumbles"
        Me.txtTumbles.Size = New System.Drawing.Size(40, 20)
        Me.txtTumbles.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Number"
        '
        'lblExcluded
        '
        Me.lblExcluded.AutoSize = True
        Me.lblExcluded.Location = New System.Drawing.Point(330, 12)
        Me.lblExcluded.Name = "lblExcluded"
        Me.lblExcluded.Size = New System.Drawing.Size(39, 13)
        Me.lblExcluded.TabIndex = 11
        Me.lblExcluded.Text = "Label3"
        '
        'lblNumSamples
        '
        Me.lblNumSamples.AutoSize = True
        Me.lblNumSamples.Location = New System.Drawing.Point(191, 12)
        Me.lblNumSamples.Name = "lblNumSamples"
        Me.lblNumSamples.Size = New System.Drawing.Size(39, 13)
        Me.lblNumSamples.TabIndex = 10
        Me.lblNumSamples.Text = "Label2"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(12, 12)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(39, 13)
        Me.lblFileName.TabIndex = 9
        Me.lblFileName.Text = "Label1"
        '
        'FormMLRSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 198)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnExclude)
        Me.Controls.Add(Me.boxCons)
        Me.Controls.Add(Me.boxFilters)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblExcluded)
        Me.Controls.Add(Me.lblNumSamples)
        Me.Controls.Add(Me.lblFileName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMLRSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Regression Parameters"
        Me.boxCons.ResumeLayout(False)
        Me.boxFilters.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnExclude As System.Windows.Forms.Button
    Friend WithEvents boxCons As System.Windows.Forms.GroupBox
    Friend WithEvents listCons As System.Windows.Forms.CheckedListBox
    Friend WithEvents boxFilters As System.Windows.Forms.GroupBox
    Friend WithEvents listFilters As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radTypeSlow As System.Windows.Forms.RadioButton
    Friend WithEvents RadTypeFast As System.Windows.Forms.RadioButton
    Friend WithEvents txtTumbles As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblExcluded As System.Windows.Forms.Label
    Friend WithEvents lblNumSamples As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
End Class
