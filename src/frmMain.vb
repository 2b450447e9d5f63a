' Main form's designer-managed half: it declares the form's labels, rich and plain text boxes,
' custom buttons, menu and toolbar items, and an image list, plus private fields for recent files,
' form settings, a secondary form, a data table, the current row and a last-used value. Each
' control field is declared WithEvents, so handlers elsewhere in the class can attach to it
' through Handles clauses. Dispose releases the designer's component container before handing off
' to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits Global.AlleDor.frmTemplate
    Implements iLocalisation

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Disposes the container of designer-created components only when called with disposing True;
    ''' a False call leaves managed objects alone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skips disposal when the container field was never assigned, avoiding a null
            ' reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In the Finally block, the base form's cleanup runs even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Context, reference and domain fields come in SL and TL pairs, each text box matched with the
    ''' label just before or after it.
    ''' </summary>
    Friend WithEvents txContextSL As RichTextBoxEx
    Friend WithEvents txContextTL As RichTextBoxEx
    Friend WithEvents lbContextSL As System.Windows.Forms.Label
    Friend WithEvents lbContextTL As System.Windows.Forms.Label
    Friend WithEvents lbReferenceDefTL As System.Windows.Forms.Label
    Friend WithEvents lbReferenceDefSL As System.Windows.Forms.Label
    Friend WithEvents txReferenceDefTL As RichTextBoxEx
    Friend WithEvents txReferenceDefSL As RichTextBoxEx
    Friend WithEvents lbComment As System.Windows.Forms.Label
    Friend WithEvents txComment As RichTextBoxEx
    ''' <summary>
    ''' Status-strip label, separate from the text boxes above it.
    ''' </summary>
    Friend WithEvents LabelCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txSubDomainTL As TextBoxEx
    Friend WithEvents lbSubDomainTL As System.Windows.Forms.Label
    Friend WithEvents txDomainTL As TextBoxEx
    Friend WithEvents lbDomainTL As System.Windows.Forms.Label
    Friend WithEvents lbReferenceEntrySL As System.Windows.Forms.Label
    Friend WithEvents txReferenceEntrySL As RichTextBoxEx
    Friend WithEvents lbReferenceEntryTL As System.Windows.Forms.Label
    Friend WithEvents txReferenceEntryTL As RichTextBoxEx
    ''' <summary>
    ''' View and edit menu entries, as declared here; which handlers they drive is set by Handles
    ''' clauses elsewhere in the class.
    ''' </summary>
    Friend WithEvents ViewToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsProcessWord As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Command button of the custom CmdButtonEx type, like cmdState further down.
    ''' </summary>
    Friend WithEvents cmdBuySoftware As CmdButtonEx
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsSearchInet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Toolbar buttons, each separated by a ToolStripSeparator in the strip.
    ''' </summary>
    Friend WithEvents tsSearchWeb As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btDeleteEntry As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btNewEntry As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Image list whose images other controls can reference by index or key.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cmdState As CmdButtonEx
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The state submenu items InWork, Done and Stop sit under tsItemState.
    ''' </summary>
    Friend WithEvents tsItemState As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InWorkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Copy and paste menu items for entries.
    ''' </summary>
    Friend WithEvents tsCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsFileImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The remaining separators only divide menu groups and carry no events of their own.
    ''' </summary>
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator

#Region "Declarations"

    '
    ' recent files
    '
    Private mMRUFiles As MRU


    '
    ' form settings
    '
    Private mFormSettings As FormSettings

    '
    ' form for Message Control
    '
    Private WithEvents mFrmSInternet As frmSInternet

    '
    ' data table
    '
    Private WithEvents DataTable As System.Data.DataTable

    '
    ' current row
    '
    Private CurrentRow As System.Data.DataRow

    'LastUsed Values
    Private mLastSubDomainTL As String


#End Region

End Class
