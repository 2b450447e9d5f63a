<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
    Inherits frmTemplate

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lbFile = New System.Windows.Forms.Label
        Me.txFile = New AlleDor.TextBoxEx
        Me.cmdFileDialog = New AlleDor.CmdButtonEx
        Me.gbFormat = New System.Windows.Forms.GroupBox
        Me.optFormat4 = New AlleDor.RadioButtonEx
        Me.optFormat3 = New AlleDor.RadioButtonEx
        Me.optFormat2 = New AlleDor.RadioButtonEx
        Me.optFormat1 = New AlleDor.RadioButtonEx
        Me.gbRTF = New System.Windows.Forms.GroupBox
        Me.optRTF3 = New AlleDor.RadioButtonEx
        Me.optRTF2 = New AlleDor.RadioButtonEx
        Me.optRTF1 = New AlleDor.RadioButtonEx
        Me.cmdOK = New AlleDor.CmdButtonEx
        Me.cmdCancel = New AlleDor.CmdButtonEx
        Me.gbFormat.SuspendLayout()
        Me.gbRTF.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbFile
        '
        Me.lbFile.AutoSize = True
        Me.lbFile.Location = New System.Drawing.Point(24, 9)
        Me.lbFile.Name = "lbFile"
        Me.lbFile.Size = New System.Drawing.Size(26, 13)
        Me.lbFile.TabIndex = 0
        Me.lbFile.Text = "&File"
        '
        'txFile
        '
        Me.txFile.ErrProvider = Nothing
        Me.txFile.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txFile.Location = New System.Drawing.Point(27, 25)
        Me.txFile.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txFile.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txFile.Name = "txFile"
        Me.txFile.Size = New System.Drawing.Size(276, 20)
        Me.txFile.TabIndex = 1
        '
        'cmdFileDialog
        '
        Me.cmdFileDialog.Location = New System.Drawing.Point(2, 22)
        Me.cmdFileDialog.Name = "cmdFileDialog"
        Me.cmdFileDialog.Size = New System.Drawing.Size(24, 24)
        Me.cmdFileDialog.TabIndex = 2
        Me.cmdFileDialog.TabStop = False
        Me.cmdFileDialog.Text = "..."
        Me.cmdFileDialog.UseVisualStyleBackColor = True
        '
        'gbFormat
        '
        Me.gbFormat.Controls.Add(Me.optFormat4)
        Me.gbFormat.Controls.Add(Me.optFormat3)
        Me.gbFormat.Controls.Add(Me.optFormat2)
        Me.gbFormat.Controls.Add(Me.optFormat1)
        Me.gbFormat.Location = New System.Drawing.Point(12, 62)
        Me.gbFormat.Name = "gbFormat"
        Me.gbFormat.Size = New System.Drawing.Size(78, 114)
        Me.gbFormat.TabIndex = 3
        Me.gbFormat.TabStop = False
        Me.gbFormat.Text = "&Format"
        '
        'optFormat4
        '
        Me.optFormat4.AutoSize = True
        Me.optFormat4.Location = New System.Drawing.Point(6, 88)
        Me.optFormat4.Name = "optFormat4"
        Me.optFormat4.Size = New System.Drawing.Size(55, 17)
        Me.optFormat4.TabIndex = 3
        Me.optFormat4.TabStop = True
        Me.optFormat4.Text = "HTML"
        Me.optFormat4.UseVisualStyleBackColor = True
        '
        'optFormat3
        '
        Me.optFormat3.AutoSize = True
        Me.optFormat3.Location = New System.Drawing.Point(6, 65)
        Me.optFormat3.Name = "optFormat3"
        Me.optFormat3.Size = New System.Drawing.Size(47, 17)
        Me.optFormat3.TabIndex = 2
        Me.optFormat3.TabStop = True
        Me.optFormat3.Text = "TXT"
        Me.optFormat3.UseVisualStyleBackColor = True
        '
        'optFormat2
        '
        Me.optFormat2.AutoSize = True
        Me.optFormat2.Location = New System.Drawing.Point(6, 42)
        Me.optFormat2.Name = "optFormat2"
        Me.optFormat2.Size = New System.Drawing.Size(50, 17)
        Me.optFormat2.TabIndex = 1
        Me.optFormat2.TabStop = True
        Me.optFormat2.Text = "CSV"
        Me.optFormat2.UseVisualStyleBackColor = True
        '
        'optFormat1
        '
        Me.optFormat1.AutoSize = True
        Me.optFormat1.Location = New System.Drawing.Point(6, 19)
        Me.optFormat1.Name = "optFormat1"
        Me.optFormat1.Size = New System.Drawing.Size(48, 17)
        Me.optFormat1.TabIndex = 0
        Me.optFormat1.TabStop = True
        Me.optFormat1.Text = "XML"
        Me.optFormat1.UseVisualStyleBackColor = True
        '
        'gbRTF
        '
        Me.gbRTF.Controls.Add(Me.optRTF3)
        Me.gbRTF.Controls.Add(Me.optRTF2)
        Me.gbRTF.Controls.Add(Me.optRTF1)
        Me.gbRTF.Location = New System.Drawing.Point(134, 72)
        Me.gbRTF.Name = "gbRTF"
        Me.gbRTF.Size = New System.Drawing.Size(201, 95)
        Me.gbRTF.TabIndex = 4
        Me.gbRTF.TabStop = False
        Me.gbRTF.Text = "&Rich-Text-Format"
        '
        'optRTF3
        '
        Me.optRTF3.AutoSize = True
        Me.optRTF3.Location = New System.Drawing.Point(13, 65)
        Me.optRTF3.Name = "optRTF3"
        Me.optRTF3.Size = New System.Drawing.Size(159, 17)
        Me.optRTF3.TabIndex = 3
        Me.optRTF3.TabStop = True
        Me.optRTF3.Text = "Export im HTML-Format"
        Me.optRTF3.UseVisualStyleBackColor = True
        '
        'optRTF2
        '
        Me.optRTF2.AutoSize = True
        Me.optRTF2.Location = New System.Drawing.Point(13, 42)
        Me.optRTF2.Name = "optRTF2"
        Me.optRTF2.Size = New System.Drawing.Size(74, 17)
        Me.optRTF2.TabIndex = 2
        Me.optRTF2.TabStop = True
        Me.optRTF2.Text = "Nur Text"
        Me.optRTF2.UseVisualStyleBackColor = True
        '
        'optRTF1
        '
        Me.optRTF1.AutoSize = True
        Me.optRTF1.Location = New System.Drawing.Point(13, 19)
        Me.optRTF1.Name = "optRTF1"
        Me.optRTF1.Size = New System.Drawing.Size(156, 17)
        Me.optRTF1.TabIndex = 1
        Me.optRTF1.TabStop = True
        Me.optRTF1.Text = "RTF-Felder beibehalten"
        Me.optRTF1.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(10, 190)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 27)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "E&xport"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(118, 190)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(90, 27)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(354, 227)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.gbRTF)
        Me.Controls.Add(Me.gbFormat)
        Me.Controls.Add(Me.cmdFileDialog)
        Me.Controls.Add(Me.txFile)
        Me.Controls.Add(Me.lbFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmExport"
        Me.gbFormat.ResumeLayout(False)
        Me.gbFormat.PerformLayout()
        Me.gbRTF.ResumeLayout(False)
        Me.gbRTF.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbFile As System.Windows.Forms.Label
    Friend WithEvents txFile As AlleDor.TextBoxEx
    Friend WithEvents cmdFileDialog As AlleDor.CmdButtonEx
    Friend WithEvents gbFormat As System.Windows.Forms.GroupBox
    Friend WithEvents optFormat1 As AlleDor.RadioButtonEx
    Friend WithEvents optFormat2 As AlleDor.RadioButtonEx
    Friend WithEvents optFormat4 As AlleDor.RadioButtonEx
    Friend WithEvents optFormat3 As AlleDor.RadioButtonEx
    Friend WithEvents gbRTF As System.Windows.Forms.GroupBox
    Friend WithEvents optRTF3 As AlleDor.RadioButtonEx
    Friend WithEvents optRTF2 As AlleDor.RadioButtonEx
    Friend WithEvents optRTF1 As AlleDor.RadioButtonEx
    Friend WithEvents cmdOK As AlleDor.CmdButtonEx
    Friend WithEvents cmdCancel As AlleDor.CmdButtonEx
End Class
