Imports System.IO
Imports System.ComponentModel
Imports System.Text
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class x_frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
    'Constants
    Private Const MM_TO_INCH = CDbl(1 / 25.4)

    'My Settings

    'Print Doc

    Private arDrawings() As clsDrawing = {}


    ''' <summary>
    ''' Declared with Dim at class level, so it is Private like the other fields; it holds no
    ''' Graphics until one is assigned.
    ''' </summary>
    Dim graphx As Graphics

    ' New format
    Private x1, x2, y1, y2 As Double
    ''' <summary>
    ''' These three are Single while the coordinates above are Double, so mixing them in arithmetic
    ''' widens the result to Double.
    ''' </summary>
    Private R, bulge1, bulge2 As Single
    Private alphafrom, alphato As Double
    Private i, j, alpha2 As Double
    ''' <summary>
    ''' The declaration creates no GraphicsPath; the field is Nothing until a path is assigned.
    ''' </summary>
    Private path As GraphicsPath
    Private H As Single
    Private VECOffsetX As Single

    Private boldPart As String

    'Flags

    ' Whether the mouse is hovering over a part
    Private bIn As Boolean
    ''' <summary>
    ''' Like every Boolean field here, this starts as False when the form is constructed.
    ''' </summary>
    Private bFill As Boolean
    Private bRefresh As Boolean
    Private bRefreshOneTime As Boolean
    'zoom into appointed part by a mouse click
    Private bClick As Boolean

    Private mySolidBrush As SolidBrush
    ''' <summary>
    ''' Starts at 0 when the form is constructed.
    ''' </summary>
    Private indexToPrint As Integer

    ''' <summary>
    ''' Starts as False, so the first-path state is off until code sets it.
    ''' </summary>
    Private bFirstPathOfVEC As Boolean

    'labelLine file variables
    Private srLabelFile As StreamReader
    Private labelLine As String
    ''' <summary>
    ''' An array declared without bounds, so it is Nothing, not empty, until an array is assigned.
    ''' </summary>
    Private labelLineData() As String

    Private region1 As Drawing.Region
    ''' <summary>
    ''' These path strings start as Nothing, not as empty strings.
    ''' </summary>
    Private mstrLabelTxtPath As String
    Private mstrAnestTaskPath As String
    Private mstrAnestPartPath As String
    Private mstrWMFPath As String
    Private mMatCodes() As String
    ''' <summary>
    ''' Both options start as False when the form is constructed.
    ''' </summary>
    Private mShowRepeatedNests As Boolean
    Private mIncludePartImage As Boolean

    'for fillpath
    Private rnd() As Random

    Private labelPrefixs As LabelPrefix

    'use partLabelDictionary to save the label txt date in memory instead of parsing it line by line every time we print or preview a sheet
    '<Part name, List of label content>
    ''' <summary>
    ''' This changes the default printer for the whole Windows user, so other programs see the new
    ''' default as well. With no CharSet given, the name is marshalled as ANSI and the ANSI entry
    ''' point is used.
    ''' </summary>
    <DllImport("Winspool.drv", EntryPoint:="SetDefaultPrinter")>
    Private Shared Function SetDefaultPrinter(printerName As String) As Boolean : End Function
    'When a sheet is printed , the print button is disabled so that we won't print the same sheet twice unless the preview button is clicked and enable printing

    'source: https://www.codeproject.com/Tips/1119279/Getting-the-Default-Printer-in-VB
    <DllImport("winspool.drv", EntryPoint:="GetDefaultPrinter")>
    Public Shared Function GetDefaultPrinter(ByVal pszBuffer As StringBuilder, ByRef size As Integer) As Boolean : End Function

#End Region

#Region "Winforms designer"
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing until InitializeComponent runs. It is disposed only on an
            ' explicit Dispose, because during finalization disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form still releases its resources even if disposing
            ' a component throws.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(x_frmMain))
        Me.cboNests = New System.Windows.Forms.ComboBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFile_Settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFile_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintJobToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Print1LabelPerPartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.printDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.NestIndexLabel = New System.Windows.Forms.Label()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.menuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboNests
        '
        Me.cboNests.BackColor = System.Drawing.Color.LightGray
        Me.cboNests.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboNests.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboNests.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNests.FormattingEnabled = True
        Me.cboNests.Location = New System.Drawing.Point(3, 3)
        Me.cboNests.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cboNests.Name = "cboNests"
        Me.cboNests.Size = New System.Drawing.Size(368, 21)
        Me.cboNests.TabIndex = 0
        '
        'btnClear
        '
        Me.btnClear.AutoSize = True
        Me.btnClear.BackColor = System.Drawing.Color.LightGray
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClear.Location = New System.Drawing.Point(447, 3)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 1
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'menuStrip1
        '
        Me.menuStrip1.BackColor = System.Drawing.Color.LightGray
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.PrintToolStripMenuItem1, Me.HelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Size = New System.Drawing.Size(775, 24)
        Me.menuStrip1.TabIndex = 3
        Me.menuStrip1.Text = "menuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_Open, Me.toolStripSeparator2, Me.mnuFile_Settings, Me.toolStripSeparator1, Me.mnuFile_Exit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_Open
        '
        Me.mnuFile_Open.Name = "mnuFile_Open"
        Me.mnuFile_Open.Size = New System.Drawing.Size(116, 22)
        Me.mnuFile_Open.Text = "&Open"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(113, 6)
        '
        'mnuFile_Settings
        '
        Me.mnuFile_Settings.Name = "mnuFile_Settings"
        Me.mnuFile_Settings.Size = New System.Drawing.Size(116, 22)
        Me.mnuFile_Settings.Text = "Se&ttings"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(113, 6)
        '
        'mnuFile_Exit
        '
        Me.mnuFile_Exit.Name = "mnuFile_Exit"
        Me.mnuFile_Exit.Size = New System.Drawing.Size(116, 22)
        Me.mnuFile_Exit.Text = "E&xit"
        '
        'PrintToolStripMenuItem1
        '
        Me.PrintToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintSheetToolStripMenuItem, Me.PrintJobToolStripMenuItem1, Me.Print1LabelPerPartToolStripMenuItem})
        Me.PrintToolStripMenuItem1.Name = "PrintToolStripMenuItem1"
        Me.PrintToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
        Me.PrintToolStripMenuItem1.Text = "Print"
        '
        'PrintSheetToolStripMenuItem
        '
        Me.PrintSheetToolStripMenuItem.Name = "PrintSheetToolStripMenuItem"
        Me.PrintSheetToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.PrintSheetToolStripMenuItem.Text = "Print Sheet"
        '
        'PrintJobToolStripMenuItem1
        '
        Me.PrintJobToolStripMenuItem1.Name = "PrintJobToolStripMenuItem1"
        Me.PrintJobToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.PrintJobToolStripMenuItem1.Text = "Print Job"
        '
        'Print1LabelPerPartToolStripMenuItem
        '
        Me.Print1LabelPerPartToolStripMenuItem.Name = "Print1LabelPerPartToolStripMenuItem"
        Me.Print1LabelPerPartToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.Print1LabelPerPartToolStripMenuItem.Text = "Print 1 Label Per Part"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'openFileDialog1
        '
        Me.openFileDialog1.FileName = "openFileDialog1"
        '
        'NestIndexLabel
        '
        Me.NestIndexLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.NestIndexLabel.AutoSize = True
        Me.NestIndexLabel.BackColor = System.Drawing.Color.LightGray
        Me.NestIndexLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NestIndexLabel.Location = New System.Drawing.Point(377, 3)
        Me.NestIndexLabel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.NestIndexLabel.MaximumSize = New System.Drawing.Size(100, 22)
        Me.NestIndexLabel.Name = "NestIndexLabel"
        Me.NestIndexLabel.Size = New System.Drawing.Size(64, 22)
        Me.NestIndexLabel.TabIndex = 5
        Me.NestIndexLabel.Text = "0 of 0 nests"
        Me.NestIndexLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.cboNests, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NestIndexLabel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClear, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 387)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(775, 75)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'x_frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(775, 462)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.menuStrip1)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(604, 495)
        Me.Name = "x_frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Touch-n-Print"
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a different control to one
    ''' of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents cboNests As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' AutoSize is on in InitializeComponent, so the button can grow past its designed 75 by 23
    ''' size to fit its text.
    ''' </summary>
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile_Settings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile_Exit As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' FileName is preset to the control's own name in InitializeComponent, so that text appears in
    ''' the dialog's name box unless code replaces it before showing.
    ''' </summary>
    Friend WithEvents openFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Two separate PrintDocument instances are created in InitializeComponent, so each raises its
    ''' own print events, and handlers bound through WithEvents apply to one document only.
    ''' </summary>
    Friend WithEvents printDocument1 As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' This is the one control built with the components container, so the Dispose override
    ''' releases it through components.Dispose.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintJobToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print1LabelPerPartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' AutoSize lets the label grow with its text, but MaximumSize caps it at 100 by 22; it starts
    ''' showing "0 of 0 nests".
    ''' </summary>
    Friend WithEvents NestIndexLabel As System.Windows.Forms.Label
    Friend WithEvents PrintDialog1 As PrintDialog
    ''' <summary>
    ''' Docked to the bottom, this panel has one row at 100 percent height and three auto-sized
    ''' columns holding the nest combo box, the index label and the Clear button, in that order.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
#End Region


End Class
