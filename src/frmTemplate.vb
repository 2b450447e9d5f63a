Imports System.Windows.Forms
Imports System.Drawing
Imports AlleDor.ctrGlobals
Imports System.Drawing.Printing

''' <summary>
''' Base window for the other forms. The designer sets KeyPreview, so this form sees key presses
''' before the focused control does.
''' </summary>
Public Class frmTemplate
    Inherits System.Windows.Forms.Form
    Public DontCloseFormWithEsc As Boolean = False
    Protected FormLoadCompleted As Boolean = False
#Region " Print stuff    "
    Private mMemoryImage As Bitmap

    Private Sub frmTemplate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Set on activation and never cleared here, so it stays True after the form is first
        ' shown.
        FormLoadCompleted = True
    End Sub

    Private Sub frmTemplate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' The shared handler runs first. If it marks the key handled, none of the keys below act.
        Helper.GeneralKeydown(sender, e)
        If e.Handled = False Then
            Select Case e.KeyCode
                Case Keys.PrintScreen
                    If Not e.Alt AndAlso Not e.Shift AndAlso Not e.Control Then
                        HardCopy()
                        e.Handled = True
                    End If
                Case Keys.P
                    If e.Control AndAlso Not e.Shift AndAlso Not e.Alt Then
                        If e.Alt = False Then
                            HardCopy()
                            e.Handled = True
                        End If
                    End If
                Case Keys.Escape
                    If Not e.Control AndAlso Not e.Shift AndAlso Not e.Alt Then
                        ' Derived forms can set this so that Escape does not close them.
                        If DontCloseFormWithEsc = False Then
                            Me.Close()
                            e.Handled = True
                        End If
                    End If
            End Select
        End If
    End Sub

    <System.ComponentModel.Browsable(False)> Public ReadOnly Property This() As Form
        Get
            Return Me
        End Get
    End Property

    Private Sub CaptureScreen()
        'Capture the form for printing
        Dim lwidth As Integer
        Dim lheight As Integer

        'Get the size of the form and create the bitmap
        lwidth = Me.Width
        lheight = Me.Height
        ' The bitmap is sized from Width and Height, so it covers the whole window including its
        ' border, not just the client area.
        mMemoryImage = New Bitmap(lwidth, lheight)

        'Draw the form and copy the screen image to mMemoryImage
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Me.DrawToBitmap(mMemoryImage, Rectangle.FromLTRB(0, 0, lwidth, lheight))
        Else
            ' Mono's DrawToBitmap draws only the form's background, not its controls, so there the
            ' picture is copied from the screen, as far as the window is on it (X copies no region
            ' past the screen's edge).
            Dim lShown As Rectangle = Rectangle.Intersect(Me.Bounds, SystemInformation.VirtualScreen)
            Using lGraphics As Graphics = Graphics.FromImage(mMemoryImage)
                lGraphics.CopyFromScreen(lShown.Location, New Point(lShown.X - Me.Left, lShown.Y - Me.Top), lShown.Size)
            End Using
        End If
    End Sub

    Public Overridable Sub HardCopy()
        Try
            CaptureScreen()
            'Print the memory image
            PrintDocument1.DefaultPageSettings.Landscape = True
            PrintDocument1.DocumentName = Me.Text
            ' Print raises PrintPage during this call, and PrintPage reads mMemoryImage, so the
            ' bitmap may only be disposed after it returns.
            PrintDocument1.Print()
            'Clean up
            mMemoryImage.Dispose()
            mMemoryImage = Nothing
        Catch ex As Exception
            Helper.ShowErr(ex)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'Handles the PrintPage event of the PrintDocument object
        Dim sHeader As String
        sHeader = Me.Text & "  " & Now.ToLongDateString & " " & Now.ToShortTimeString
        Using lFont As New Font("Arial", 10)
            e.Graphics.DrawString(sHeader, lFont, Brushes.Black, 20, 20)
        End Using
        ' The image is drawn at its own size, 100 units in from the page's top left corner, below
        ' the header drawn at 20,20.
        e.Graphics.DrawImage(mMemoryImage, 100, 100)
    End Sub
#End Region

#Region " Constructor"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region
End Class
