Imports AlleDor.GlobalData
Partial Public Class frmSInternet
    Inherits frmTemplate
    'Ansatz: http://www.codeproject.com/KB/cpp/Simple_ExpTreeCtrl.aspx

#Region "Eigene Klasse"

    ''' <summary>
    ''' Link-Label mit Link-Daten.
    ''' </summary>
    ''' <remarks></remarks>
    Private Class LinkLabelEx
        Inherits LinkLabel

        Private mSearchEntry As SearchEntry
        Friend Property SearchEntry() As SearchEntry
            Get
                Return mSearchEntry
            End Get
            Set(ByVal Value As SearchEntry)
                mSearchEntry = Value
                If Not Value Is Nothing Then
                    Text = Value.ToString
                Else
                    Text = ""
                End If
            End Set
        End Property

    End Class

#End Region

#Region "Eigene Variablen"

    'Kopie von frmEdit
    Private mFrmSettings As FormSettings

    'Maximal 20 Quellen
    Private mLabels(20) As LinkLabelEx

    'Tooltip - ist gleich für alle Links
    Private mToolTip As New ToolTip

#End Region 'Eigene Variablen

#Region "Eigene Funktionen"

    ''' <summary>
    ''' Sind Änderungen ggb. der Anzeige notwendig.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmSInternet_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so the list follows the language pair currently in the main
        ' form.
        DoUpdate()
    End Sub

    Private Sub frmEditRT_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not mFrmSettings Is Nothing Then
            ' Saved once; clearing the field keeps a second close from saving again.
            mFrmSettings.Save()
            mFrmSettings = Nothing
        End If

        ' The tooltip is not in components, so it is disposed here.
        mToolTip.Dispose()
    End Sub

    ''' <summary>
    ''' Führt die eigentlichen Änderungen durch.
    ''' </summary>
    ''' <remarks>Wird von Form selbst und von Mainform aufgerufen.</remarks>
    Public Sub DoUpdate()
        Try

            'Anzahl ermitteln (Liste soll auch andere Länder liefern.)
            Dim tList As List(Of SearchEntry) = gGlossary.WWWSearcher.SearchList(gMainForm.txSLID.Text, gMainForm.txTLID.Text)
            ' mLabels holds 21 labels (0 to 20). A list longer than that throws after the first 21
            ' are filled, and ShowErr reports it.
            Dim tCount As Integer = tList.Count
            Dim I As Integer
            For I = 0 To tCount - 1 'Belegte Steuerelemente
                mLabels(I).SearchEntry = tList.Item(I)
            Next I
            ' Labels left over from an earlier language pair are cleared so they show no text.
            For I = tCount To 20
                mLabels(I).SearchEntry = Nothing          'Leere Eigenschaft
            Next I

        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub frmSInternet_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.Text = gGlossary.Localisation.Text(534)

        Dim tTooltip As String = gGlossary.Localisation.Text(535)
        Dim tFont As New Font("Verdana", CSng(12), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Dim tLoc As New Point(0, 0)

        'Label erzeugen Schleife
        For I As Integer = 0 To 20
            mLabels(I) = New LinkLabelEx
            mLabels(I).Font = tFont
            mLabels(I).Location = tLoc
            mLabels(I).AutoSize = True
            AddHandler mLabels(I).LinkClicked, AddressOf LinkClicked
            tLoc.Y += 30
            mToolTip.SetToolTip(mLabels(I), tTooltip)
        Next I

        'Steuerelement hinzufügen
        Me.Controls.AddRange(mLabels)
        mFrmSettings = New FormSettings(Me)
        ' Filled at once, as a window that opens without being activated shows no sites otherwise.
        DoUpdate()
    End Sub

    Private Sub LinkClicked(sender As System.Object, _
                e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' This handler is only attached to LinkLabelEx labels, so the cast holds.
            Dim tLink As SearchEntry = CType(sender, LinkLabelEx).SearchEntry
            ' Empty labels carry Nothing, and a click on them does nothing.
            If Not tLink Is Nothing Then
                Dim tBrowser As String = gGlossary.WWWSearcher.FullURL(tLink, _
                         gMainForm.txEntry.Text, gMainForm.txSLID.Text, gMainForm.txTLID.Text)
                ShellOpen(tBrowser)
            End If
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub
#End Region 'Eigene Funktionen

End Class
