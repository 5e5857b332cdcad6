''' <summary>
''' Turns a text input control into a typed field whose field type drives input filtering, checking
''' and reformatting, alongside designer properties for display format, auto-select and free-use
''' data. KeyPress drops characters that cannot belong to a number or date, Validating then refuses
''' to let focus leave while non-blank text fails to parse, and Validated trims and rewrites the
''' accepted text into its fixed form. Enter swaps in the shared active colour from
''' iBSWCVariable.WCVar and Leave puts the saved colour back, so the two work as a pair.
''' iBSTextFormtieren applies the same formatting when code, not the user, supplies a value.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSTextBox

    ''' <summary>
    ''' Four distinct values: iBSString 0, iBSZahl 1, iBSDatumTMJ 2, ibsDatumMJ 3; every later name
    ''' is an alias of iBSString, so a field set through any of them behaves as plain text.
    ''' </summary>
    Public Enum iBSEnumFeldTyp
        iBSString
        iBSZahl
        iBSDatumTMJ
        ibsDatumMJ
        ' Weitere Namen für Textfelder
        [CHAR] = iBSString
        Zeichen = iBSString
        iBS_Feld_Text = iBSString
        Allgemein = iBSString
        Text = iBSString
    End Enum

    '---------------------------------------------------------------------
    '   basierend auf Microsoft TextBox 
    '   ergänzt um Funktionen:
    '   AutoSelect, AktivFarbe, AusgabeFormat, FeldTyp
    '
    '---------------------------------------------------------------------

    '--------------------------------------
    '   DAP-Merkmale
    '

    Dim m_AutoSelect As Boolean                         ' Text automatisch selecktieren
    Dim m_DisplayFormat As String                       ' Format, wie das Feld angezeigt wird
    Dim m_FNr As Integer                                ' Feldnummer in Maske
    Dim m_FeldTyp As iBSEnumFeldTyp                     ' Feldtyp (Alpha, Numerisch, Datum, ...)
    Dim m_PruefStatus As String                         ' Bereits vollständig geprüft
    Dim m_Merkmal01 As String                           ' Allgemeines Merkmal
    Dim m_Merkmal02 As String                           ' Allgemeines Merkmal
    Dim m_SuchFeld As Boolean                           ' kann über dieses Feld gesucht werden
    Dim m_SMOD_ok As Boolean                            ' StartModifikation
    Dim m_OhneAktivFarbe As Boolean                     ' Aktiv-Farbe bei diesem Feld nicht verwenden

    ''' <summary>
    ''' Holds the back colour from before Enter painted the active colour, and Empty while no swap
    ''' is in effect; Leave restores it and clears it again.
    ''' </summary>
    Dim _ColorBeiEnter As System.Drawing.Color = System.Drawing.Color.Empty     ' Farbe wird beim Enter gelesen und als 
    '                                                                              akiv aktiviert und beim Leave wieder 
    '                                                                               zurückgesetzt

    <System.ComponentModel.Description("Text automatisch selecktieren"),
     System.ComponentModel.Category("iBS")>
    Public Property iBSAutoSelect() As Boolean
        Get
            iBSAutoSelect = m_AutoSelect
        End Get
        Set(ByVal value As Boolean)
            m_AutoSelect = value
        End Set
    End Property
    ''' <summary>
    ''' Format string passed to Format(); it is used only for iBSZahl fields, both in
    ''' iBSTextFormtieren and in Validated, and an empty string means the number is left as given.
    ''' </summary>
    <System.ComponentModel.Description("Displayformat"),
     System.ComponentModel.Category("iBS")>
    Public Property iBSDisplayFormat() As String
        Get
            iBSDisplayFormat = m_DisplayFormat
        End Get
        Set(ByVal value As String)
            m_DisplayFormat = value
        End Set
    End Property
    <System.ComponentModel.Description("Fehler-Nr."),
     System.ComponentModel.Browsable(False)
    >
    Public Property iBSFNr() As Integer
        Get
            iBSFNr = m_FNr
        End Get
        Set(ByVal value As Integer)
            m_FNr = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to iBSString, the zero value of the enum, which is also what an unset field holds.
    ''' </summary>
    <System.ComponentModel.Description("Feldtyp (alpha, numerisch, ...)"), _
    System.ComponentModel.Category("iBS"), _
    System.ComponentModel.DefaultValue(iBSEnumFeldTyp.iBSString)> _
    Public Property iBSFeldTyp() As iBSEnumFeldTyp
        Get
            iBSFeldTyp = m_FeldTyp
        End Get
        Set(ByVal value As iBSEnumFeldTyp)
            m_FeldTyp = value
        End Set
    End Property

    <System.ComponentModel.Description("Merkmal01 zur freien Verwednung"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue("")>
    Public Property iBSMerkmal01() As String
        Get
            iBSMerkmal01 = m_Merkmal01
        End Get
        Set(ByVal value As String)
            m_Merkmal01 = value
        End Set
    End Property

    <System.ComponentModel.Description("Merkmal02 zur freien Verwednung"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue("")>
    Public Property iBSMerkmal02() As String
        Get
            iBSMerkmal02 = m_Merkmal02
        End Get
        Set(ByVal value As String)
            m_Merkmal02 = value
        End Set
    End Property

    <System.ComponentModel.Description("Kann über dieses Feld gesucht werden"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue(False)>
    Public Property iBSSuchFeld() As Boolean
        Get
            iBSSuchFeld = m_SuchFeld
        End Get
        Set(ByVal value As Boolean)
            m_SuchFeld = value
        End Set
    End Property

    <System.ComponentModel.Description("Prüfstatus des Feldes"),
     System.ComponentModel.Browsable(False)>
    Public Property iBSPruefStatus() As String
        Get
            iBSPruefStatus = m_PruefStatus
        End Get
        Set(ByVal value As String)
            m_PruefStatus = value
        End Set
    End Property

    ''' <summary>
    ''' GotFocus resets this flag to False each time the field gains focus; setting it back to True
    ''' is left to the code using the field.
    ''' </summary>
    <System.ComponentModel.Description("Ist StartModifikation bereits geschehen"),
     System.ComponentModel.Browsable(False)>
    Public Property iBSSMOD_ok() As Boolean
        Get
            iBSSMOD_ok = m_SMOD_ok
        End Get
        Set(ByVal value As Boolean)
            m_SMOD_ok = value
        End Set
    End Property

    ''' <summary>
    ''' Formats a value by field type; any value that fails to convert is shown unchanged instead of
    ''' raising an error.
    ''' </summary>
    <System.ComponentModel.Description("Text übergeben und formatieren"),
    System.ComponentModel.Browsable(False)>
    Public WriteOnly Property iBSTextFormtieren() As String
        Set(ByVal value As String)
            ' der Text wird Formatiert ausgegeben
            Select Case Me.iBSFeldTyp           ' Feldtyp 
                Case iBSEnumFeldTyp.iBSString
                    ' Text fields lose only trailing spaces; leading spaces stay.
                    Me.Text = RTrim(value)

                Case iBSEnumFeldTyp.ibsDatumMJ
                    Try
                        ' Month fields show only month and year, with a two-digit month and
                        ' four-digit year, so the day of the converted date is dropped.
                        Me.Text = Format(CDate(value), "MM.yyyy")
                    Catch ex As Exception
                        Me.Text = value
                    End Try

                Case iBSEnumFeldTyp.iBSDatumTMJ
                    Try
                        Me.Text = Format(CDate(value), "dd.MM.yyyy")
                    Catch ex As Exception
                        Me.Text = value
                    End Try

                Case iBSEnumFeldTyp.iBSZahl
                    If Me.iBSDisplayFormat <> "" Then
                        Try
                            ' For example a value of "7" with format "000" becomes "007"; the
                            ' conversion follows the current culture.
                            Me.Text = Format(CDbl(value), Me.iBSDisplayFormat)
                        Catch ex As Exception
                            Me.Text = value
                        End Try
                    Else
                        ' Without a display format the number is shown exactly as passed, not even
                        ' trimmed.
                        Me.Text = value
                    End If
            End Select

        End Set
    End Property

    <System.ComponentModel.Description("Aktiv-Farbe bei diesem Feld nicht verwenden"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue(False)>
    Public Property OhneAktivFarbe() As Boolean
        Get
            Return m_OhneAktivFarbe
        End Get
        Set(ByVal Wert As Boolean)
            m_OhneAktivFarbe = Wert
        End Set
    End Property

    Private Sub iBSTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Füllt die Textbox mit der AktivFarbe
        If Not OhneAktivFarbe AndAlso iBSWCVariable.WCVar.MitAktivFarbe Then
            ' An Empty active colour means no swap: the current back colour is neither saved nor
            ' changed.
            If iBSWCVariable.WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
                _ColorBeiEnter = Me.BackColor
                Me.BackColor = iBSWCVariable.WCVar.AktivFarbe
            End If
        End If
    End Sub

    Private Sub iBSTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' markiert den Text
        If Me.iBSAutoSelect Then Me.SelectAll()
        iBSSMOD_ok = False
    End Sub

    Private Sub iBSTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Zurückweisung der unzulässigen Eingabezeichen
        Dim ue_Back As Boolean = False

        ' Number fields accept digits, control keys such as Backspace, a minus with no check on
        ' its position or count, and a comma only while the text holds none yet, so at most one
        ' decimal comma can be typed; a rejected key is swallowed through e.Handled.
        If Me.iBSFeldTyp = iBSEnumFeldTyp.iBSZahl Then
            ' nur Ziffern, Komma und Mimus
            If Not _
                (Char.IsDigit(e.KeyChar) Or _
                 Char.IsControl(e.KeyChar) Or _
                 ((CStr(e.KeyChar) = ",") And (Me.Text.IndexOf(",") = -1)) Or _
                 CStr(e.KeyChar) = "-" _
                ) Then
                ue_Back = True
            End If
        ElseIf Me.iBSFeldTyp = iBSEnumFeldTyp.iBSDatumTMJ Or _
               Me.iBSFeldTyp = iBSEnumFeldTyp.ibsDatumMJ Then
            ' nur Ziffern und Punkt
            If Not _
                (Char.IsDigit(e.KeyChar) Or _
                Char.IsControl(e.KeyChar) Or _
                 CStr(e.KeyChar) = ".") Then
                ' oder COMMA
                If ((CStr(e.KeyChar) = ",") And (Me.Text.IndexOf(",") = -1)) Then
                    ' COMAA wird PUNKT
                    e.KeyChar = "."c
                Else
                    ' For date fields a typed comma becomes a period instead of being rejected, so
                    ' both separators give the dotted form; any other key that is not a digit,
                    ' control key or period is dropped.
                    ue_Back = True
                End If
            End If
        End If
        ' Eingabe abweisen
        e.Handled = ue_Back
    End Sub


    Private Sub iBSTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Dim ue_Back As Boolean = False

        Try
            If Not Me.OhneAktivFarbe AndAlso iBSWCVariable.WCVar.MitAktivFarbe Then
                If iBSWCVariable.WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
                    ' Restores the colour saved on Enter and clears the store, under the same two
                    ' conditions Enter checked.
                    Me.BackColor = _ColorBeiEnter
                    _ColorBeiEnter = System.Drawing.Color.Empty
                End If
            End If

            If Me.iBSFeldTyp = iBSEnumFeldTyp.iBSZahl Then
                ' nur Ziffern und Mimus

            ElseIf Me.iBSFeldTyp = iBSEnumFeldTyp.iBSDatumTMJ Then
            Else
                ' kein Dezimalfeld (keine Prüfung)
            End If
            ' Eingabe abweisen
            If ue_Back Then Me.Focus()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs after Validating has let the text through; the conversions below are still guarded and
    ''' on failure leave the text as it is.
    ''' </summary>
    Private Sub iBSTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        ' Nachbearbeitung der Daten

        If Me.iBSFeldTyp <> iBSEnumFeldTyp.iBSString Then
            ' Only non-text fields are trimmed and reformatted; a field that is blank after
            ' trimming stays empty.
            Me.Text = Trim(Me.Text)
            If Me.Text = "" Then Exit Sub
        Else
            Exit Sub
        End If

        If Me.iBSFeldTyp = iBSEnumFeldTyp.iBSZahl Then
            ' nur Ziffern und Mimus
            If Me.iBSDisplayFormat <> "" Then
                Try
                    ' Same conversion as in iBSTextFormtieren, here applied to what the user
                    ' typed.
                    Me.Text = Format(CDbl(Me.Text), Me.iBSDisplayFormat)
                Catch ex As Exception
                End Try
            End If
        ElseIf Me.iBSFeldTyp = iBSEnumFeldTyp.iBSDatumTMJ Then
            Try
                ' Full dates are rewritten with a two-digit day and month and a four-digit year.
                Me.Text = Format(CDate(Me.Text), "dd.MM.yyyy")
            Catch ex As Exception
            End Try
        ElseIf Me.iBSFeldTyp = iBSEnumFeldTyp.ibsDatumMJ Then
            Try
                ' Month fields hold only month and year, so "01." is put in front to make a full
                ' date that converts; a one-digit month then comes back with a leading zero.
                Me.Text = Format(CDate("01." & Me.Text), "MM.yyyy")
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the field until the text parses; blank text always passes,
    ''' so an empty field is never forced.
    ''' </summary>
    Private Sub iBSTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        If Trim(Me.Text) = "" Then Exit Sub
        Select Case Me.iBSFeldTyp           ' Feldtyp 
            Case iBSEnumFeldTyp.iBSString
            Case iBSEnumFeldTyp.iBSDatumTMJ
                Dim tmpDate As DateTime
                If Not DateTime.TryParse(Me.Text, tmpDate) Then e.Cancel = True
            Case iBSEnumFeldTyp.ibsDatumMJ
                Dim tmpDate As DateTime
                ' Uses the same "01." prefix as Validated, so the check tests the form that step
                ' converts.
                If Not DateTime.TryParse("01." & Me.Text, tmpDate) Then e.Cancel = True
            Case iBSEnumFeldTyp.iBSZahl
                Dim tmpDouble As Double
                ' Parsing follows the current culture's number rules.
                If Not Double.TryParse(Me.Text, tmpDouble) Then e.Cancel = True
        End Select
    End Sub

End Class
