' Wraps a rich text box in a user control with a formatting toolbar, font name and size boxes,
' Ctrl key shortcuts, drag and drop, printing and HTML export. Most properties pass straight
' through to the inner box, while RichText loads RTF or falls back to plain text in the default
' font. Toolbar actions change the formatting of the current selection, raise this control's
' TextChanged and usually set UserAction. The mGUIUpdating flag keeps the font boxes from writing
' back to the text while code fills them. Printing pages through the text with CheckPrint, using
' EM_FORMATRANGE on Windows and plain string drawing elsewhere.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports AlleDor.International

#End Region

Partial Public Class RichTextBoxEx
   Implements IDorrelinControlExtender
   Implements IDorrelinControlEdit


#Region "Field definitions"

#Region "Properties"

#Region "private property m_BolSupportKeyShortCuts"
   ''' <summary>
   ''' Read by editRichTextBox_KeyDown: when False, none of the Ctrl formatting shortcuts are acted
   ''' on and every key goes to the inner box.
   ''' </summary>
   <System.ComponentModel.Description("Set to false to hide the formatting toolbar"), _
   System.ComponentModel.DefaultValue(True)> _
Public Property SupportKeyShortCuts() As Boolean
       Get
           Return m_BolSupportKeyShortCuts
       End Get
       Set(ByVal Value As Boolean)
           m_BolSupportKeyShortCuts = Value
       End Set
   End Property
#End Region
#Region "private property m_ShowFormattingToolbar"
   <System.ComponentModel.Description("Set to false to hide the formatting toolbar")> _
Public Property ShowFormattingToolbar() As Boolean
       Get
           Return m_ShowFormattingToolbar
       End Get
       Set(ByVal Value As Boolean)
           ' Besides storing the flag, the setter shows or hides the toolbar panel at once, so no
           ' separate refresh is needed.
           m_ShowFormattingToolbar = Value
           Me.Panel1.Visible = m_ShowFormattingToolbar
       End Set
   End Property
#End Region
#Region "private property m_DefaultFontName"
   <System.ComponentModel.Description("Default name of the font to use")> _
Public Property DefaultFontName() As String
       Get
           Return m_DefaultFontName
       End Get
       Set(ByVal Value As String)
           ' Only stored here; the value takes effect the next time RichText loads non-RTF or
           ' empty text, or in the constructor.
           m_DefaultFontName = Value
       End Set
   End Property
#End Region
#Region "private property m_DefaultFontSize"
   <System.ComponentModel.Description("Default size of the font")> _
Public Property DefaultFontSize() As Single
       Get
           Return m_DefaultFontSize
       End Get
       Set(ByVal Value As Single)
           m_DefaultFontSize = Value
       End Set
   End Property
#End Region
#Region "public property AcceptsTab"
   <System.ComponentModel.Description("Gets or sets whether pressing the tab key will create a tabbed character (true) or send focus to the next control (false)")> _
Public Property AcceptsTab() As Boolean
       Get
           Return editRichTextBox.AcceptsTab
       End Get
       Set(ByVal Value As Boolean)
           Me.editRichTextBox.AcceptsTab = Value
       End Set
   End Property
#End Region
#Region "public property AutoWordSelection"
   <System.ComponentModel.Description("Turns on/off auto word selection")> _
   Public Property AutoWordSelection() As Boolean
       Get
           Return editRichTextBox.AutoWordSelection
       End Get
       Set(ByVal Value As Boolean)
           Me.editRichTextBox.AutoWordSelection = Value
       End Set
   End Property
#End Region
#Region "public property BackColor"
   ''' <summary>
   ''' Colour is read from and written to the inner box, so the control's own background never
   ''' differs from what the editor shows.
   ''' </summary>
   Public Overrides Property BackColor() As System.Drawing.Color
       Get
           Return editRichTextBox.BackColor
       End Get
       Set(ByVal Value As System.Drawing.Color)
           Me.editRichTextBox.BackColor = Value
       End Set
   End Property
#End Region
#Region "public property BulletIndent"
   <System.ComponentModel.Description("Gets/sets the indentation of bullets")> _
   Public Property BulletIndent() As Integer
       Get
           Return editRichTextBox.BulletIndent
       End Get
       Set(ByVal Value As Integer)
           Me.editRichTextBox.BulletIndent = Value
       End Set
   End Property
#End Region
#Region "public property ContextMenuStrip"
   ''' <summary>
   ''' The menu is attached to the inner box, which receives the right clicks; the constructor
   ''' replaces any value set before it runs.
   ''' </summary>
   Public Overrides Property ContextMenuStrip() As System.Windows.Forms.ContextMenuStrip
       Get
           Return editRichTextBox.ContextMenuStrip
       End Get
       Set(ByVal Value As System.Windows.Forms.ContextMenuStrip)
           Me.editRichTextBox.ContextMenuStrip = Value
       End Set
   End Property
#End Region
#Region "public property DetectUrls"
   <System.ComponentModel.Description("Determines if URLs are formated as links")> _
Public Property DetectUrls() As Boolean
       Get
           Return editRichTextBox.DetectUrls
       End Get
       Set(ByVal Value As Boolean)
           Me.editRichTextBox.DetectUrls = Value
       End Set
   End Property
#End Region
#Region "public property HideSelection"
   <System.ComponentModel.Description("Indicates if selected text should be hidden when the control looses focus")> _
Public Property HideSelection() As Boolean
       Get
           Return Me.editRichTextBox.HideSelection
       End Get
       Set(ByVal Value As Boolean)
           Me.editRichTextBox.HideSelection = Value
       End Set
   End Property
#End Region
#Region "public property Lines"
   Public Property Lines() As String()
       Get
           Return Me.editRichTextBox.Lines
       End Get
       Set(ByVal Value() As String)
           Me.editRichTextBox.Lines = Value
       End Set
   End Property
#End Region
#Region "public property ReadOnly"
   <System.ComponentModel.Description("Controls whether text in the control is readonly")> _
Public Property [ReadOnly]() As Boolean
       Get
           Return Me.editRichTextBox.ReadOnly
       End Get
       Set(ByVal Value As Boolean)
           Me.editRichTextBox.ReadOnly = Value
       End Set
   End Property
#End Region
#Region "public property ScrollBars"
   <System.ComponentModel.Description("Sets how scrollbars appear in the textbox")> _
Public Property ScrollBars() As System.Windows.Forms.RichTextBoxScrollBars
       Get
           Return Me.editRichTextBox.ScrollBars
       End Get
       Set(ByVal Value As System.Windows.Forms.RichTextBoxScrollBars)
           Me.editRichTextBox.ScrollBars = Value
       End Set
   End Property
#End Region
#Region "public property ShortcutsEnabled"
   <System.ComponentModel.Description("Determines whether shortcuts defined for the control are enabled")> _
Public Property ShortcutsEnabled() As Boolean
       Get
           Return editRichTextBox.ShortcutsEnabled
       End Get
       Set(ByVal Value As Boolean)
           Me.editRichTextBox.ShortcutsEnabled = Value
       End Set
   End Property
#End Region
#Region "public property WordWrap"
   Public Property WordWrap() As Boolean
       Get
           Return editRichTextBox.WordWrap
       End Get
       Set(ByVal Value As Boolean)
           Me.editRichTextBox.WordWrap = Value
       End Set
   End Property
#End Region
#Region "public property Text"
   ''' <summary>
   ''' Setting this replaces the whole content as plain text and keeps none of the earlier RTF
   ''' formatting.
   ''' </summary>
   <System.ComponentModel.Description("Gets/sets the text for the control")> _
   Public Overrides Property Text() As String
       Get
           Return editRichTextBox.Text
       End Get
       Set(ByVal Value As String)
           Me.editRichTextBox.Text = Value
       End Set
   End Property
#End Region
#Region "public property RichText"
   <System.ComponentModel.Description("Gets/sets the formated text")> _
Public Property RichText() As String
       Get
           ' Returns the full RTF markup of the inner box, which is the form ToHTML converts.
           Return editRichTextBox.Rtf
       End Get
       Set(ByVal Value As String)
           ' A null Value fails on the Length check, and the outer handler then assigns it to
           ' Text.
           Try
               'Make sure there is something to set
               If Value.Length > 0 Then
                   Try
                       'Attempt to load as RTF.
                       'If it fails it is probably plain text or html
                       'so simply load the string as is
                       editRichTextBox.Rtf = Value
                   Catch ex As ArgumentException
                       ' Assigning Rtf throws ArgumentException for anything that is not valid
                       ' RTF. The string then replaces the text as plain text, in the default
                       ' font and size.
                       cmbFontName.SelectedItem = DefaultFontName
                       ' Setting these boxes is not guarded by mGUIUpdating, so their change
                       ' handlers may also apply the font and raise TextChanged; the explicit
                       ' ChangeFont call makes sure the font is applied either way.
                       cmbFontSize.Text = DefaultFontSize.ToString
                       Me.Text = ""
                       ChangeFont()
                       ' Inserting at the caret of the emptied box writes the string in the font
                       ' ChangeFont has just set.
                       editRichTextBox.SelectedText = Value
                   End Try
               Else
                   cmbFontName.SelectedItem = DefaultFontName
                   cmbFontSize.Text = DefaultFontSize.ToString
                   Me.Text = ""
                   ChangeFont()
                   editRichTextBox.SelectedText = ""
               End If
               ' An empty result gets the system window colour; otherwise the control takes the
               ' background colour found at the current selection, which matches what
               ' btnBackColor_Click stores for the whole text.
               If Me.Text.Length = 0 Then
                   Me.BackColor = SystemColors.Window
               Else
                   Me.BackColor = editRichTextBox.SelectionBackColor
               End If
               ' Loading content from code counts as no user change, so the flag is cleared after
               ' the loads above have set it through TextChanged.
               Me.UserAction = False
           Catch ex As Exception
               Me.Text = Value
           End Try
       End Set
   End Property
#End Region
#End Region

#End Region

#Region "TextChangedEventHandler"
   ''' <summary>
   ''' Raised for typing and for every toolbar formatting action. The sender is the inner box or the
   ''' font size box, not this control, unlike the three click events below.
   ''' </summary>
   Public Event TextChanged(ByVal sender As Object, ByVal e As EventArgs)
#End Region
#Region "MouseClickEventHandler"
   Public Event MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
#End Region
#Region "DoubleClickEventHandler"
   Public Event DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
#End Region
#Region "LinkClickedEventHandler"
   Public Event LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs)
#End Region

#Region "HTML conversion"
   ''' <summary>
   ''' A new helper parses the current RTF on each call; nothing is cached between calls.
   ''' </summary>
   <System.ComponentModel.Description("Returns text and formating as HTML")> _
Public Function ToHTML() As String
       'Converts the RTF of the output box to HTML and returns it
       Dim parser As New RTFHelper
       Return parser.RTF2HTML(editRichTextBox.Rtf)
   End Function
#End Region

#Region "Eigenschaften"

#Region "Instanzeigenschaften"
   Private m_BolSupportKeyShortCuts As Boolean = True                          'unterstüzt der Control Formatierungstasten-Überstüzungen
   Private m_ShowFormattingToolbar As Boolean = True                           'Zeigt die Formatierungs-Symbolliste an
   ''' <summary>
   ''' Also used for the initial font in the constructor; if no installed family has this name, the
   ''' name box stays empty and the initial font is not changed.
   ''' </summary>
   Private m_DefaultFontName As String = "Arial"                               'Standard Font-Name
   Private m_DefaultFontSize As Single = 12.0F                                 'Standard Font-Grüße
   ''' <summary>
   ''' True while the font boxes are set from code, so their change handlers apply nothing.
   ''' </summary>
   Private mGUIUpdating As Boolean = False

#End Region

#End Region

   
#Region "Konstruktor"

   Public Sub New()
       ' This call is required by the Windows Form Designer.
       InitializeComponent()

       ' Add any initialization after the InitializeComponent() call.
       ' Mono's print preview only writes "do print here" for its Print button (the button
       ' tagged 0) and leaves its preview controller on the document, so there the document is
       ' printed from here, through a standard controller.
       If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
           ' First throws if the preview dialog holds no ToolBar, so this relies on Mono's dialog
           ' layout.
           AddHandler PrintPreviewDialog1.Controls.OfType(Of ToolBar).First().ButtonClick,
               Sub(s, e)
                   ' Tag is boxed, so Equals only matches a tag that is the integer 0; any other
                   ' button keeps the dialog's default behaviour.
                   If Not Equals(e.Button.Tag, 0) Then Return
                   ' A new standard controller replaces the one the preview left on the document,
                   ' so this Print call goes to the printer instead of into the preview.
                   PrintDocument1.PrintController = New StandardPrintController
                   PrintDocument1.Print()
               End Sub
       End If
       'Font Name
       For Each f As FontFamily In FontFamily.Families
           ' The list holds every installed family name, so SelectedItem can only match a font
           ' that is installed.
           Me.cmbFontName.Items.Add(f.Name)
       Next
       ' If the default font is not installed, the name box stays unselected and ChangeFont makes
       ' no change. Setting the defaults is no change by the user.
       mGUIUpdating = True
       cmbFontName.SelectedItem = m_DefaultFontName
       cmbFontSize.Text = m_DefaultFontSize.ToString
       mGUIUpdating = False
       ChangeFont()

       '-----------------------------------------------------------
       'Texte Rendern
       'IDorrelinControlExtender
       If GlobalData.gGlossary IsNot Nothing Then
           ' Tooltips are only translated when the glossary is loaded; otherwise the texts from
           ' the designer stay.
           With GlobalData.gGlossary.Localisation
               Me.btnPrint.ToolTipText = .Text(1209)
               Me.btnCut.ToolTipText = .Text(1205)
               Me.btnCopy.ToolTipText = .Text(1206)
               Me.btnPaste.ToolTipText = .Text(1207)
               Me.btnBold.ToolTipText = .Text(1210)
               Me.btnItalic.ToolTipText = .Text(1211)
               Me.btnUnderline.ToolTipText = .Text(1212)
               Me.btnStrikeout.ToolTipText = .Text(1213)
               Me.btnBullet.ToolTipText = .Text(1220)
               Me.btnFontColor.ToolTipText = .Text(1214)
               Me.btnLeft.ToolTipText = .Text(1215)
               Me.btnCenter.ToolTipText = .Text(1216)
               Me.btnRightAlign.ToolTipText = .Text(1217)
               Me.cmbFontName.ToolTipText = .Text(1218)
               Me.cmbFontSize.ToolTipText = .Text(1219)
               Me.btnBackColor.ToolTipText = .Text(1232)
           End With        'End Text rendern
       End If

       Me.editRichTextBox.ContextMenuStrip = ContextMenuTB.AutoVerbMenu

       ' Dropping is enabled here so the DragEnter and DragDrop handlers below are reached at all.
       Me.editRichTextBox.AllowDrop = True

   End Sub

#End Region


#Region "Methoden"

#Region "Formatieren des Inhalts"

   'Events
   Private Sub cmbFontName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFontName.SelectedIndexChanged
       ' The flag is set while SelectionChanged or the constructor fill the box, so showing the
       ' selection's font does not apply it back to the text.
       If mGUIUpdating Then Exit Sub
       ChangeFont()
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub btnBullet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBullet.Click
       ' Toggles bullets for the paragraphs in the selection based on the state the box reports
       ' for the selection.
       editRichTextBox.SelectionBullet = Not editRichTextBox.SelectionBullet
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub btnFontColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFontColor.Click
       If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
           ' Cancelling the dialog leaves the text unchanged and raises no event.
           editRichTextBox.SelectionColor = ColorDialog1.Color
           RaiseEvent TextChanged(editRichTextBox, e)
       End If
   End Sub

   Private Sub btnBold_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBold.Click
       ChangeFontStyle(FontStyle.Bold)
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub btnItalic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnItalic.Click
       ChangeFontStyle(FontStyle.Italic)
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub btnCenter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCenter.Click
       editRichTextBox.SelectionAlignment = HorizontalAlignment.Center
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub btnUnderline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUnderline.Click
       ChangeFontStyle(FontStyle.Underline)
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLeft.Click
       editRichTextBox.SelectionAlignment = HorizontalAlignment.Left
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub btnRightAlign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRightAlign.Click
       editRichTextBox.SelectionAlignment = HorizontalAlignment.Right
       RaiseEvent TextChanged(editRichTextBox, e)
   End Sub

   Private Sub editRichTextBox_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles editRichTextBox.DragDrop
       Try
           ' Read-only or disabled controls ignore drops; any failure, such as data that cannot be
           ' read, is dropped silently so the drag never throws.
           If Me.ReadOnly = False AndAlso MyBase.Enabled = True Then
               ' RTF is checked first so formatting survives when the source offers both forms;
               ' the dropped content replaces the current selection.
               If e.Data.GetDataPresent(DataFormats.Rtf) Then
                   editRichTextBox.SelectedRtf = e.Data.GetData(DataFormats.Rtf).ToString()
                   Me.UserAction = True
               ElseIf (e.Data.GetDataPresent(DataFormats.Text)) Then
                   editRichTextBox.SelectedText = e.Data.GetData(DataFormats.Text).ToString()
                   Me.UserAction = True
               End If
           End If
       Catch ex As Exception
       End Try
   End Sub

   Private Sub editRichTextBox_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles editRichTextBox.DragEnter
       Try
           If Me.ReadOnly = False AndAlso MyBase.Enabled = True Then
               ' Only data that offers a text form is accepted, so the RTF branch of DragDrop only
               ' runs for data that offers both.
               If e.Data.GetDataPresent(DataFormats.Text) Then
                   e.Effect = DragDropEffects.Copy
               Else
                   e.Effect = DragDropEffects.None
               End If
           Else
               e.Effect = DragDropEffects.None
           End If
       Catch ex As Exception
       End Try
   End Sub

   Private Sub editRichTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles editRichTextBox.KeyDown
       ' Shortcuts act only with Ctrl held alone, and Ctrl+Shift+L. Other combinations with Shift
       ' or Alt go straight to the inner box.
       If e.Control Then
           If Not e.Alt Then
               If Not e.Shift OrElse e.KeyCode = Keys.L Then
                   If m_BolSupportKeyShortCuts = True Then ' do nothing if we do not have support
                       ' A key that runs a toolbar action is marked handled, so the inner box does
                       ' not run its own shortcut for it as well.
                       Select Case (e.KeyCode)
                           ' The button handlers are reused with the KeyEventArgs as their e, so
                           ' each shortcut raises TextChanged exactly as a click does.
                           Case Keys.B ' CTRL-B
                               btnBold_Click(sender, e)
                           Case Keys.I ' CTRL-I
                               btnItalic_Click(sender, e)
                           Case Keys.U ' CTRL-U
                               btnUnderline_Click(sender, e)
                           Case Keys.L ' CTRL-L
                               ' Ctrl+L aligns left, Ctrl+Shift+L toggles bullets; the Shift test
                               ' above only lets Shift through for L.
                               If e.Shift = False Then
                                   btnLeft_Click(sender, e) ' CTRL-L
                               Else
                                   btnBullet_Click(sender, e) ' CTRL-SHIFT-L
                               End If
                           Case Keys.E ' CTRL-E
                               btnCenter_Click(sender, e)
                           Case Keys.R ' CTRL-R
                               btnRightAlign_Click(sender, e)
                           Case Else
                               ' Unlisted keys such as Ctrl+C return before Handled is set, so the
                               ' inner box still runs its own clipboard and undo shortcuts.
                               Return
                       End Select
                       e.Handled = True
                   End If ' m_bolSupportKeyShortCuts
               End If 'def Control+shift+alt
           End If 'def Control+shift
       End If 'def Control
   End Sub

   Private Sub editRichTextBox_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles editRichTextBox.LinkClicked
       ' Link, mouse and double click events are raised again with this control as sender, so
       ' subscribers see the user control, not the inner box.
       RaiseEvent LinkClicked(Me, e)
   End Sub

   Private Sub editRichTextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles editRichTextBox.MouseClick
       RaiseEvent MouseClick(Me, e)
   End Sub

   Private Sub editRichTextBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles editRichTextBox.DoubleClick
       RaiseEvent DoubleClick(Me, e)

   End Sub

   'Updates the font name and size boxes based on the current font
   Private Sub editRichTextBox_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles editRichTextBox.SelectionChanged
       ' SelectionFont is Nothing when the selection mixes fonts; both boxes are then cleared, and
       ' ChangeFont then applies nothing because no name is selected.
       If Not editRichTextBox.SelectionFont Is Nothing Then
           ' The boxes only show the selection's font here: while they are set, their change
           ' handlers apply nothing to the text.
           mGUIUpdating = True
           Try
               ' A font name that is not in the list cannot be selected; any exception here only
               ' clears the box.
               cmbFontName.SelectedItem = editRichTextBox.SelectionFont.Name
           Catch
               cmbFontName.SelectedIndex = -1
           End Try
           Try
               ' Single.ToString shows whole sizes without a fraction, for example 12.0 becomes
               ' "12", which IsNumeric accepts.
               cmbFontSize.Text = editRichTextBox.SelectionFont.Size.ToString
           Catch
               cmbFontSize.SelectedIndex = -1
           End Try
           mGUIUpdating = False
       Else
           cmbFontName.SelectedIndex = -1
           cmbFontSize.SelectedIndex = -1
       End If
   End Sub


   ' Changes the current font style
   Private Sub ChangeFontStyle(ByVal fs As FontStyle)
       Try
           If editRichTextBox.SelectionFont IsNot Nothing Then
               ' A selection in one font gets the style bit flipped with Xor, for example Bold
               ' Italic with Bold becomes Italic, and an empty selection sets the style for the
               ' next typed text.
               editRichTextBox.SelectionFont = New Font(editRichTextBox.SelectionFont.Name, editRichTextBox.SelectionFont.Size, editRichTextBox.SelectionFont.Style Xor fs)
           Else
               ' A selection that mixes fonts is changed one character at a time, keeping each
               ' character's own name and size and changing only the style bit.
               Dim st As Integer = editRichTextBox.SelectionStart
               Dim len As Integer = editRichTextBox.SelectionLength
               Dim onoff As Boolean
               Dim i As Integer
               Dim newStyle As FontStyle
               ' Repainting is suppressed while the selection jumps from character to character.
               ' Passing a handle of zero in the Finally block releases the lock, also after an
               ' error.
               LockWindowUpdate(editRichTextBox.Handle)
               Try
                   editRichTextBox.SelectionStart = st
                   editRichTextBox.SelectionLength = 1
                   ' The first character decides the direction for the whole range: if it already
                   ' has the style, the style is removed from every character, otherwise it is
                   ' added. For example, "ab" with a bold and b regular loses bold on both.
                   If (editRichTextBox.SelectionFont.Style And fs) = fs Then onoff = False Else onoff = True
                   For i = st To st + len - 1
                       editRichTextBox.SelectionStart = i
                       editRichTextBox.SelectionLength = 1
                       newStyle = editRichTextBox.SelectionFont.Style
                       If onoff = False Then
                           If (newStyle And fs) = fs Then newStyle = newStyle Xor fs
                       Else
                           If (newStyle And fs) <> fs Then newStyle = newStyle Xor fs
                       End If
                       editRichTextBox.SelectionFont = New Font(editRichTextBox.SelectionFont.Name, editRichTextBox.SelectionFont.Size, newStyle)
                       If onoff = True Then
                           editRichTextBox.SelectionFont = New Font(editRichTextBox.SelectionFont.Name, editRichTextBox.SelectionFont.Size, editRichTextBox.SelectionFont.Style Or fs)
                       Else
                           editRichTextBox.SelectionFont = New Font(editRichTextBox.SelectionFont.Name, editRichTextBox.SelectionFont.Size, editRichTextBox.SelectionFont.Style And Not fs)
                       End If
                   Next
                   ' The user's original selection is restored after the per-character walk moved
                   ' it.
                   editRichTextBox.SelectionStart = st
                   editRichTextBox.SelectionLength = len
               Finally
                   Dim noWindow As New IntPtr(0)                                   'Changed
                   LockWindowUpdate(noWindow)                                      'Changed
               End Try
           End If
       Catch ex As Exception
           Helper.ShowErr(ex)
       End Try
   End Sub

   Private Sub mnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
       If editRichTextBox.CanUndo Then
           editRichTextBox.Undo()
       End If
   End Sub

   Private Sub mnCut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
       ' Cut only runs when there is selected text, so an empty selection leaves the clipboard
       ' unchanged.
       If editRichTextBox.SelectedText.Length > 0 Then
           editRichTextBox.Cut()
       End If
   End Sub

   Private Sub btnStrikeout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStrikeout.Click
       ChangeFontStyle(FontStyle.Strikeout)
       RaiseEvent TextChanged(editRichTextBox, e)
       ' Strikeout is the only style button that also sets UserAction directly here.
       Me.UserAction = True
   End Sub

   Private Sub btnCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCut.Click
       If editRichTextBox.SelectedText.Length > 0 Then
           editRichTextBox.Cut()
       End If
   End Sub

   Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopy.Click
       If editRichTextBox.SelectedText.Length > 0 Then
           editRichTextBox.Copy()
       End If
   End Sub

   Private Sub btnPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPaste.Click
       ' Paste is skipped when the clipboard holds no text, for example only an image.
       If Clipboard.ContainsText() Then
           editRichTextBox.Paste()
       End If
   End Sub
#End Region


#Region "Implementation von 'IDorrelinControlExtender'"

#Region "ToolTipExContainer"
   <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DefaultValue(GetType(System.Windows.Forms.ToolStripStatusLabel), Nothing), _
        System.ComponentModel.Description("Label for additional showing of the tooltip"), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   Public Property ToolTipExContainer() As IDorrelinToolTipExContainer Implements IDorrelinControlExtender.ToolTipExContainer
       Get
           Return mToolTipExContainer
       End Get
       Set(ByVal Value As IDorrelinToolTipExContainer)
           mToolTipExContainer = Value
       End Set
   End Property
   Private mToolTipExContainer As IDorrelinToolTipExContainer
#End Region
#Region "ToolTipText"
   <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DefaultValue(""), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   Public Property ToolTipText() As String Implements IDorrelinControlExtender.ToolTipText
       Get
           Return mToolTipText
       End Get
       Set(ByVal Value As String)
           mToolTipText = Value
           ' The text is also registered with the shared tooltip component, so it shows on hover
           ' as well as in the external container.
           ctrGlobals.gToolTip.SetToolTip(Me, Value)
       End Set
   End Property
   Private mToolTipText As String = ""
#End Region
   Private Sub RichTextBoxEx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
       ' On focus entry the tooltip text is copied into the external container, if one is set, for
       ' additional display there.
       If mToolTipExContainer Is Nothing = False Then
           mToolTipExContainer.Text = mToolTipText
       End If
   End Sub
#End Region

   Private Sub ChangeFont()
       ' Both checks make the call a no-op while the size box holds something other than a number
       ' or no font name is chosen, for example while the user is typing a size.
       If IsNumeric(cmbFontSize.Text) = False Then Exit Sub
       If cmbFontName.SelectedIndex < 0 Then Exit Sub
       Try
           ' A mixed-font selection has no SelectionFont, so the new font is built without a style
           ' argument, which gives it the regular style; a uniform selection keeps its style.
           If editRichTextBox.SelectionFont Is Nothing Then
               editRichTextBox.SelectionFont = New Font(cmbFontName.SelectedItem.ToString, CType(cmbFontSize.Text, Single))
           Else
               editRichTextBox.SelectionFont = New Font(cmbFontName.SelectedItem.ToString, CType(cmbFontSize.Text, Single), editRichTextBox.SelectionFont.Style)
           End If
       Catch ex As Exception
           ' Errors from building the font, such as a family that lacks the regular style or a
           ' size the Font constructor rejects, are shown to the user and leave the text
           ' unchanged.
           GlobalData.MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
       Finally
       End Try
   End Sub

   Private Sub cmbFontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFontSize.TextChanged
       ' The sender passed on is the size box, not the inner box; a non-numeric entry raises
       ' nothing and leaves UserAction unchanged.
       If mGUIUpdating OrElse Not IsNumeric(cmbFontSize.Text) Then Exit Sub
       ChangeFont()
       RaiseEvent TextChanged(sender, e)
       Me.UserAction = True
   End Sub

   ''' <summary>
   ''' These structures are passed by pointer to EM_FORMATRANGE, so their field order and Integer
   ''' and IntPtr sizes follow the Win32 RECT, CHARRANGE and FORMATRANGE layouts.
   ''' </summary>
   Private Structure RECT
       Public Left As Integer
       Public Top As Integer
       Public Right As Integer
       Public Bottom As Integer
   End Structure

   Private Structure CHARRANGE
       Public cpMin As Integer
       Public cpMax As Integer
   End Structure

   Private Structure FORMATRANGE
       Public hdc As IntPtr
       Public hdcTarget As IntPtr
       Public rc As RECT
       Public rcPage As RECT
       Public chrg As CHARRANGE
   End Structure

   ''' <summary>
   ''' Page bounds come in hundredths of an inch and EM_FORMATRANGE expects twips (1440 per inch),
   ''' so each value is multiplied by 14.4; a 100 margin (one inch) becomes 1440.
   ''' </summary>
   Private Const AnInch As Double = 14.4
   ''' <summary>
   ''' Index of the next character to print, shared by BeginPrint and PrintPage across the pages of
   ''' one print job.
   ''' </summary>
   Private CheckPrint As Integer = 0
   Private Const WM_USER As Integer = &H400
   Private Const EM_FORMATRANGE As Integer = WM_USER + 57
   Private Declare Ansi Function SendMessage Lib "USER32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Int32, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
   ''' <summary>
   ''' Only one window can be locked at a time; calling it with a zero handle unlocks again, as
   ''' ChangeFontStyle does in its Finally block.
   ''' </summary>
   Private Declare Function LockWindowUpdate Lib "user32.dll" (ByVal hWndLock As IntPtr) As Boolean


   Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
       If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
           ' Mono's RichTextBox does not answer EM_FORMATRANGE (SendMessage returns 0, so every
           ' page had more to come) and cannot draw RTF onto a page: there the text is printed
           ' plain, in the box's font, as far as it fits into the margins.
           Dim lText As String = editRichTextBox.Text.Substring(charFrom, charTo - charFrom)
           Dim lFitted, lLines As Integer
           e.Graphics.MeasureString(lText, editRichTextBox.Font, e.MarginBounds.Size, StringFormat.GenericDefault, lFitted, lLines)
           e.Graphics.DrawString(lText.Substring(0, lFitted), editRichTextBox.Font, Brushes.Black, e.MarginBounds)
           Return charFrom + lFitted
       End If
       'Calculate the area to render and print
       Dim rectToPrint As RECT
       ' The margin rectangle is where the text is laid out, and the full page rectangle is passed
       ' alongside it, both in twips.
       rectToPrint.Top = CType((e.MarginBounds.Top * AnInch), Integer)
       rectToPrint.Bottom = CType((e.MarginBounds.Bottom * AnInch), Integer)
       rectToPrint.Left = CType((e.MarginBounds.Left * AnInch), Integer)
       rectToPrint.Right = CType((e.MarginBounds.Right * AnInch), Integer)
       'Calculate the size of the page
       Dim rectPage As RECT
       rectPage.Top = CType((e.PageBounds.Top * AnInch), Integer)
       rectPage.Bottom = CType((e.PageBounds.Bottom * AnInch), Integer)
       rectPage.Left = CType((e.PageBounds.Left * AnInch), Integer)
       rectPage.Right = CType((e.PageBounds.Right * AnInch), Integer)
       '' Get Device Context
       Dim hdc As IntPtr
       ' The raw device context must be released with ReleaseHdc before the Graphics object is
       ' used again, which happens below after the message returns.
       hdc = e.Graphics.GetHdc
       Dim fmtRange As FORMATRANGE
       fmtRange.chrg.cpMax = charTo
       'Indicate character from to character to 
       fmtRange.chrg.cpMin = charFrom
       fmtRange.hdc = hdc
       'Must be the device context handle
       'Use device context of the printer when printing
       fmtRange.hdcTarget = hdc
       'Area of rich text box to print, margins
       fmtRange.rc = rectToPrint
       'Area of entire page
       fmtRange.rcPage = rectPage
       Dim res As IntPtr = IntPtr.Zero
       Dim lparam As IntPtr = IntPtr.Zero
       ' The value 1 goes into the wParam position of SendMessage, which tells the control to draw
       ' the range and not only measure it; the structure pointer goes into lParam.
       lparam = New IntPtr(1)
       Dim wparam As IntPtr = IntPtr.Zero
       ' The structure is copied into unmanaged memory because the message needs a pointer.
       ' SendMessage is synchronous, so the block can be freed right after it returns.
       wparam = Marshal.AllocCoTaskMem(Marshal.SizeOf(fmtRange))
       Marshal.StructureToPtr(fmtRange, wparam, False)
       'Use EM_FORMATRANGE to draw character
       res = SendMessage(editRichTextBox.Handle, EM_FORMATRANGE, lparam, wparam)
       'wparam now points to an invalid address
       ' Free the block of unmanaged memory.
       Marshal.FreeCoTaskMem(wparam)
       ' Release Device context handle
       e.Graphics.ReleaseHdc(hdc)
       'Return last + 1 character printer
       Return res.ToInt32
   End Function

   Private Sub PrintDocument1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
       'Start at the beginning of the text
       CheckPrint = 0
   End Sub

   Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
       ' Each page continues from the index the previous page returned; for example, 1800 of 5000
       ' characters printed gives 1800 < 5000, so another page is requested.
       CheckPrint = Print(CheckPrint, editRichTextBox.TextLength, e)
       'Check for more pages
       If CheckPrint < editRichTextBox.TextLength Then
           e.HasMorePages = True
       Else
           e.HasMorePages = False
       End If
   End Sub

   Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
       PrintDocument()
   End Sub
   ''' <summary>
   ''' The same PrintDocument is printed both for the preview and for the real print, and BeginPrint
   ''' resets CheckPrint before each run, so both start at the first character.
   ''' </summary>
   Public Sub PrintDocument()
       PrintPreviewDialog1.Document = PrintDocument1
       PrintPreviewDialog1.ShowDialog()
   End Sub

   Private Sub editRichTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles editRichTextBox.TextChanged
       ' Every change of the inner text, whether typed, pasted, dropped or set from code, counts
       ' as a user action until RichText or a caller clears the flag.
       RaiseEvent TextChanged(sender, e)
       Me.UserAction = True
   End Sub


   Private Sub btnBackColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBackColor.Click
       If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
           ' The background colour is applied to all text and to the box itself, and afterwards
           ' the user's selection is restored from these saved values.
           Dim selectionStart As Integer = editRichTextBox.SelectionStart
           Dim selectionLength As Integer = editRichTextBox.SelectionLength
           editRichTextBox.SelectAll()
           editRichTextBox.SelectionBackColor = ColorDialog1.Color
           ' Reading SelectionBackColor back after SelectAll gives the colour just applied, so box
           ' and text backgrounds match; RichText later restores this colour from the selection.
           editRichTextBox.BackColor = editRichTextBox.SelectionBackColor
           editRichTextBox.SelectionStart = selectionStart
           editRichTextBox.SelectionLength = selectionLength
           RaiseEvent TextChanged(editRichTextBox, e)
           Me.UserAction = True
       End If
   End Sub

   <System.ComponentModel.DefaultValue(True), _
   System.ComponentModel.Description("If TRUE: [Enter] acts like [Tab]")> _
   Public Property EnterToTab() As Boolean Implements IDorrelinControlEdit.EnterToTab
       Get
           Return mEnterToTab
       End Get
       Set(ByVal Value As Boolean)
           mEnterToTab = Value
       End Set
   End Property
   Private mEnterToTab As Boolean = True


   <System.ComponentModel.Browsable(False), _
   System.ComponentModel.DefaultValue(False), _
   System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
   System.ComponentModel.Description("Returns TRUE if the user has changed the control")> _
   Public Property UserAction() As Boolean Implements IDorrelinControlEdit.UserAction
       Get
           Return mUserAction
       End Get
       Set(ByVal Value As Boolean)
           mUserAction = Value
       End Set
   End Property
   Private mUserAction As Boolean


   Private Sub editRichTextBox_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles editRichTextBox.PreviewKeyDown
       ' Text nur am Cursor löschbar machen
       If e.KeyCode = Keys.Delete AndAlso editRichTextBox.SelectionLength = 0 AndAlso Not e.Control AndAlso _
                                           Not e.Alt AndAlso Not e.Shift Then
           editRichTextBox.SelectionLength = 1
       End If
   End Sub

#End Region


End Class
