''' <summary>
''' A dialog where the user edits an exporter's target file, output format and rich-text handling
''' before an export runs. Init copies the exporter's current settings into the file box and radio
''' buttons. Afterwards, each radio button that becomes checked writes its choice straight back to
''' the shared exporter. The file button hands off to the exporter's own dialog and then refreshes
''' the form. OK checks the file name, asks before overwriting, and hides the form with DialogResult
''' OK. Init must run before any handler, because every handler works on mExporter.
''' </summary>
Public Class frmExport

  Private mExporter As DataAccess.Exporter
  ''' <summary>
  ''' While True, the CheckedChanged handlers ignore events, so filling controls from the exporter
  ''' does not write the same values back into it.
  ''' </summary>
  Private mGUIUpdating As Boolean = False

  Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Captions and tooltips are looked up by text id in the glossary's localisation table, so the
    ' labels follow the active language.
    With gGlossary.Localisation

      lbFile.Text = .Text(1243)
      cmdFileDialog.ToolTipText = .Text(1244)
      txFile.ToolTipText = .Text(1245)
      gbFormat.Text = .Text(1246)
      gbRTF.Text = .Text(1247)
      cmdOK.Text = .Text(1248)
      cmdOK.ToolTipText = .Text(1249)
      cmdCancel.Text = .Text(1250)
      cmdCancel.ToolTipText = .Text(1251)
      optRTF1.Text = .Text(1254)
      optRTF2.Text = .Text(1255)
      optRTF3.Text = .Text(1256)
      optRTF1.ToolTipText = .Text(1257)
      optRTF2.ToolTipText = .Text(1258)
      optRTF3.ToolTipText = .Text(1259)

    End With
  End Sub


  Public Sub Init(ByVal pExporter As AlleDor.DataAccess.Exporter, ByVal Caption As String)

    Me.Text = Caption
    mExporter = pExporter

    mGUIUpdating = True

    ' There is no Case Else, so an export type not listed here leaves every format button
    ' unchecked.
    Select Case mExporter.ExportType
      Case DataAccess.eExportType.CSV : optFormat2.Checked = True
      Case DataAccess.eExportType.HTML : optFormat4.Checked = True
      Case DataAccess.eExportType.TXT : optFormat3.Checked = True
      Case DataAccess.eExportType.XML : optFormat1.Checked = True
    End Select

    Select Case mExporter.RTFFormat
      Case DataAccess.eRTFFormat.Clear : optRTF2.Checked = True
      Case DataAccess.eRTFFormat.HTML : optRTF3.Checked = True
      Case DataAccess.eRTFFormat.Keep : optRTF1.Checked = True
    End Select

    txFile.Text = mExporter.ExportFile

    mGUIUpdating = False

  End Sub

#Region "Controllelemente"


  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

    ' The trimmed name is stored before it is checked, so after an empty-name rejection the
    ' exporter holds an empty name.
    mExporter.ExportFile = txFile.Text.Trim

    If mExporter.ExportFile.Length = 0 Then
      GlobalData.MsgBox(gGlossary.Localisation.Text(1252), MsgBoxStyle.Critical)
      Exit Sub

    Else
      ' The overwrite prompt makes No the default button, so pressing Enter keeps the dialog open.
      If System.IO.File.Exists(mExporter.ExportFile) Then
        If GlobalData.MsgBox(String.Format(gGlossary.Localisation.Text(1253), mExporter.ExportFile), _
                             MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then


          Exit Sub
        End If
      End If
    End If


    ' Hide rather than Close keeps the form alive, so the caller can read DialogResult and reuse
    ' the form.
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Hide()

  End Sub

  Private Sub cmdFileDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileDialog.Click

    ' mGUIUpdating is not set here, so re-checking a format button fires its handler; if the
    ' exporter's type comes back as HTML, this also switches the RTF option to HTML.
    If mExporter.ShowDialog(Me.Text, False) = DialogResult.OK Then

      txFile.Text = mExporter.ExportFile

      Select Case mExporter.ExportType
        Case DataAccess.eExportType.CSV : optFormat2.Checked = True
        Case DataAccess.eExportType.HTML : optFormat4.Checked = True
        Case DataAccess.eExportType.TXT : optFormat3.Checked = True
        Case DataAccess.eExportType.XML : optFormat1.Checked = True
      End Select

    End If
  End Sub

  Private Sub optFormat1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFormat1.CheckedChanged
    If Not mGUIUpdating AndAlso optFormat1.Checked Then mExporter.ExportType = DataAccess.eExportType.XML
  End Sub

  Private Sub optFormat2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFormat2.CheckedChanged
    If Not mGUIUpdating AndAlso optFormat2.Checked Then mExporter.ExportType = DataAccess.eExportType.CSV
  End Sub

  Private Sub optFormat3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFormat3.CheckedChanged
    If Not mGUIUpdating AndAlso optFormat3.Checked Then mExporter.ExportType = DataAccess.eExportType.TXT
  End Sub

  Private Sub optFormat4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFormat4.CheckedChanged
    ' Setting optRTF3 raises its own handler with the flag off, so the exporter's RTFFormat
    ' becomes HTML as well.
    If Not mGUIUpdating AndAlso optFormat4.Checked Then
      mExporter.ExportType = DataAccess.eExportType.HTML

      ' Wenn HTML-Format gewählt wird --> Radio-Button 3 setzen weil "Keep" sonst ein totaler Unfug ist.
      optRTF3.Checked = True
    End If
  End Sub


  ''' <summary>
  ''' A CheckedChanged event also fires on the button being unchecked, so only the newly checked
  ''' button writes its value.
  ''' </summary>
  Private Sub optRTF1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRTF1.CheckedChanged
    If Not mGUIUpdating AndAlso optRTF1.Checked Then mExporter.RTFFormat = DataAccess.eRTFFormat.Keep
  End Sub

  Private Sub optRTF2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRTF2.CheckedChanged
    If Not mGUIUpdating AndAlso optRTF2.Checked Then mExporter.RTFFormat = DataAccess.eRTFFormat.Clear
  End Sub

  Private Sub optRTF3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRTF3.CheckedChanged
    If Not mGUIUpdating AndAlso optRTF3.Checked Then mExporter.RTFFormat = DataAccess.eRTFFormat.HTML
  End Sub


#End Region

End Class
