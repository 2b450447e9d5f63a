#Region "Importe"

Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports AlleDor.International

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RichTextBoxEx
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ctrGlobals.gToolTip.SetToolTip(Me, Nothing)
        End If                                                            'Neu

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)


    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RichTextBoxEx))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCut = New System.Windows.Forms.ToolStripButton()
        Me.btnCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnPaste = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnBold = New System.Windows.Forms.ToolStripButton()
        Me.btnItalic = New System.Windows.Forms.ToolStripButton()
        Me.btnUnderline = New System.Windows.Forms.ToolStripButton()
        Me.btnStrikeout = New System.Windows.Forms.ToolStripButton()
        Me.btnBullet = New System.Windows.Forms.ToolStripButton()
        Me.btnBackColor = New System.Windows.Forms.ToolStripButton()
        Me.btnFontColor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnLeft = New System.Windows.Forms.ToolStripButton()
        Me.btnCenter = New System.Windows.Forms.ToolStripButton()
        Me.btnRightAlign = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmbFontName = New System.Windows.Forms.ToolStripComboBox()
        Me.cmbFontSize = New System.Windows.Forms.ToolStripComboBox()
        Me.editRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(490, 22)
        Me.Panel1.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPrint, Me.toolStripSeparator, Me.btnCut, Me.btnCopy, Me.btnPaste, Me.toolStripSeparator1, Me.btnBold, Me.btnItalic, Me.btnUnderline, Me.btnStrikeout, Me.btnBullet, Me.btnBackColor, Me.btnFontColor, Me.ToolStripSeparator2, Me.btnLeft, Me.btnCenter, Me.btnRightAlign, Me.ToolStripSeparator3, Me.cmbFontName, Me.cmbFontSize})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(490, 22)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnPrint
        '
        Me.btnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(23, 19)
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 22)
        '
        'btnCut
        '
        Me.btnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCut.Image = CType(resources.GetObject("btnCut.Image"), System.Drawing.Image)
        Me.btnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCut.Name = "btnCut"
        Me.btnCut.Size = New System.Drawing.Size(23, 19)
        Me.btnCut.Text = "&Ausschneiden"
        '
        'btnCopy
        '
        Me.btnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCopy.Image = CType(resources.GetObject("btnCopy.Image"), System.Drawing.Image)
        Me.btnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(23, 19)
        Me.btnCopy.Text = "&Kopieren"
        '
        'btnPaste
        '
        Me.btnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPaste.Image = CType(resources.GetObject("btnPaste.Image"), System.Drawing.Image)
        Me.btnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(23, 19)
        Me.btnPaste.Text = "&Einfügen"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 22)
        '
        'btnBold
        '
        Me.btnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBold.Image = CType(resources.GetObject("btnBold.Image"), System.Drawing.Image)
        Me.btnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBold.Name = "btnBold"
        Me.btnBold.Size = New System.Drawing.Size(23, 19)
        Me.btnBold.Tag = "Bold"
        Me.btnBold.Text = "toolStripButton1"
        Me.btnBold.ToolTipText = "Bold  (Ctrl+B)"
        '
        'btnItalic
        '
        Me.btnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnItalic.Image = CType(resources.GetObject("btnItalic.Image"), System.Drawing.Image)
        Me.btnItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnItalic.Name = "btnItalic"
        Me.btnItalic.Size = New System.Drawing.Size(23, 19)
        Me.btnItalic.Tag = "Italic"
        Me.btnItalic.Text = "toolStripButton1"
        Me.btnItalic.ToolTipText = "Italic (Ctrl+I)"
        '
        'btnUnderline
        '
        Me.btnUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUnderline.Image = CType(resources.GetObject("btnUnderline.Image"), System.Drawing.Image)
        Me.btnUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUnderline.Name = "btnUnderline"
        Me.btnUnderline.Size = New System.Drawing.Size(23, 19)
        Me.btnUnderline.Tag = "Underline"
        Me.btnUnderline.Text = "toolStripButton1"
        Me.btnUnderline.ToolTipText = "Underline (Ctrl+U)"
        '
        'btnStrikeout
        '
        Me.btnStrikeout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStrikeout.Image = CType(resources.GetObject("btnStrikeout.Image"), System.Drawing.Image)
        Me.btnStrikeout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStrikeout.Name = "btnStrikeout"
        Me.btnStrikeout.Size = New System.Drawing.Size(23, 19)
        Me.btnStrikeout.Text = "toolStripButton1"
        Me.btnStrikeout.ToolTipText = "Strikeout"
        '
        'btnBullet
        '
        Me.btnBullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBullet.Image = CType(resources.GetObject("btnBullet.Image"), System.Drawing.Image)
        Me.btnBullet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBullet.Name = "btnBullet"
        Me.btnBullet.Size = New System.Drawing.Size(23, 19)
        Me.btnBullet.Tag = "Bullet"
        Me.btnBullet.Text = "toolStripButton1"
        Me.btnBullet.ToolTipText = "Bullet (Ctrl+Shift+L)"
        '
        'btnBackColor
        '
        Me.btnBackColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBackColor.Image = CType(resources.GetObject("btnBackColor.Image"), System.Drawing.Image)
        Me.btnBackColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(23, 19)
        Me.btnBackColor.Text = "ToolStripButton1"
        '
        'btnFontColor
        '
        Me.btnFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFontColor.Image = CType(resources.GetObject("btnFontColor.Image"), System.Drawing.Image)
        Me.btnFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFontColor.Name = "btnFontColor"
        Me.btnFontColor.Size = New System.Drawing.Size(23, 19)
        Me.btnFontColor.Tag = "Color"
        Me.btnFontColor.Text = "toolStripButton1"
        Me.btnFontColor.ToolTipText = "Font Color"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 22)
        '
        'btnLeft
        '
        Me.btnLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLeft.Image = CType(resources.GetObject("btnLeft.Image"), System.Drawing.Image)
        Me.btnLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(23, 19)
        Me.btnLeft.Tag = "Left"
        Me.btnLeft.Text = "toolStripButton1"
        Me.btnLeft.ToolTipText = "Left Align (Ctrl+L)"
        '
        'btnCenter
        '
        Me.btnCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCenter.Image = CType(resources.GetObject("btnCenter.Image"), System.Drawing.Image)
        Me.btnCenter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCenter.Name = "btnCenter"
        Me.btnCenter.Size = New System.Drawing.Size(23, 19)
        Me.btnCenter.Tag = "Center"
        Me.btnCenter.Text = "toolStripButton1"
        Me.btnCenter.ToolTipText = "Center (Ctrl+E)"
        '
        'btnRightAlign
        '
        Me.btnRightAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRightAlign.Image = CType(resources.GetObject("btnRightAlign.Image"), System.Drawing.Image)
        Me.btnRightAlign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRightAlign.Name = "btnRightAlign"
        Me.btnRightAlign.Size = New System.Drawing.Size(23, 19)
        Me.btnRightAlign.Tag = "Right"
        Me.btnRightAlign.Text = "toolStripButton1"
        Me.btnRightAlign.ToolTipText = "Right Align (Ctrl+R)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 22)
        '
        'cmbFontName
        '
        Me.cmbFontName.Name = "cmbFontName"
        Me.cmbFontName.Size = New System.Drawing.Size(95, 22)
        '
        'cmbFontSize
        '
        Me.cmbFontSize.AutoSize = False
        Me.cmbFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(38, 21)
        '
        'editRichTextBox
        '
        Me.editRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.editRichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.editRichTextBox.HideSelection = False
        Me.editRichTextBox.Location = New System.Drawing.Point(0, 22)
        Me.editRichTextBox.Name = "editRichTextBox"
        Me.editRichTextBox.Size = New System.Drawing.Size(490, 100)
        Me.editRichTextBox.TabIndex = 1
        Me.editRichTextBox.Text = ""
        '
        'PrintDocument1
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'RichTextBoxEx
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.editRichTextBox)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "RichTextBoxEx"
        Me.Size = New System.Drawing.Size(490, 122)
        Me.Panel1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents btnBold As System.Windows.Forms.ToolStripButton
    Private WithEvents btnItalic As System.Windows.Forms.ToolStripButton
    Private WithEvents btnUnderline As System.Windows.Forms.ToolStripButton
    Private WithEvents btnStrikeout As System.Windows.Forms.ToolStripButton
    Private WithEvents btnBullet As System.Windows.Forms.ToolStripButton
    Private WithEvents btnFontColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents btnLeft As System.Windows.Forms.ToolStripButton
    Private WithEvents btnCenter As System.Windows.Forms.ToolStripButton
    Private WithEvents btnRightAlign As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cmbFontName As System.Windows.Forms.ToolStripComboBox
    Private WithEvents cmbFontSize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents editRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents btnBackColor As System.Windows.Forms.ToolStripButton

End Class
