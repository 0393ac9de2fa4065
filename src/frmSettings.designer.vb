<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbLabelsToPrint = New System.Windows.Forms.GroupBox()
        Me.optClickedPartAndInJob = New System.Windows.Forms.RadioButton()
        Me.optClickedPartAndInNest = New System.Windows.Forms.RadioButton()
        Me.optClickedPart = New System.Windows.Forms.RadioButton()
        Me.label1 = New System.Windows.Forms.Label()
        Me.cboPrinters = New System.Windows.Forms.ComboBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.gbDoubleDown = New System.Windows.Forms.GroupBox()
        Me.rbDoubleDownY = New System.Windows.Forms.RadioButton()
        Me.rbDoubleDownX = New System.Windows.Forms.RadioButton()
        Me.lblDoubleDownOrientation = New System.Windows.Forms.Label()
        Me.chkDoubleDown = New System.Windows.Forms.CheckBox()
        Me.txtDoubleDown = New System.Windows.Forms.TextBox()
        Me.txtLabelMulti = New System.Windows.Forms.TextBox()
        Me.chkLabelMulti = New System.Windows.Forms.CheckBox()
        Me.GroupBoxAdditional = New System.Windows.Forms.GroupBox()
        Me.CheckBoxPrinter = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDateTime = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPrintY = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPrintX = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDateY = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDateX = New System.Windows.Forms.TextBox()
        Me.txtPrintFS = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.txtDateFS = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.labelPrefixButton = New System.Windows.Forms.Button()
        Me.ShowPrefixesCheckbox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.AlignHorizontalCheck = New System.Windows.Forms.CheckBox()
        Me.LabelInfo58Check = New System.Windows.Forms.CheckBox()
        Me.ImageOffsetX = New System.Windows.Forms.NumericUpDown()
        Me.LabelImageOffset = New System.Windows.Forms.Label()
        Me.txtImageScale = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboImageLocations = New System.Windows.Forms.ComboBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.txtLabelHeight = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtLabelWidth = New System.Windows.Forms.TextBox()
        Me.btnPrintPreview = New System.Windows.Forms.Button()
        Me.DisplayGroupBox = New System.Windows.Forms.GroupBox()
        Me.chkHidePrintMenu = New System.Windows.Forms.CheckBox()
        Me.dspFontLabel = New System.Windows.Forms.Label()
        Me.dspFontTextBox = New System.Windows.Forms.TextBox()
        Me.btnRestoreDefaults = New System.Windows.Forms.Button()
        Me.gbLabelsToPrint.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.gbDoubleDown.SuspendLayout()
        Me.GroupBoxAdditional.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ImageOffsetX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImageScale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DisplayGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(290, 588)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(365, 588)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gbLabelsToPrint
        '
        Me.gbLabelsToPrint.Controls.Add(Me.optClickedPartAndInJob)
        Me.gbLabelsToPrint.Controls.Add(Me.optClickedPartAndInNest)
        Me.gbLabelsToPrint.Controls.Add(Me.optClickedPart)
        Me.gbLabelsToPrint.Location = New System.Drawing.Point(8, 12)
        Me.gbLabelsToPrint.Name = "gbLabelsToPrint"
        Me.gbLabelsToPrint.Size = New System.Drawing.Size(176, 96)
        Me.gbLabelsToPrint.TabIndex = 2
        Me.gbLabelsToPrint.TabStop = False
        Me.gbLabelsToPrint.Text = "Labels to Print"
        '
        'optClickedPartAndInJob
        '
        Me.optClickedPartAndInJob.AutoSize = True
        Me.optClickedPartAndInJob.Location = New System.Drawing.Point(6, 65)
        Me.optClickedPartAndInJob.Name = "optClickedPartAndInJob"
        Me.optClickedPartAndInJob.Size = New System.Drawing.Size(149, 17)
        Me.optClickedPartAndInJob.TabIndex = 2
        Me.optClickedPartAndInJob.TabStop = True
        Me.optClickedPartAndInJob.Text = "All matching part in the job"
        Me.optClickedPartAndInJob.UseVisualStyleBackColor = True
        '
        'optClickedPartAndInNest
        '
        Me.optClickedPartAndInNest.AutoSize = True
        Me.optClickedPartAndInNest.Location = New System.Drawing.Point(6, 42)
        Me.optClickedPartAndInNest.Name = "optClickedPartAndInNest"
        Me.optClickedPartAndInNest.Size = New System.Drawing.Size(164, 17)
        Me.optClickedPartAndInNest.TabIndex = 1
        Me.optClickedPartAndInNest.TabStop = True
        Me.optClickedPartAndInNest.Text = "All matching parts on the nest"
        Me.optClickedPartAndInNest.UseVisualStyleBackColor = True
        '
        'optClickedPart
        '
        Me.optClickedPart.AutoSize = True
        Me.optClickedPart.Location = New System.Drawing.Point(6, 19)
        Me.optClickedPart.Name = "optClickedPart"
        Me.optClickedPart.Size = New System.Drawing.Size(106, 17)
        Me.optClickedPart.TabIndex = 0
        Me.optClickedPart.TabStop = True
        Me.optClickedPart.Text = "Clicked Part Only"
        Me.optClickedPart.UseVisualStyleBackColor = True
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(22, 548)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(37, 13)
        Me.label1.TabIndex = 4
        Me.label1.Text = "Printer"
        '
        'cboPrinters
        '
        Me.cboPrinters.FormattingEnabled = True
        Me.cboPrinters.Location = New System.Drawing.Point(70, 545)
        Me.cboPrinters.Name = "cboPrinters"
        Me.cboPrinters.Size = New System.Drawing.Size(225, 21)
        Me.cboPrinters.TabIndex = 7
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.GroupBox4)
        Me.groupBox2.Controls.Add(Me.GroupBoxAdditional)
        Me.groupBox2.Controls.Add(Me.GroupBox3)
        Me.groupBox2.Controls.Add(Me.GroupBox1)
        Me.groupBox2.Controls.Add(Me.ImageOffsetX)
        Me.groupBox2.Controls.Add(Me.LabelImageOffset)
        Me.groupBox2.Controls.Add(Me.txtImageScale)
        Me.groupBox2.Controls.Add(Me.Label6)
        Me.groupBox2.Controls.Add(Me.cboImageLocations)
        Me.groupBox2.Controls.Add(Me.label5)
        Me.groupBox2.Controls.Add(Me.txtLabelHeight)
        Me.groupBox2.Controls.Add(Me.label3)
        Me.groupBox2.Controls.Add(Me.label2)
        Me.groupBox2.Controls.Add(Me.txtLabelWidth)
        Me.groupBox2.Location = New System.Drawing.Point(9, 114)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(435, 410)
        Me.groupBox2.TabIndex = 8
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Label Settings"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.gbDoubleDown)
        Me.GroupBox4.Controls.Add(Me.txtLabelMulti)
        Me.GroupBox4.Controls.Add(Me.chkLabelMulti)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 222)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(414, 84)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Label Multiplier"
        '
        'gbDoubleDown
        '
        Me.gbDoubleDown.Controls.Add(Me.rbDoubleDownY)
        Me.gbDoubleDown.Controls.Add(Me.rbDoubleDownX)
        Me.gbDoubleDown.Controls.Add(Me.lblDoubleDownOrientation)
        Me.gbDoubleDown.Controls.Add(Me.chkDoubleDown)
        Me.gbDoubleDown.Controls.Add(Me.txtDoubleDown)
        Me.gbDoubleDown.Location = New System.Drawing.Point(154, 16)
        Me.gbDoubleDown.Name = "gbDoubleDown"
        Me.gbDoubleDown.Size = New System.Drawing.Size(250, 60)
        Me.gbDoubleDown.TabIndex = 30
        Me.gbDoubleDown.TabStop = False
        Me.gbDoubleDown.Text = "Double Down"
        '
        'rbDoubleDownY
        '
        Me.rbDoubleDownY.AutoSize = True
        Me.rbDoubleDownY.Location = New System.Drawing.Point(212, 33)
        Me.rbDoubleDownY.Name = "rbDoubleDownY"
        Me.rbDoubleDownY.Size = New System.Drawing.Size(32, 17)
        Me.rbDoubleDownY.TabIndex = 32
        Me.rbDoubleDownY.TabStop = True
        Me.rbDoubleDownY.Text = "Y"
        Me.rbDoubleDownY.UseVisualStyleBackColor = True
        '
        'rbDoubleDownX
        '
        Me.rbDoubleDownX.AutoSize = True
        Me.rbDoubleDownX.Location = New System.Drawing.Point(212, 16)
        Me.rbDoubleDownX.Name = "rbDoubleDownX"
        Me.rbDoubleDownX.Size = New System.Drawing.Size(32, 17)
        Me.rbDoubleDownX.TabIndex = 31
        Me.rbDoubleDownX.TabStop = True
        Me.rbDoubleDownX.Text = "X"
        Me.rbDoubleDownX.UseVisualStyleBackColor = True
        '
        'lblDoubleDownOrientation
        '
        Me.lblDoubleDownOrientation.AutoSize = True
        Me.lblDoubleDownOrientation.Location = New System.Drawing.Point(148, 20)
        Me.lblDoubleDownOrientation.Name = "lblDoubleDownOrientation"
        Me.lblDoubleDownOrientation.Size = New System.Drawing.Size(58, 13)
        Me.lblDoubleDownOrientation.TabIndex = 30
        Me.lblDoubleDownOrientation.Text = "Orientation"
        '
        'chkDoubleDown
        '
        Me.chkDoubleDown.AutoSize = True
        Me.chkDoubleDown.Location = New System.Drawing.Point(10, 19)
        Me.chkDoubleDown.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDoubleDown.Name = "chkDoubleDown"
        Me.chkDoubleDown.Size = New System.Drawing.Size(76, 17)
        Me.chkDoubleDown.TabIndex = 15
        Me.chkDoubleDown.Text = " Threshold"
        Me.chkDoubleDown.UseVisualStyleBackColor = True
        '
        'txtDoubleDown
        '
        Me.txtDoubleDown.Location = New System.Drawing.Point(86, 16)
        Me.txtDoubleDown.Name = "txtDoubleDown"
        Me.txtDoubleDown.Size = New System.Drawing.Size(45, 20)
        Me.txtDoubleDown.TabIndex = 29
        '
        'txtLabelMulti
        '
        Me.txtLabelMulti.Location = New System.Drawing.Point(113, 31)
        Me.txtLabelMulti.Name = "txtLabelMulti"
        Me.txtLabelMulti.Size = New System.Drawing.Size(31, 20)
        Me.txtLabelMulti.TabIndex = 28
        '
        'chkLabelMulti
        '
        Me.chkLabelMulti.AutoSize = True
        Me.chkLabelMulti.Location = New System.Drawing.Point(15, 33)
        Me.chkLabelMulti.Name = "chkLabelMulti"
        Me.chkLabelMulti.Size = New System.Drawing.Size(96, 17)
        Me.chkLabelMulti.TabIndex = 14
        Me.chkLabelMulti.Text = "Label Multiplier"
        Me.chkLabelMulti.UseVisualStyleBackColor = True
        '
        'GroupBoxAdditional
        '
        Me.GroupBoxAdditional.Controls.Add(Me.CheckBoxPrinter)
        Me.GroupBoxAdditional.Controls.Add(Me.CheckBoxDateTime)
        Me.GroupBoxAdditional.Controls.Add(Me.Label10)
        Me.GroupBoxAdditional.Controls.Add(Me.txtPrintY)
        Me.GroupBoxAdditional.Controls.Add(Me.Label11)
        Me.GroupBoxAdditional.Controls.Add(Me.txtPrintX)
        Me.GroupBoxAdditional.Controls.Add(Me.Label9)
        Me.GroupBoxAdditional.Controls.Add(Me.txtDateY)
        Me.GroupBoxAdditional.Controls.Add(Me.Label8)
        Me.GroupBoxAdditional.Controls.Add(Me.Label7)
        Me.GroupBoxAdditional.Controls.Add(Me.txtDateX)
        Me.GroupBoxAdditional.Controls.Add(Me.txtPrintFS)
        Me.GroupBoxAdditional.Controls.Add(Me.label4)
        Me.GroupBoxAdditional.Controls.Add(Me.txtDateFS)
        Me.GroupBoxAdditional.Location = New System.Drawing.Point(9, 313)
        Me.GroupBoxAdditional.Name = "GroupBoxAdditional"
        Me.GroupBoxAdditional.Size = New System.Drawing.Size(416, 86)
        Me.GroupBoxAdditional.TabIndex = 17
        Me.GroupBoxAdditional.TabStop = False
        Me.GroupBoxAdditional.Text = "Additional Info"
        '
        'CheckBoxPrinter
        '
        Me.CheckBoxPrinter.AutoSize = True
        Me.CheckBoxPrinter.Location = New System.Drawing.Point(9, 53)
        Me.CheckBoxPrinter.Name = "CheckBoxPrinter"
        Me.CheckBoxPrinter.Size = New System.Drawing.Size(87, 17)
        Me.CheckBoxPrinter.TabIndex = 27
        Me.CheckBoxPrinter.Text = "Printer Name"
        Me.CheckBoxPrinter.UseVisualStyleBackColor = True
        '
        'CheckBoxDateTime
        '
        Me.CheckBoxDateTime.AutoSize = True
        Me.CheckBoxDateTime.Location = New System.Drawing.Point(9, 21)
        Me.CheckBoxDateTime.Name = "CheckBoxDateTime"
        Me.CheckBoxDateTime.Size = New System.Drawing.Size(72, 17)
        Me.CheckBoxDateTime.TabIndex = 26
        Me.CheckBoxDateTime.Text = "DateTime"
        Me.CheckBoxDateTime.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(199, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Y"
        '
        'txtPrintY
        '
        Me.txtPrintY.Location = New System.Drawing.Point(219, 50)
        Me.txtPrintY.Name = "txtPrintY"
        Me.txtPrintY.Size = New System.Drawing.Size(61, 20)
        Me.txtPrintY.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(112, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "X"
        '
        'txtPrintX
        '
        Me.txtPrintX.Location = New System.Drawing.Point(132, 50)
        Me.txtPrintX.Name = "txtPrintX"
        Me.txtPrintX.Size = New System.Drawing.Size(61, 20)
        Me.txtPrintX.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(199, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(14, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Y"
        '
        'txtDateY
        '
        Me.txtDateY.Location = New System.Drawing.Point(219, 19)
        Me.txtDateY.Name = "txtDateY"
        Me.txtDateY.Size = New System.Drawing.Size(61, 20)
        Me.txtDateY.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(112, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "X"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(286, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Font Size"
        '
        'txtDateX
        '
        Me.txtDateX.Location = New System.Drawing.Point(132, 19)
        Me.txtDateX.Name = "txtDateX"
        Me.txtDateX.Size = New System.Drawing.Size(61, 20)
        Me.txtDateX.TabIndex = 19
        '
        'txtPrintFS
        '
        Me.txtPrintFS.Location = New System.Drawing.Point(343, 50)
        Me.txtPrintFS.Name = "txtPrintFS"
        Me.txtPrintFS.Size = New System.Drawing.Size(61, 20)
        Me.txtPrintFS.TabIndex = 7
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(286, 22)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(51, 13)
        Me.label4.TabIndex = 4
        Me.label4.Text = "Font Size"
        '
        'txtDateFS
        '
        Me.txtDateFS.Location = New System.Drawing.Point(343, 19)
        Me.txtDateFS.Name = "txtDateFS"
        Me.txtDateFS.Size = New System.Drawing.Size(61, 20)
        Me.txtDateFS.TabIndex = 5
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.labelPrefixButton)
        Me.GroupBox3.Controls.Add(Me.ShowPrefixesCheckbox)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 114)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(291, 46)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Label Prefixes"
        '
        'labelPrefixButton
        '
        Me.labelPrefixButton.Location = New System.Drawing.Point(153, 15)
        Me.labelPrefixButton.Name = "labelPrefixButton"
        Me.labelPrefixButton.Size = New System.Drawing.Size(125, 23)
        Me.labelPrefixButton.TabIndex = 14
        Me.labelPrefixButton.Text = "Modify Label Prefixes"
        Me.labelPrefixButton.UseVisualStyleBackColor = True
        '
        'ShowPrefixesCheckbox
        '
        Me.ShowPrefixesCheckbox.AutoSize = True
        Me.ShowPrefixesCheckbox.Location = New System.Drawing.Point(6, 19)
        Me.ShowPrefixesCheckbox.Name = "ShowPrefixesCheckbox"
        Me.ShowPrefixesCheckbox.Size = New System.Drawing.Size(122, 17)
        Me.ShowPrefixesCheckbox.TabIndex = 13
        Me.ShowPrefixesCheckbox.Text = "Show Label Prefixes"
        Me.ShowPrefixesCheckbox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.AlignHorizontalCheck)
        Me.GroupBox1.Controls.Add(Me.LabelInfo58Check)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(298, 46)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Label Info 5-8 Settings"
        '
        'AlignHorizontalCheck
        '
        Me.AlignHorizontalCheck.AutoSize = True
        Me.AlignHorizontalCheck.Location = New System.Drawing.Point(171, 19)
        Me.AlignHorizontalCheck.Name = "AlignHorizontalCheck"
        Me.AlignHorizontalCheck.Size = New System.Drawing.Size(112, 17)
        Me.AlignHorizontalCheck.TabIndex = 15
        Me.AlignHorizontalCheck.Text = "Align Horinzontally"
        Me.AlignHorizontalCheck.UseVisualStyleBackColor = True
        '
        'LabelInfo58Check
        '
        Me.LabelInfo58Check.AutoSize = True
        Me.LabelInfo58Check.Location = New System.Drawing.Point(6, 19)
        Me.LabelInfo58Check.Name = "LabelInfo58Check"
        Me.LabelInfo58Check.Size = New System.Drawing.Size(127, 17)
        Me.LabelInfo58Check.TabIndex = 14
        Me.LabelInfo58Check.Text = "Enable Label Info 5-8"
        Me.LabelInfo58Check.UseVisualStyleBackColor = True
        '
        'ImageOffsetX
        '
        Me.ImageOffsetX.Location = New System.Drawing.Point(236, 63)
        Me.ImageOffsetX.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ImageOffsetX.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.ImageOffsetX.Name = "ImageOffsetX"
        Me.ImageOffsetX.Size = New System.Drawing.Size(50, 20)
        Me.ImageOffsetX.TabIndex = 11
        '
        'LabelImageOffset
        '
        Me.LabelImageOffset.AutoSize = True
        Me.LabelImageOffset.Location = New System.Drawing.Point(154, 67)
        Me.LabelImageOffset.Name = "LabelImageOffset"
        Me.LabelImageOffset.Size = New System.Drawing.Size(77, 13)
        Me.LabelImageOffset.TabIndex = 10
        Me.LabelImageOffset.Text = "Image Offset X"
        '
        'txtImageScale
        '
        Me.txtImageScale.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.txtImageScale.Location = New System.Drawing.Point(88, 63)
        Me.txtImageScale.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.txtImageScale.Minimum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.txtImageScale.Name = "txtImageScale"
        Me.txtImageScale.Size = New System.Drawing.Size(44, 20)
        Me.txtImageScale.TabIndex = 9
        Me.txtImageScale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtImageScale.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Image Scale %"
        '
        'cboImageLocations
        '
        Me.cboImageLocations.FormattingEnabled = True
        Me.cboImageLocations.Location = New System.Drawing.Point(88, 87)
        Me.cboImageLocations.Name = "cboImageLocations"
        Me.cboImageLocations.Size = New System.Drawing.Size(121, 21)
        Me.cboImageLocations.TabIndex = 7
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(-2, 88)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(87, 18)
        Me.label5.TabIndex = 6
        Me.label5.Text = "Image Location"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtLabelHeight
        '
        Me.txtLabelHeight.Location = New System.Drawing.Point(230, 23)
        Me.txtLabelHeight.Name = "txtLabelHeight"
        Me.txtLabelHeight.Size = New System.Drawing.Size(61, 20)
        Me.txtLabelHeight.TabIndex = 3
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(159, 26)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(67, 13)
        Me.label3.TabIndex = 1
        Me.label3.Text = "Label Height"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(6, 26)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(64, 13)
        Me.label2.TabIndex = 0
        Me.label2.Text = "Label Width"
        '
        'txtLabelWidth
        '
        Me.txtLabelWidth.Location = New System.Drawing.Point(72, 23)
        Me.txtLabelWidth.Name = "txtLabelWidth"
        Me.txtLabelWidth.Size = New System.Drawing.Size(61, 20)
        Me.txtLabelWidth.TabIndex = 2
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPrintPreview.Location = New System.Drawing.Point(166, 588)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(99, 23)
        Me.btnPrintPreview.TabIndex = 12
        Me.btnPrintPreview.Text = "Print Preview"
        Me.btnPrintPreview.UseVisualStyleBackColor = True
        '
        'DisplayGroupBox
        '
        Me.DisplayGroupBox.Controls.Add(Me.chkHidePrintMenu)
        Me.DisplayGroupBox.Controls.Add(Me.dspFontLabel)
        Me.DisplayGroupBox.Controls.Add(Me.dspFontTextBox)
        Me.DisplayGroupBox.Location = New System.Drawing.Point(190, 12)
        Me.DisplayGroupBox.Name = "DisplayGroupBox"
        Me.DisplayGroupBox.Size = New System.Drawing.Size(125, 96)
        Me.DisplayGroupBox.TabIndex = 9
        Me.DisplayGroupBox.TabStop = False
        Me.DisplayGroupBox.Text = "DisplaySettings"
        '
        'chkHidePrintMenu
        '
        Me.chkHidePrintMenu.Location = New System.Drawing.Point(11, 46)
        Me.chkHidePrintMenu.Name = "chkHidePrintMenu"
        Me.chkHidePrintMenu.Size = New System.Drawing.Size(108, 36)
        Me.chkHidePrintMenu.TabIndex = 15
        Me.chkHidePrintMenu.Text = "Hide Print Menu"
        Me.chkHidePrintMenu.UseVisualStyleBackColor = True
        '
        'dspFontLabel
        '
        Me.dspFontLabel.AutoSize = True
        Me.dspFontLabel.Location = New System.Drawing.Point(8, 23)
        Me.dspFontLabel.Name = "dspFontLabel"
        Me.dspFontLabel.Size = New System.Drawing.Size(51, 13)
        Me.dspFontLabel.TabIndex = 6
        Me.dspFontLabel.Text = "Font Size"
        '
        'dspFontTextBox
        '
        Me.dspFontTextBox.Location = New System.Drawing.Point(65, 20)
        Me.dspFontTextBox.Name = "dspFontTextBox"
        Me.dspFontTextBox.Size = New System.Drawing.Size(54, 20)
        Me.dspFontTextBox.TabIndex = 7
        '
        'btnRestoreDefaults
        '
        Me.btnRestoreDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreDefaults.Location = New System.Drawing.Point(19, 590)
        Me.btnRestoreDefaults.Name = "btnRestoreDefaults"
        Me.btnRestoreDefaults.Size = New System.Drawing.Size(97, 23)
        Me.btnRestoreDefaults.TabIndex = 10
        Me.btnRestoreDefaults.Text = "Restore Defaults"
        Me.btnRestoreDefaults.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(451, 623)
        Me.Controls.Add(Me.btnRestoreDefaults)
        Me.Controls.Add(Me.DisplayGroupBox)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Controls.Add(Me.cboPrinters)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.gbLabelsToPrint)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(50, 80)
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Settings"
        Me.gbLabelsToPrint.ResumeLayout(False)
        Me.gbLabelsToPrint.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.gbDoubleDown.ResumeLayout(False)
        Me.gbDoubleDown.PerformLayout()
        Me.GroupBoxAdditional.ResumeLayout(False)
        Me.GroupBoxAdditional.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ImageOffsetX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImageScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DisplayGroupBox.ResumeLayout(False)
        Me.DisplayGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gbLabelsToPrint As System.Windows.Forms.GroupBox
    Friend WithEvents optClickedPartAndInJob As System.Windows.Forms.RadioButton
    Friend WithEvents optClickedPartAndInNest As System.Windows.Forms.RadioButton
    Friend WithEvents optClickedPart As System.Windows.Forms.RadioButton
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents cboPrinters As System.Windows.Forms.ComboBox
    Friend WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboImageLocations As System.Windows.Forms.ComboBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents txtDateFS As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelHeight As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents txtLabelWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtImageScale As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DisplayGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents dspFontLabel As System.Windows.Forms.Label
    Friend WithEvents dspFontTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LabelImageOffset As System.Windows.Forms.Label
    Friend WithEvents ImageOffsetX As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnRestoreDefaults As System.Windows.Forms.Button
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents ShowPrefixesCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents LabelInfo58Check As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents AlignHorizontalCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents labelPrefixButton As System.Windows.Forms.Button
    Friend WithEvents chkHidePrintMenu As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxAdditional As GroupBox
    Friend WithEvents CheckBoxPrinter As CheckBox
    Friend WithEvents CheckBoxDateTime As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtPrintY As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtPrintX As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtDateY As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtDateX As TextBox
    Friend WithEvents txtPrintFS As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtDoubleDown As TextBox
    Friend WithEvents txtLabelMulti As TextBox
    Friend WithEvents chkDoubleDown As CheckBox
    Friend WithEvents chkLabelMulti As CheckBox
    Friend WithEvents gbDoubleDown As GroupBox
    Friend WithEvents rbDoubleDownY As RadioButton
    Friend WithEvents rbDoubleDownX As RadioButton
    Friend WithEvents lblDoubleDownOrientation As Label
End Class
