Imports System.ComponentModel
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Web.UI

Public Class Helper
    Public Const UNKNOWNID As String = "????"
    ''' <summary>
    ''' Prepended to ex.Source in SendMail so a logged message shows where it passed through, e.g.
    ''' ".Helper.SendMail(), " followed by the original source.
    ''' </summary>
    Private Const mClassName As String = ".Helper."

    Public Enum eGender
        Unknown
        Male
        Female
    End Enum

    Public Structure uSpecial
        Public PreferredFaxNo As String
    End Structure

    ''' <summary>
    ''' Versendet eine E-Mail mit Hilfe der Benutzer Applikation
    ''' </summary>
    ''' <param name="Recipient">Der Empfänger der Mail eintragen. Will man mehrere Empfänger, diese durch ";" getrennt übergeben.</param>
    ''' <param name="Subject">Der Inhalt des Betrefffeldes</param>
    ''' <param name="Body">Der Text welcher versendet werden soll.</param>
    ''' <param name="cc">Die CC-Addresse(n) welche beiliegen sollen. Wenn mehrere, durch ";" trennen</param>
    ''' <remarks>Stellt die Applikation welche beim Windows RegisteredApplication-Key registriert ist fest und startet diese,
    ''' um eine MAIL zu versenden. Aufgerufen wird die Addresse mit:
    ''' mailto:EMPFÄNGER@SERVER?SUBJECT=GEGENSTAND&BODY=EMAIL-INHALT
    ''' Eine Zeile UMBRUCH wird &#13; erzeugt
    ''' </remarks>
    Public Shared Sub SendMail(ByVal Recipient As String, ByVal Subject As String, ByVal Body As String, ByVal cc As String)
        ' A Nothing Subject, Body or cc fails on .Length inside this Try and is rethrown with the
        ' prefixed Source.
        Try
            Dim strMail As String
            'MAILTO: erzeugen
            strMail = "mailto:" & Recipient
            'Ist ein SUBJECT vorhanden, anhaengen
            If Subject.Length > 0 Then
                strMail = strMail & "?Subject=" & Subject
            End If
            'Ist ein BODY vorhanden, anhaengen
            If Body.Length > 0 Then
                'Zeilenumbrueche umwandeln
                Body = Replace(Body, vbCrLf, "%0D%0A")
                ' The first part of the query starts with "?", every further one with "&".
                strMail = strMail & If(strMail.Contains("?"), "&", "?") & "Body=" & Body
            End If
            'Ist eine CC Adresse vorhanden, anhaengen
            If cc.Length > 0 Then
                strMail = strMail & If(strMail.Contains("?"), "&", "?") & "Cc=" & cc
            End If
            ' ShellOpen hands the mailto URI to whichever program the system has registered for
            ' that scheme; no mail is sent from here.
            ShellOpen(strMail)
        Catch ex As Exception
            ex.Source = mClassName & "SendMail(), " & ex.Source
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Hands an address (web page, mailto:) or a file to the program the system has for it.
    ''' </summary>
    Public Shared Sub ShellOpen(ByVal pAddress As String)
        Try
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Process.Start(pAddress)
            Else
                ' Mono finds xdg-open for Process.Start(address) but never starts it, so xdg-open is
                ' started here, with the address quoted as its one argument.
                Process.Start(New ProcessStartInfo("xdg-open", """" & pAddress.Replace("\", "\\").Replace("""", "\""") & """") With {.UseShellExecute = False})
            End If
        Catch ex As Exception
            ex.Source = mClassName & "ShellOpen(), " & ex.Source
            Throw
        End Try
    End Sub

    Public Shared ReadOnly Property SupportEMail() As String
        Get
            Dim Result As String
            Result = "support@vendor.example"
            SupportEMail = Result
        End Get
    End Property

    Public Shared ReadOnly Property SupportWeb() As String
        Get
            Dim Result As String
            Result = "http://www.vendor.example"
            SupportWeb = Result
        End Get
    End Property


    ''' <summary>
    ''' Gibt den Dateinamen, des EXE-Files welches diesen Wert aufruft zurücks
    ''' </summary>
    ''' <param name="WithExtension">ja/nein | True/False</param>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Function GetExeName(ByVal WithExtension As Boolean) As String
        If WithExtension = True Then
            GetExeName = System.IO.Path.GetFileName(Application.ExecutablePath)
        Else
            GetExeName = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        End If
    End Function

    ''' <summary>
    ''' Zeigt den Exception Message Text dem Benutzer als Fehlermeldung mit
    ''' einer Windows Modal Box an
    ''' </summary>
    ''' <param name="ex">System.Exception: Exception welche abgehandelt werden soll</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowErrWarning(ByVal ex As System.Exception, ByVal DoLog As Boolean)
        ' Logging comes first so the entry is written before the modal box waits for the user.
        If DoLog Then LogErr(ex)
        GlobalData.MsgBox(ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, AppTitle)
    End Sub

    ''' <summary>
    ''' Exception Rückgabe als Meldung, exakt das Gleiche wie ShowErrWarning()
    ''' </summary>
    ''' <param name="Ex">Ex: Exception welche ausgegeben werden soll.</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowErr(ByVal Ex As System.Exception)
        ' Unlike ShowErrWarning this always logs. Any failure in logging or in the dialog is
        ' swallowed, so reporting an error never raises a new one.
        Try
            LogErr(Ex)
            Dim ErrForm As New frmError

            ErrForm.Exception = Ex

            ErrForm.Text = AppTitle
            'Fehlerdialog Anzeigen lassen
            ErrForm.ShowDialog()
            'Fehlerdialog freilassen
            ErrForm.Dispose()
            ErrForm = Nothing
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Schreibt die übergebene Exception unter <appname>.Log.txt.
    ''' </summary>
    ''' <param name="Ex">System.Exception: Exception deren Inhalt in die Log-Datei geschrieben werden soll.</param>
    ''' <remarks></remarks>
    Public Shared Sub LogErr(ByVal Ex As System.Exception)
        ' Errors while writing are swallowed. LogErr is called from error handlers, and a second
        ' exception there would hide the first.
        Try
            'Pfad String erzeugen
            Dim p As New LogFile("Err")
            p.Write(AlleDor.Helper.FullTextFromException(Ex))
            p = Nothing
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Gibt den Pfad einschließlich des Trennzeichens zurück. Sollte im Pfad im 
    ''' Root String bereits ein Trennzeichen geliefert worden sein, so wird dieses
    ''' nicht ein zweites mal angefügt.
    ''' Wird ein leerer String als Root-Angabe vorgenommen, so wird der aktuelle Pfad geliefert.
    ''' </summary>
    ''' <param name="p">Path als String</param>
    ''' <returns>Path als String einschließlich des Pfadtrennungszeichens</returns>
    ''' <remarks></remarks>
    Public Shared Function ProperPath(ByVal p As String) As String
        ' An empty p yields the separator alone; Nothing throws.
        If p.EndsWith(System.IO.Path.DirectorySeparatorChar) = True Then
            ProperPath = p
        Else
            ProperPath = p & System.IO.Path.DirectorySeparatorChar
        End If
    End Function
    ''' <summary>
    ''' Entfernt eventuell am Ende des Pfades vor handene Trennungszeichen
    ''' </summary>
    ''' <param name="p">Path als String mit oder ohne Trennungszeichen  am Ende.</param>
    ''' <returns>Pfad ohne Trennzeichen am Ende.</returns>
    ''' <remarks></remarks>
    Public Shared Function PathOnly(ByVal p As String) As String
        'letztes Character EndsWith(System.IO.Path.DirectorySeparatorChar)
        If p.EndsWith(System.IO.Path.DirectorySeparatorChar) = True Then
            ' Strips one trailing separator only, so "C:\Data\\" becomes "C:\Data\".
            PathOnly = p.Substring(0, p.Length - 1)
        Else
            PathOnly = p
        End If
    End Function


    Public Shared ReadOnly Property AppTitle() As String
        Get
            Dim Result As String
            Result = "ALLEDOR"
            AppTitle = Result
        End Get
    End Property


#Region "--- EnhancedDateInput ---"

    ''' <summary>
    ''' Shared, so the setting applies to the whole process; it starts as True.
    ''' </summary>
    Private Shared mBolEnhancedDateInput As Boolean = True
    Public Shared Property EnhancedDateInput() As Boolean
        Get
            EnhancedDateInput = mBolEnhancedDateInput
        End Get
        Set(ByVal Value As Boolean)
            mBolEnhancedDateInput = Value
        End Set
    End Property

#End Region

#Region "--- General Keytaste Handling ---"


    Public Shared Sub GeneralKeydown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Keys already handled elsewhere are left alone. Marking Alt+F1 as handled stops the
        ' focused control from acting on it too.
        If e.Handled = False Then
            If e.Alt = True AndAlso e.KeyCode = Keys.F1 Then
                e.Handled = True
                MessageBox.Show(Copyright, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If

    End Sub

    Public Shared ReadOnly Property Copyright() As String
        Get
            Dim Result As String
            Result = "Copyright© 2009 Dorrelin" & vbCrLf & vbCrLf
            Result &= "Dorrelin - The Software Department of" & vbCrLf
            Result &= "Example Consulting Partners Ltd." & vbCrLf
            Result &= "office@vendor.example" & vbCrLf & vbCrLf & vbCrLf
            Result &= "This software is protected by international laws."
            Copyright = Result
        End Get
    End Property

#End Region

#Region "Eigener InputBox Aufruf"
    ''' <summary>
    ''' Zeit einer Gelben Input-Box 
    ''' </summary>
    ''' <param name="Prompt">Vorgabe der Eingaben</param>
    ''' <param name="Title">Der Titel des Dialogs</param>
    ''' <param name="DefaultValue">is eine Eingabe der Initialisierung für die Eingabe erforderlich?</param>
    ''' <returns>Eine leere linie, falls der Dialog abgebrochen wird, ansonsten den Benutzer im Textfeld.</returns>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public Shared Function InputBox(ByVal Prompt As String, _
                                    Optional ByVal Title As String = "APPTITLE", _
                                    Optional ByVal DefaultValue As String = Nothing) As String


        ' Title defaults to the literal "APPTITLE". An empty Title keeps the dialog's own caption,
        ' and Nothing throws on .Length.
        Dim Dialog As frmInputbox


        'Dialog Instanzieieren
        Dialog = New frmInputbox
        'Titel setzen
        If Title.Length > 0 Then Dialog.Title = Title
        'Prompt eintragen
        Dialog.Prompt = Prompt
        'Defaultwert übergeben
        Dialog.DefaultValue = DefaultValue

        'Gelbe InputBox anzeigen
        If Dialog.ShowDialog() = DialogResult.OK Then
            ' Cancel returns Nothing rather than "". VB's = treats both as equal, but .Length on
            ' the result throws after a cancel.
            Return Dialog.Result
        Else
            'man lies sie ausbrechen, leeren String zurückgeben.
            Return Nothing
        End If
    End Function

#End Region

#Region "--- Technical Functions ---"


    ''' <summary>
    ''' Gibt einen Integer Wert zurück, falls ein Fehler auftritt wird aber KEIN Fehler-Exception retouniert.
    ''' </summary>
    ''' <param name="p">Object zum Konvertieren</param>
    ''' <returns>Integer, falls Fehler ist Wert 0</returns>
    ''' <remarks>
    ''' Fehler werden NICHT geloggt. Es gibt hierfür keine Möglichkeit, wenn die Konvertierung aus Gründen der Programmierung, nicht möglich sein sollte.
    ''' Dieser Fall tritt nur ein, falls die Konvertierung program-mässig geschieht, also kein Benutzer Wert, sondern in der Verwendung eines Klassen-Variablen.
    ''' In dem Fall ist eine Whatsoever Unterdrückung der Error-Logging möglich.
    ''' WENN: Der Wert jedoch aus dem Formular kommt, so sollte dies AUF KEINEN FALL passieren, denn hier muss sowohl Legatorik / Validatorik
    ''' zutreffen, als auch die QualitätsSicherung Checks. Wobei man KEINEN LOG-Eintrag vertreten kann. 
    ''' </remarks>
    Public Shared Function CIntEx(ByVal p As Object) As Integer

        'Behandlung der NULL Werte (DB-Null)
        If IsDBNull(p) Then
            Return 0
        End If

        ' Strings go through Integer.TryParse with the current culture, so "12.5", "1,000" or
        ' "abc" give 0. Other values go through CInt, which rounds half to even (2.5 gives 2, 3.5
        ' gives 4). Overflow lands in the Catch and gives 0, and Nothing gives 0.
        Try
            If TypeOf (p) Is String Then
                Dim intValue As Integer
                If Integer.TryParse(p, intValue) = True Then
                    Return intValue
                Else
                    Return 0
                End If
            Else
                Return CInt(p)
            End If

        Catch ex As System.Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Gibt einen Decimal Wert zurück, falls ein Fehler auftritt wird aber KEIN Fehler-Exception retouniert.
    ''' </summary>
    ''' <param name="p">Object zum Konvertieren</param>
    ''' <returns>Integer, falls Fehler ist Wert 0</returns>
    ''' <remarks>
    ''' Fehler werden NICHT geloggt. Es gibt hierfür keine Möglichkeit, wenn die Konvertierung aus Gründen der Programmierung, nicht möglich sein sollte.
    ''' Dieser Fall tritt nur ein, falls die Konvertierung program-mässig geschieht, also kein Benutzer Wert, sondern in der Verwendung eines Klassen-Variablen.
    ''' In dem Fall ist eine Whatsoever Unterdrückung der Error-Logging möglich.
    ''' WENN: Der Wert jedoch aus dem Formular kommt, so sollte dies AUF KEINEN FALL passieren, denn hier muss sowohl Legatorik / Validatorik
    ''' zutreffen, als auch die QualitätsSicherung Checks. Wobei man KEINEN LOG-Eintrag vertreten kann. 
    ''' </remarks>
    Public Shared Function CDecEx(ByVal p As Object) As Decimal

        'Behandlung der NULL Werte (DB-Null)
        If IsDBNull(p) Then
            Return 0
        End If

        Try
            ' Decimal.TryParse reads the text with the current culture's separators, so the same
            ' string can give different values under German and English settings. Unparseable text
            ' gives 0.
            If TypeOf (p) Is String Then
                Dim decValue As Decimal
                If Decimal.TryParse(p, decValue) = True Then
                    Return decValue
                Else
                    Return 0
                End If
            Else
                Return CDec(p)
            End If

        Catch ex As System.Exception
            Return 0
        End Try

    End Function

    Public Shared Sub AddValueDBField(ByVal DBRecord As DataRow, ByVal FieldName As String, ByVal Value As Decimal)
        ' A DBNull field counts as 0, so the first addition stores Value itself: DBNull plus 2.5
        ' writes 2.5.
        DBRecord.Item(FieldName) = CDecEx(DBRecord.Item(FieldName)) + Value
    End Sub


    ''' <summary>
    ''' Wandelt ein Objekt in einen Boolean Wert um, ohne eine Exception zu werfen.
    ''' Bei einem Problem wird FALSE retourniert.
    ''' </summary>
    ''' <param name="p">Zu konvertierender Wert als Object</param>
    ''' <returns>Boolean: True /False</returns>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Function CBoolEx(ByVal p As Object) As Boolean

        'Behandlung der NULL Werte (DB-Null)
        If IsDBNull(p) Then
            Return False
        End If

        Try
            ' CBool accepts "True"/"False" text and numbers, where any non-zero number is True.
            ' Other text such as "yes" throws and ends as False.
            Return CBool(p)
        Catch ex As System.Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Kodierung eines GUID aus einem Objekt ohne generiere einer Exception. Retouniert wird im Fehlerfall GUID.Empty
    ''' </summary>
    ''' <param name="p">zu konvertierendes Object</param>
    ''' <returns>GUID, bei Fehler GUID.EMPTY</returns>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Function CGUIDEx(ByVal p As Object) As System.Guid

        'Behandlung der NULL Werte (DB-Null)
        If IsDBNull(p) Then
            Return System.Guid.Empty
        End If


        Try
            Dim guidValue As System.Guid
            ' Only a value that already holds a Guid converts; anything else fails into the Catch.
            guidValue = p
            Return guidValue
        Catch ex As System.Exception
            Return System.Guid.Empty
        End Try

    End Function


    ''' <summary>
    ''' Gibt einen Boolean Wert zurück ob ein Datum im übergebenen Rahmen liegt.
    ''' Alle Parameter sind als Date / DateTime, Object zu übergeben, wobei nur der Datums-Teil berücksichtigt wird.
    ''' Zeitangaben werden unterdrückt
    ''' </summary>
    ''' <param name="pDate">Datumswert zu überprüfen [Date]</param>
    ''' <param name="pDateStart">Datumswert des Start-Datus [Date]</param>
    ''' <param name="pDateEnd">Datumswert des End-Datums [Date]</param>
    ''' <returns>Boolean: Im Bereich / nicht im Bereich</returns>
    ''' <remarks></remarks>
    Public Shared Function DateInrangeEx(ByVal pDate As Date, ByVal pDateStart As Object, ByVal pDateEnd As Object) As Boolean

        ' DBNull, Nothing or non-date text as either bound gives False instead of an exception.
        If Not IsDate(pDateStart) OrElse Not IsDate(pDateEnd) Then
            Return False
        End If

        ' The time part of pDate is dropped, e.g. 3 May 17:45 is compared as 3 May 00:00.
        pDate = pDate.Date

        ' Both bounds are inclusive and count by their day too: a pDate on the start's or the
        ' end's day is in range.
        If CDate(pDateStart).Date <= pDate AndAlso _
            CDate(pDateEnd).Date >= pDate Then
            Return True
        End If

        Return False
    End Function


    Public Shared Function Min(ByVal p1 As Integer, ByVal p2 As Integer) As Integer
        If p1 > p2 Then
            Return p2
        Else
            Return p1
        End If
    End Function
    Public Shared Function Max(ByVal p1 As Integer, ByVal p2 As Integer) As Integer
        If p1 >= p2 Then
            Return p1
        Else
            Return p2
        End If
    End Function


    Public Shared Function SerializeObject(ByVal p As Object) As String
        Dim bf As New BinaryFormatter()
        Dim ms As New MemoryStream()

        Try
            bf.Serialize(ms, p)
            ' Base64 turns the binary stream into text that fits a string field. Any failure, such
            ' as a type not marked Serializable, returns String.Empty.
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As System.Exception
            Return String.Empty
        Finally
            ms.Close()
        End Try
    End Function

    Public Shared Function DeSerializeObject(ByVal p As String) As Object
        Dim bf As New BinaryFormatter()
        ' The Base64 decode runs before the Try, so malformed text or Nothing throws instead of
        ' returning Nothing. An empty string decodes to no bytes, then fails in Deserialize and
        ' gives Nothing.
        Dim ms As New MemoryStream(Convert.FromBase64String(p))

        Try
            Return bf.Deserialize(ms)
        Catch ex As System.Exception
            Return Nothing
        Finally
            ms.Close()
        End Try
    End Function

    ''' <summary>
    ''' Entfernen aller NULLWERTE aus einem String. Der wert welcher
    ''' z.B.: Char(0) zurückliefert wird entfernt
    ''' </summary>
    ''' <param name="p">Zu prüfender String</param>
    ''' <returns>entfernter String IOhne NULL-Zeichen</returns>
    ''' <remarks></remarks>
    Public Shared Function BlanksAway(ByVal p As String) As String
        ' Removes only the space character; tabs, line breaks and Chr(0) remain.
        Return p.Replace(" ", "")
    End Function


    ''' <summary>
    ''' Funktion zum Ermitteln eines übergebenen Datums mit einer Übergebenen Zeit.
    ''' Liegt ein Fehler vor, wird keine Exception retourniert, der jeweilige Wert wird ignoriert. Falls kein Datum vorhanden ist,
    ''' so wird ein EMPTY zurückgegeben, falls keine ZEIT vorhanden ist, so wird NUR DAS DATUM retourniert.
    ''' </summary>
    ''' <param name="pDate">DatumsWert als Object</param>
    ''' <param name="pTime">ZeitWert als Object</param>
    ''' <returns>DBNull.Value oder DBNull bzw. bei Doppelt-Eingabe das gültige Value beider Werte.</returns>
    Public Shared Function GetDateTime(ByVal pDate As Object, ByVal pTime As Object) As Object

        'Prüfen on bereits initialisiert

        If IsDBNull(pTime) Then
            ' With no time, pDate is returned unchanged, including any time it already carries.
            If IsDBNull(pDate) Then
                Return DBNull.Value
            End If
            Return pDate
        End If

        If IsDBNull(pDate) Then Return DBNull.Value


        ' The time of day replaces the date's own time: 3 May 08:00 with 14:30 gives 3 May 14:30.
        Return CDate(pDate).Date + CDate(pTime).TimeOfDay

    End Function

    ''' <summary>
    ''' Konvertiert einen Bolean-Parameter in einen textuellen Wert fest.
    ''' Der Wert True wird als Y, der Wert False als N konvertiert.
    ''' </summary>
    ''' <param name="pValue">Boolean: pValue</param>
    ''' <returns>String ("Y, N")</returns>
    ''' <remarks></remarks>
    Public Shared Function BoolToText(ByVal pValue As Boolean) As String
        'Temporäre Variablen für ja/nein nur 1 Mal anlegen.
        Static Y As String = ""
        Static N As String = ""
        ' Both texts are read from Localisation on the first call only and kept for the life of
        ' the process, so a later language change does not update them. An empty text is read
        ' again on the next call.
        If Y.Length = 0 Then
            Y = GlobalData.gGlossary.Localisation.Text(48)
            N = GlobalData.gGlossary.Localisation.Text(49)
        End If

        If pValue = True Then
            Return Y
        Else
            Return N
        End If
    End Function


    ''' <summary>
    ''' Formatieren eines als Object übergebenen Wertes innherhalb der Formatierungsparameter
    ''' </summary>
    ''' <param name="Value">Zu konvertierender Wert</param>
    ''' <param name="FormatStringPositive">Konvertierungsanweisung bei positivem Wert</param>
    ''' <param name="FormatStringNegative">Konvertierungsanweisung bei negativem Wert</param>
    ''' <param name="FormatStringZero">Konvertierungsanweisung bei Nullwert</param>
    ''' <param name="FormatNullValue">Soll NullWerte formatiert werden</param>
    ''' <param name="FormatZeroValue">Sollen Zerowerte formatiert werden</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function FormatEx(ByVal Value As Object, ByVal FormatStringPositive As String, _
                                    ByVal FormatStringNegative As String, ByVal FormatStringZero As String, _
                                    ByVal FormatNullValue As Boolean, ByVal FormatZeroValue As Boolean) As String
        'Validatorik
        If Not IsNumeric(Value) Then
            ' Anything non-numeric, including DBNull, Nothing and text, counts as a null value and
            ' is printed as 0 with the zero format.
            If FormatNullValue Then
                Return Format(0, FormatStringZero)
            Else
                Return String.Empty
            End If
        End If

        Dim vValue As Decimal = CDec(Value)

        ' Math.Sign picks the format: 1 positive, 0 zero, -1 negative.
        Select Case Math.Sign(vValue)
            Case 1
                Return Format(vValue, FormatStringPositive)
            Case 0
                If FormatZeroValue = True Then
                    Return Format(0, FormatStringZero)
                Else
                    Return String.Empty
                End If
            Case Else
                ' The value keeps its minus sign when formatted.
                Return Format(vValue, FormatStringNegative)
        End Select

    End Function

#Region "--- Print ---"

    Public Shared Function DefaultPrinter() As String
        'Print setzen
        Dim objPrj As New Printing.PrinterSettings
        ' A new PrinterSettings starts out on the system's default printer, so its name is the
        ' default printer's.
        DefaultPrinter = objPrj.PrinterName
        objPrj = Nothing
        'zurücksetzen
    End Function

#End Region

    ''' <summary>
    ''' Stellt fest, ob es sich bei dem übergebenen Zeichenkettenwert um ein GUID handelt oder nicht.
    ''' </summary>
    ''' <param name="p">String: Zu prüfender Wert als String</param>
    ''' <returns>Boolean: True falls GUID sonst False</returns>
    ''' <remarks></remarks>
    Public Shared Function IsStringGUID(ByVal p As String) As Boolean

        'Guid versuchen zu initialisieren ohne mehr als nötig zu prüfen
        Try
            ' Strings of 30 characters or fewer are rejected without parsing. The 32-digit form
            ' without dashes and the 36-character dashed form both pass this check. Only
            ' FormatException is caught, so a Nothing p throws from .Length.
            If p.Length > 30 Then
                Dim vNewGuid As New Guid(p)
                Return True
            Else
                Return False
            End If
        Catch ex As FormatException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Increments an alphanumeric code from the right. Digits run 0 to 9 and letters A to Z, each
    ''' wrapping and carrying left: "A9" gives "B0", "AZ" gives "BA", "Z9" gives "0A0". Characters
    ''' outside those ranges are left as they are and the carry passes over them.
    ''' </summary>
    Public Shared Function SequenceNext(ByVal No As String) As String
        Dim Position As Integer = No.Length

        While Position > 0
            Select Case Mid(No, Position, 1)
                Case "0" To "8", "A" To "Y"
                    ' 0 to 8 and A to Y are consecutive character codes, so adding 1 to the code
                    ' gives the next symbol, e.g. "7" to "8".
                    Mid(No, Position, 1) = Chr(Asc(Mid(No, Position, 1)) + 1)
                    Return No
                Case "9"
                    Mid(No, Position, 1) = "0"
                Case "Z"
                    Mid(No, Position, 1) = "A"
            End Select

            Position -= 1
        End While
        ' Reached only when every position carried, or when No is empty, which gives "0". The code
        ' grows by a leading "0" whatever its first symbol.
        Return "0" & No
    End Function

#End Region

#Region "--- Exeptions ---"

    ''' <summary>
    ''' Flattens an exception into log text: type, message, source, stack trace and target site. For
    ''' the two database exception types it adds the table, key, field and values they carry.
    ''' </summary>
    Public Shared Function FullTextFromException(ByVal p As System.Exception) As String
        'String erzeugen
        FullTextFromException = p.GetType.ToString

        FullTextFromException &= vbCrLf & "Message ---" & vbCrLf & p.Message
        FullTextFromException &= vbCrLf & "Source ---" & vbCrLf & p.Source
        FullTextFromException &= vbCrLf & "StackTrace ---" & vbCrLf & p.StackTrace

        ' TargetSite is Nothing for an exception that was created but never thrown.
        If p.TargetSite IsNot Nothing Then FullTextFromException &= vbCrLf & "TargetSite ---" & vbCrLf & p.TargetSite.ToString
        If TypeOf p Is DorrelinExceptionDBReadFailed Then
            With CType(p, DorrelinExceptionDBReadFailed)
                FullTextFromException &= vbCrLf & "Data-Table:" & .DataTable
                FullTextFromException &= vbCrLf & "Key: " & .KeyField.ToString
                FullTextFromException &= vbCrLf & "Field: " & .DataField
                FullTextFromException &= vbCrLf & "Value: " & .ErrData
            End With
        End If
        If TypeOf p Is DorrelinExceptionsDataAdapterFillError Then
            With CType(p, DorrelinExceptionsDataAdapterFillError)
                FullTextFromException &= vbCrLf & "Data-Table:" & .DataTable.TableName
                ' GetUpperBound(0) is -1 for an empty array, so no field lines are written then.
                For i As Integer = 0 To .FieldValues.GetUpperBound(0)
                    FullTextFromException &= vbCrLf & String.Format("Field ({0}): ", i)
                    ' Nothing entries print as "[NULL]" so their position in the list still shows.
                    If .FieldValues(i) Is Nothing Then
                        FullTextFromException &= "[NULL]"
                    Else
                        FullTextFromException &= .FieldValues(i).ToString
                    End If
                Next
            End With
        End If

    End Function


#End Region

    ''' <summary>
    ''' Erstellt einen KürzeText als Rückgabewert aus einer Path-Zeichenkette.
    ''' Kürzungs-Punkte sind durch Senkrechte "..." dargestellt
    ''' </summary>
    ''' <param name="Path">zu kürzender Pfad</param>
    ''' <param name="Length">Maximale Länge als Pixel </param>
    ''' <returns>Zu verkürzender Text, oder originaler Wert</returns>
    ''' <remarks></remarks>
    Public Shared Function PathShorten(ByVal Path As String, ByVal Length As Integer, ByVal TextFont As System.Drawing.Font) As String
        'Höhstklassigen Pfad bereitstellen (unter Mono trennt auch "/" die Ordner)
        Dim Folders() As String = Split(Path.Replace("/", "\"), "\")
        'ResultString generieren
        Dim Result As New System.Text.StringBuilder(Path.Length)
        'Höchsten Ordner speichern
        Dim HighestFolder As String = Folders(Folders.Length - 1)
        ' Stays empty if even the first folder plus "...\" and the last folder is too wide, and
        ' that empty string is returned.
        Dim OldResult As String = ""

        ' Only a path strictly narrower than Length is returned unchanged; one exactly Length
        ' pixels wide is shortened.
        If TextRenderer.MeasureText(Path, TextFont).Width < Length Then
            Return Path
        End If

        'Bei der Startposition beginnen, Pfade aufzuadden, bis ich
        'die gewünschte Pixelleänge überschrieen habe
        For intPos As Integer = 0 To Folders.Length - 1
            ' Candidates grow from the root: "C:\...\Last", then "C:\Data\...\Last", and so on.
            Result.Append(Folders(intPos) & "\")
            ' The first candidate reaching Length ends the loop, and the previous candidate, which
            ' still fit, is returned.
            If TextRenderer.MeasureText(Result.ToString & "...\" & HighestFolder, TextFont).Width >= Length Then
                Return OldResult
            Else
                OldResult = Result.ToString & "...\" & HighestFolder
            End If
        Next
        Return OldResult

    End Function

   
End Class
