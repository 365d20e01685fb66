<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReadSample
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.txtComp = New System.Windows.Forms.TextBox()
        Me.btnComp = New System.Windows.Forms.Button()
        Me.txtAddy = New System.Windows.Forms.TextBox()
        Me.btnAddy = New System.Windows.Forms.Button()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnAnother = New System.Windows.Forms.Button()
        Me.txtResults1 = New System.Windows.Forms.TextBox()
        Me.txtResults2 = New System.Windows.Forms.TextBox()
        Me.txtResults3 = New System.Windows.Forms.TextBox()
        Me.txtResults4 = New System.Windows.Forms.TextBox()
        Me.btnCal = New System.Windows.Forms.Button()
        Me.txtProd = New System.Windows.Forms.TextBox()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtComp
        '
        Me.txtComp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtComp.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComp.Location = New System.Drawing.Point(12, 12)
        Me.txtComp.Name = "txtComp"
        Me.txtComp.ReadOnly = True
        Me.txtComp.Size = New System.Drawing.Size(319, 22)
        Me.txtComp.TabIndex = 0
        Me.txtComp.Text = "Company Name"
        '
        'btnComp
        '
        Me.btnComp.Location = New System.Drawing.Point(355, 12)
        Me.btnComp.Name = "btnComp"
        Me.btnComp.Size = New System.Drawing.Size(46, 22)
        Me.btnComp.TabIndex = 1
        Me.btnComp.Text = "Edit"
        Me.btnComp.UseVisualStyleBackColor = True
        '
        'txtAddy
        '
        Me.txtAddy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAddy.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddy.Location = New System.Drawing.Point(12, 40)
        Me.txtAddy.Multiline = True
        Me.txtAddy.Name = "txtAddy"
        Me.txtAddy.ReadOnly = True
        Me.txtAddy.Size = New System.Drawing.Size(319, 45)
        Me.txtAddy.TabIndex = 2
        Me.txtAddy.Text = "Address"
        '
        'btnAddy
        '
        Me.btnAddy.Location = New System.Drawing.Point(355, 40)
        Me.btnAddy.Name = "btnAddy"
        Me.btnAddy.Size = New System.Drawing.Size(46, 22)
        Me.btnAddy.TabIndex = 3
        Me.btnAddy.Text = "Edit"
        Me.btnAddy.UseVisualStyleBackColor = True
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(187, 91)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(100, 20)
        Me.txtID.TabIndex = 4
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(125, 94)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(56, 13)
        Me.lblID.TabIndex = 5
        Me.lblID.Text = "Sample ID"
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(144, 122)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(125, 58)
        Me.btnRead.TabIndex = 6
        Me.btnRead.Text = "Read Sample"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(97, 435)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(106, 23)
        Me.btnPrint.TabIndex = 8
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnAnother
        '
        Me.btnAnother.Location = New System.Drawing.Point(153, 406)
        Me.btnAnother.Name = "btnAnother"
        Me.btnAnother.Size = New System.Drawing.Size(106, 23)
        Me.btnAnother.TabIndex = 9
        Me.btnAnother.Text = "Read Another"
        Me.btnAnother.UseVisualStyleBackColor = True
        '
        'txtResults1
        '
        Me.txtResults1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtResults1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults1.Location = New System.Drawing.Point(15, 139)
        Me.txtResults1.Multiline = True
        Me.txtResults1.Name = "txtResults1"
        Me.txtResults1.ReadOnly = True
        Me.txtResults1.Size = New System.Drawing.Size(190, 20)
        Me.txtResults1.TabIndex = 10
        Me.txtResults1.Text = "Company Name"
        '
        'txtResults2
        '
        Me.txtResults2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtResults2.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults2.Location = New System.Drawing.Point(211, 139)
        Me.txtResults2.Multiline = True
        Me.txtResults2.Name = "txtResults2"
        Me.txtResults2.ReadOnly = True
        Me.txtResults2.Size = New System.Drawing.Size(190, 20)
        Me.txtResults2.TabIndex = 11
        Me.txtResults2.Text = "Company Name"
        '
        'txtResults3
        '
        Me.txtResults3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtResults3.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults3.Location = New System.Drawing.Point(15, 177)
        Me.txtResults3.Multiline = True
        Me.txtResults3.Name = "txtResults3"
        Me.txtResults3.ReadOnly = True
        Me.txtResults3.Size = New System.Drawing.Size(190, 20)
        Me.txtResults3.TabIndex = 12
        Me.txtResults3.Text = "Company Name"
        '
        'txtResults4
        '
        Me.txtResults4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtResults4.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults4.Location = New System.Drawing.Point(211, 177)
        Me.txtResults4.Multiline = True
        Me.txtResults4.Name = "txtResults4"
        Me.txtResults4.ReadOnly = True
        Me.txtResults4.Size = New System.Drawing.Size(190, 20)
        Me.txtResults4.TabIndex = 13
        Me.txtResults4.Text = "Company Name"
        '
        'btnCal
        '
        Me.btnCal.Location = New System.Drawing.Point(209, 435)
        Me.btnCal.Name = "btnCal"
        Me.btnCal.Size = New System.Drawing.Size(106, 23)
        Me.btnCal.TabIndex = 14
        Me.btnCal.Text = "Cal. Mode"
        Me.btnCal.UseVisualStyleBackColor = True
        '
        'txtProd
        '
        Me.txtProd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtProd.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProd.Location = New System.Drawing.Point(47, 94)
        Me.txtProd.Multiline = True
        Me.txtProd.Name = "txtProd"
        Me.txtProd.ReadOnly = True
        Me.txtProd.Size = New System.Drawing.Size(319, 20)
        Me.txtProd.TabIndex = 15
        Me.txtProd.Text = "Company Name"
        Me.txtProd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'PrintDocument
        '
        '
        'Chart
        '
        ChartArea1.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea1.AxisX.IsLabelAutoFit = False
        ChartArea1.AxisX.IsStartedFromZero = False
        ChartArea1.AxisX.LabelStyle.Angle = -90
        ChartArea1.AxisX.LabelStyle.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisX.MajorGrid.Enabled = False
        ChartArea1.AxisX.MajorTickMark.Enabled = False
        ChartArea1.AxisX.Title = "Wavelength (nm)"
        ChartArea1.AxisY.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea1.AxisY.IntervalOffsetType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
        ChartArea1.AxisY.IsStartedFromZero = False
        ChartArea1.AxisY.MajorGrid.Enabled = False
        ChartArea1.AxisY.Title = "Optical Data"
        ChartArea1.Name = "ChartArea"
        Me.Chart.ChartAreas.Add(ChartArea1)
        Me.Chart.Location = New System.Drawing.Point(75, 203)
        Me.Chart.Name = "Chart"
        Series1.ChartArea = "ChartArea"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Name = "Series1"
        Me.Chart.Series.Add(Series1)
        Me.Chart.Size = New System.Drawing.Size(263, 182)
        Me.Chart.TabIndex = 22
        Me.Chart.Text = "Chart"
        Title1.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title1.Name = "Title1"
        Title2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Title2.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title2.Name = "Title2"
        Me.Chart.Titles.Add(Title1)
        Me.Chart.Titles.Add(Title2)
        '
        'FormReadSample
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 470)
        Me.Controls.Add(Me.Chart)
        Me.Controls.Add(Me.btnCal)
        Me.Controls.Add(Me.txtResults4)
        Me.Controls.Add(Me.btnAnother)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.btnAddy)
        Me.Controls.Add(Me.txtAddy)
        Me.Controls.Add(Me.btnComp)
        Me.Controls.Add(Me.txtComp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.txtResults2)
        Me.Controls.Add(Me.txtResults1)
        Me.Controls.Add(Me.txtResults3)
        Me.Controls.Add(Me.txtProd)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormReadSample"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Read Sample"
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtComp As System.Windows.Forms.TextBox
    Friend WithEvents btnComp As System.Windows.Forms.Button
    Friend WithEvents txtAddy As System.Windows.Forms.TextBox
    Friend WithEvents btnAddy As System.Windows.Forms.Button
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnAnother As System.Windows.Forms.Button
    Friend WithEvents txtResults1 As System.Windows.Forms.TextBox
    Friend WithEvents txtResults2 As System.Windows.Forms.TextBox
    Friend WithEvents txtResults3 As System.Windows.Forms.TextBox
    Friend WithEvents txtResults4 As System.Windows.Forms.TextBox
    Friend WithEvents btnCal As System.Windows.Forms.Button
    Friend WithEvents txtProd As System.Windows.Forms.TextBox
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents Chart As System.Windows.Forms.DataVisualization.Charting.Chart
End Class
