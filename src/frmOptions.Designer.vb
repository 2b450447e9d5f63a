<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.OkSaveCancel1 = New AlleDor.OKSaveCancel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxEx2 = New AlleDor.ComboBoxEx()
        Me.ComboBoxEx1 = New AlleDor.ComboBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxEx1 = New AlleDor.CheckBoxEx()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonEx3 = New AlleDor.RadioButtonEx()
        Me.RadioButtonEx2 = New AlleDor.RadioButtonEx()
        Me.RadioButtonEx1 = New AlleDor.RadioButtonEx()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBoxEx2 = New AlleDor.CheckBoxEx()
        Me.CheckBoxEx3 = New AlleDor.CheckBoxEx()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OkSaveCancel1
        '
        Me.OkSaveCancel1.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkSaveCancel1.IsDirty = False
        Me.OkSaveCancel1.Location = New System.Drawing.Point(4, 337)
        Me.OkSaveCancel1.Name = "OkSaveCancel1"
        Me.OkSaveCancel1.Size = New System.Drawing.Size(451, 45)
        Me.OkSaveCancel1.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(459, 331)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(451, 306)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Multiline Textboxes"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboBoxEx2)
        Me.GroupBox3.Controls.Add(Me.ComboBoxEx1)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 190)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(264, 84)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Default Font"
        '
        'ComboBoxEx2
        '
        Me.ComboBoxEx2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx2.FormattingEnabled = True
        Me.ComboBoxEx2.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.ComboBoxEx2.Location = New System.Drawing.Point(203, 41)
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Size = New System.Drawing.Size(52, 20)
        Me.ComboBoxEx2.TabIndex = 3
        '
        'ComboBoxEx1
        '
        Me.ComboBoxEx1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx1.FormattingEnabled = True
        Me.ComboBoxEx1.Location = New System.Drawing.Point(6, 41)
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Size = New System.Drawing.Size(189, 20)
        Me.ComboBoxEx1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Size"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxEx1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 124)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 51)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ShortcutKeys"
        '
        'CheckBoxEx1
        '
        Me.CheckBoxEx1.AutoSize = True
        Me.CheckBoxEx1.Location = New System.Drawing.Point(15, 19)
        Me.CheckBoxEx1.Name = "CheckBoxEx1"
        Me.CheckBoxEx1.Size = New System.Drawing.Size(71, 17)
        Me.CheckBoxEx1.TabIndex = 0
        Me.CheckBoxEx1.Text = "Support"
        Me.CheckBoxEx1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonEx3)
        Me.GroupBox1.Controls.Add(Me.RadioButtonEx2)
        Me.GroupBox1.Controls.Add(Me.RadioButtonEx1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 99)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Show Format-ToolBar"
        '
        'RadioButtonEx3
        '
        Me.RadioButtonEx3.AutoSize = True
        Me.RadioButtonEx3.Location = New System.Drawing.Point(15, 65)
        Me.RadioButtonEx3.Name = "RadioButtonEx3"
        Me.RadioButtonEx3.Size = New System.Drawing.Size(115, 17)
        Me.RadioButtonEx3.TabIndex = 2
        Me.RadioButtonEx3.TabStop = True
        Me.RadioButtonEx3.Text = "RadioButtonEx3"
        Me.RadioButtonEx3.UseVisualStyleBackColor = True
        '
        'RadioButtonEx2
        '
        Me.RadioButtonEx2.AutoSize = True
        Me.RadioButtonEx2.Location = New System.Drawing.Point(15, 42)
        Me.RadioButtonEx2.Name = "RadioButtonEx2"
        Me.RadioButtonEx2.Size = New System.Drawing.Size(115, 17)
        Me.RadioButtonEx2.TabIndex = 1
        Me.RadioButtonEx2.TabStop = True
        Me.RadioButtonEx2.Text = "RadioButtonEx2"
        Me.RadioButtonEx2.UseVisualStyleBackColor = True
        '
        'RadioButtonEx1
        '
        Me.RadioButtonEx1.AutoSize = True
        Me.RadioButtonEx1.Location = New System.Drawing.Point(15, 19)
        Me.RadioButtonEx1.Name = "RadioButtonEx1"
        Me.RadioButtonEx1.Size = New System.Drawing.Size(115, 17)
        Me.RadioButtonEx1.TabIndex = 0
        Me.RadioButtonEx1.TabStop = True
        Me.RadioButtonEx1.Text = "RadioButtonEx1"
        Me.RadioButtonEx1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.CheckBoxEx3)
        Me.TabPage2.Controls.Add(Me.CheckBoxEx2)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(451, 306)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "General"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "General Options"
        '
        'CheckBoxEx2
        '
        Me.CheckBoxEx2.AutoSize = True
        Me.CheckBoxEx2.Location = New System.Drawing.Point(11, 37)
        Me.CheckBoxEx2.Name = "CheckBoxEx2"
        Me.CheckBoxEx2.Size = New System.Drawing.Size(97, 17)
        Me.CheckBoxEx2.TabIndex = 2
        Me.CheckBoxEx2.Text = "Confirm quit"
        Me.CheckBoxEx2.UseVisualStyleBackColor = True
        '
        'CheckBoxEx3
        '
        Me.CheckBoxEx3.AutoSize = True
        Me.CheckBoxEx3.Location = New System.Drawing.Point(10, 60)
        Me.CheckBoxEx3.Name = "CheckBoxEx3"
        Me.CheckBoxEx3.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxEx3.TabIndex = 3
        Me.CheckBoxEx3.Text = "Confirm delete"
        Me.CheckBoxEx3.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 391)
        Me.Controls.Add(Me.OkSaveCancel1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.Text = "Options"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OkSaveCancel1 As AlleDor.OKSaveCancel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonEx3 As AlleDor.RadioButtonEx
    Friend WithEvents RadioButtonEx2 As AlleDor.RadioButtonEx
    Friend WithEvents RadioButtonEx1 As AlleDor.RadioButtonEx
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxEx1 As AlleDor.CheckBoxEx
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxEx2 As AlleDor.ComboBoxEx
    Friend WithEvents ComboBoxEx1 As AlleDor.ComboBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxEx3 As AlleDor.CheckBoxEx
    Friend WithEvents CheckBoxEx2 As AlleDor.CheckBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
